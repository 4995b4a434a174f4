' Holds one fixed forecast record as a business object: a date, Amount and Count, AmountItem and
' CountItem, an override instance id, and the ForecastEntryId it carries. Objects are built from
' the current reader row, a dictionary, another instance or explicit values. Every setter clears
' the cached Items dictionary that the base class reads. ForecastFixedList fills itself from every
' remaining reader row and closes the reader once, and a shared Empty instance holds the
' MinValue-style markers.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities


<Serializable()>
Public Class ForecastFixed
    Inherits MxBusinessObject

#Region " Enumerations "
#End Region

#Region " Member Variables "

    Private _forecastFixedId As Long
    Private _forecastEntryId As Long
    ''' <summary>
    ''' The reader, dictionary and Empty paths mark a missing date with MxConstants.DATETIME_NULL.
    ''' The parameterless constructor instead leaves the default DateTime value.
    ''' </summary>
    Private _date As DateTime
    Private _amount As Decimal
    Private _count As Integer
    Private _amountItem As Decimal
    Private _countItem As Integer
    ''' <summary>
    ''' Declared Integer, unlike the Long ids, so its no-value marker is Integer.MinValue rather
    ''' than Long.MinValue.
    ''' </summary>
    Private _overrideActionItemInstanceID As Integer
    Private Shared _empty As ForecastFixed

#End Region


#Region " Constructors and basic properties "
    Public Property ForecastFixedId() As Long
        Get
            Return _forecastFixedId
        End Get
        Set(ByVal value As Long)
            _forecastFixedId = value
            ' Resetting _items on each write keeps Items in step with the fields. Any new property
            ' must do the same.
            _items = Nothing
        End Set
    End Property

    Public Property ForecastEntryId() As Long
        Get
            Return _forecastEntryId
        End Get
        Set(ByVal value As Long)
            _forecastEntryId = value
            _items = Nothing
        End Set
    End Property
    Public Property [Date]() As DateTime
        Get
            Return _date
        End Get
        Set(ByVal value As DateTime)
            _date = value
            _items = Nothing
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            _amount = value
            _items = Nothing
        End Set
    End Property
    Public Property Count() As Integer
        Get
            Return _count
        End Get
        Set(ByVal value As Integer)
            _count = value
            _items = Nothing
        End Set
    End Property
    Public Property AmountItem() As Decimal
        Get
            Return _amountItem
        End Get
        Set(ByVal value As Decimal)
            _amountItem = value
            _items = Nothing
        End Set
    End Property
    Public Property CountItem() As Integer
        Get
            Return _countItem
        End Get
        Set(ByVal value As Integer)
            _countItem = value
            _items = Nothing
        End Set
    End Property
    Public Property OverrideActionItemInstanceID() As Integer
        Get
            Return _overrideActionItemInstanceID
        End Get
        Set(ByVal value As Integer)
            _overrideActionItemInstanceID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Creates an instance with zeros, the default date and no cached Items. This differs from
    ''' Empty, whose numbers are MinValue markers.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(
        forecastFixedId As Long, forecastEntryId As Long, [date] As DateTime, amount As Decimal, count As Integer, amountItem As Decimal, countItem As Integer, overrideActionItemInstanceID As Integer)

        ' Writes the fields directly. On a fresh object the cache is already Nothing, so nothing
        ' needs clearing.
        _forecastFixedId = forecastFixedId
        _forecastEntryId = forecastEntryId
        _date = [date]
        _amount = amount
        _count = count
        _amountItem = amountItem
        _countItem = countItem
        _overrideActionItemInstanceID = overrideActionItemInstanceID
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read. If closeAfterRead is True (the
    ''' default), the reader closes after this single row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _forecastFixedId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastFixedId", Long.MinValue)
        _forecastEntryId = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ForecastEntryId", Long.MinValue)
        _date = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "Date", MxConstants.DATETIME_NULL)
        ' Decimal.MinValue and Integer.MinValue serve as fallbacks for the numeric columns, so a
        ' caller must test for these markers before summing amounts or counts.
        _amount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Amount", Decimal.MinValue)
        _count = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Count", Integer.MinValue)
        _amountItem = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AmountItem", Decimal.MinValue)
        _countItem = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CountItem", Integer.MinValue)
        _overrideActionItemInstanceID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "OverrideActionItemInstanceID", Integer.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and fallbacks as the reader constructor, so objects built either way can
    ''' be compared field by field.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _forecastFixedId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastFixedId", Long.MinValue)
        _forecastEntryId = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ForecastEntryId", Long.MinValue)
        _date = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "Date", MxConstants.DATETIME_NULL)
        _amount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amount", Decimal.MinValue)
        _count = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Count", Integer.MinValue)
        _amountItem = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AmountItem", Decimal.MinValue)
        _countItem = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CountItem", Integer.MinValue)
        _overrideActionItemInstanceID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "OverrideActionItemInstanceID", Integer.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so every line also clears _items on the copy.
    ''' </summary>
    Public Sub New(ByVal source As ForecastFixed)
        ForecastFixedId = source.ForecastFixedId
        ForecastEntryId = source.ForecastEntryId
        [Date] = source.[Date]
        Amount = source.Amount
        Count = source.Count
        AmountItem = source.AmountItem
        CountItem = source.CountItem
        OverrideActionItemInstanceID = source.OverrideActionItemInstanceID
    End Sub
#End Region

#Region " Base Class Overrides "
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this out of XML. The dictionary holds boxed snapshots, so writing to it does
    ''' not change the fields. It is reused until a setter runs.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastFixedId", _forecastFixedId)
                _items.Add("ForecastEntryId", _forecastEntryId)
                _items.Add("Date", _date)
                _items.Add("Amount", _amount)
                _items.Add("Count", _count)
                _items.Add("AmountItem", _amountItem)
                _items.Add("CountItem", _countItem)
                _items.Add("OverrideActionItemInstanceID", _overrideActionItemInstanceID)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Empty Item "
    Public Shared ReadOnly Property Empty() As ForecastFixed
        Get
            ' Created once and then shared. Because it is mutable, assigning to a property of
            ' Empty changes it for every caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastFixed()
                With emptyInstance
                    .ForecastFixedId = Long.MinValue
                    .ForecastEntryId = Long.MinValue
                    .Date = MxConstants.DATETIME_NULL
                    .Amount = Decimal.MinValue
                    .Count = Integer.MinValue
                    .AmountItem = Decimal.MinValue
                    .CountItem = Integer.MinValue
                    .OverrideActionItemInstanceID = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()>
Public Class ForecastFixedList
    Inherits List(Of ForecastFixed)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the loop can keep reading. The reader is then
    ''' closed only if it is still open, and no rows gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            Me.Add(New ForecastFixed(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The result holds the same ForecastFixed objects, not copies.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class
