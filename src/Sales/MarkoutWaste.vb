' Holds one record of five values and builds it from explicit arguments, a DataRow, the current
' row of an IDataReader, or an IDictionary. MarkoutWasteList does the same for a whole result set
' or table. Every property setter clears the cached Items dictionary, so the next read of Items
' rebuilds it from the current fields. PropertyInformation lists the five properties by name, and
' CreateReader passes that list with the collection to MxBusinessObjectDataReader. A single shared
' Empty instance, built on first use, carries the sentinel values used for absent data.
Imports RENVATEC.Utilities

Namespace Sales
''' <summary>
''' MarkoutWaste
''' </summary>
<Serializable()> _
Public Class MarkoutWaste
    Inherits MxBusinessObject

#Region " Fields "

    Private _controlInfo As String
    Private _calendarDay As DateTime
    Private _itemCode As String
    Private _salesUnitCost As Decimal
    Private _transactionCount As Double

    ''' <summary>
    ''' Backing store for Empty. It stays Nothing until that property is first read, then holds the
    ''' one instance every caller gets.
    ''' </summary>
    Private Shared _empty As MarkoutWaste

#End Region

#Region " Properties "

    Public Overridable Property ControlInfo() As String
        Get
            Return _controlInfo
        End Get
        Set(ByVal value As String)
            _controlInfo = value
            ' Dropping the cache here keeps Items in step with the fields, and each setter below
            ' does the same.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CalendarDay() As DateTime
        Get
            Return _calendarDay
        End Get
        Set(ByVal value As DateTime)
            _calendarDay = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            _itemCode = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesUnitCost() As Decimal
        Get
            Return _salesUnitCost
        End Get
        Set(ByVal value As Decimal)
            _salesUnitCost = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TransactionCount() As Double
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Double)
            _transactionCount = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Construction "

    Public Sub New()
        ' default constructor
    End Sub

    Public Sub New(ByVal controlInfo As String, ByVal calendarDay As DateTime, ByVal itemCode As String, ByVal salesUnitCost As Decimal, ByVal transactionCount As Double)
        _controlInfo = controlInfo
        _calendarDay = calendarDay
        _itemCode = itemCode
        _salesUnitCost = salesUnitCost
        _transactionCount = transactionCount
    End Sub

    Public Sub New(ByVal row As DataRow)
        ' Absent values fall back to Nothing for strings, MinValue sentinels for numbers and
        ' DATETIME_NULL for the date.
        _controlInfo = MxDataUtility.TryGetValueFromRow(Of String)(row, "ControlInfo", Nothing)
        _calendarDay = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "CalendarDay", MxConstants.DATETIME_NULL)
        _itemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
        _salesUnitCost = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SalesUnitCost", Decimal.MinValue)
        _transactionCount = MxDataUtility.TryGetValueFromRow(Of Double)(row, "TransactionCount", Double.MinValue)
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads from the reader's current row. MarkoutWasteList calls Read before each
        ' construction and passes False so the reader stays open for the next row.
        _controlInfo = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ControlInfo", Nothing)
        _calendarDay = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CalendarDay", MxConstants.DATETIME_NULL)
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _salesUnitCost = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitCost", Decimal.MinValue)
        _transactionCount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TransactionCount", Double.MinValue)

        ' Closing by default suits a reader used for a single record. Pass False when more rows
        ' remain to be read.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Unlike the row and reader constructors, missing strings here become String.Empty instead
        ' of Nothing.
        _controlInfo = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ControlInfo", String.Empty)
        _calendarDay = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CalendarDay", MxConstants.DATETIME_NULL)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _salesUnitCost = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitCost", Decimal.MinValue)
        _transactionCount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TransactionCount", Double.MinValue)
    End Sub

#End Region

#Region " MxBusinessObject Overrides "

    ''' <summary>
    ''' Lazily built by Items and reset to Nothing by every setter. Constructors assign fields
    ''' directly, which needs no reset because the cache starts out as Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the snapshot once and reuses it until a setter clears it, so repeated reads
            ' return the same dictionary instance.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ControlInfo", _controlInfo)

                _items.Add("CalendarDay", _calendarDay)

                _items.Add("ItemCode", _itemCode)

                _items.Add("SalesUnitCost", _salesUnitCost)

                _items.Add("TransactionCount", _transactionCount)

            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Static "

    Public Shared ReadOnly Property Empty() As MarkoutWaste
        Get
            ' Built on first read and then reused, so a change made through a property of Empty is
            ' seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New MarkoutWaste()
                With emptyInstance
                    .ControlInfo = String.Empty
                    .CalendarDay = MxConstants.DATETIME_NULL
                    .ItemCode = String.Empty
                    .SalesUnitCost = Decimal.MinValue
                    .TransactionCount = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoItems As New PropertyInfoCollection()

        Dim type As Type = GetType(MarkoutWaste)

        ' GetProperty returns Nothing for a name with no matching public property, so these
        ' strings must follow any property rename.
        propertyInfoItems.Add(type.GetProperty("ControlInfo"))

        propertyInfoItems.Add(type.GetProperty("CalendarDay"))

        propertyInfoItems.Add(type.GetProperty("ItemCode"))

        propertyInfoItems.Add(type.GetProperty("SalesUnitCost"))

        propertyInfoItems.Add(type.GetProperty("TransactionCount"))

        Return propertyInfoItems
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same list as PropertyInformation. CreateReader asks for this one.
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' MarkoutWasteList
''' </summary>
<Serializable()> _
Public Class MarkoutWasteList
    Inherits List(Of MarkoutWaste)

    Public Sub New()
        ' default constructor
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read()
                ' Passing False stops each MarkoutWaste constructor from closing the reader
                ' between rows.
                Add(New MarkoutWaste(reader, False))
            Loop
        Finally
            ' only close the reader if specified
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            ' Each DataRow becomes one object through the row constructor, with the same defaults
            ' for missing columns.
            Add(New MarkoutWaste(row))
        Next
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Copies references into a new base-typed list, so both lists share the same objects.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MarkoutWaste)
        Return New MxBusinessObjectDataReader(Of MarkoutWaste)(Me, MarkoutWaste.ReaderPropertyInformation())
    End Function
End Class
End Namespace
