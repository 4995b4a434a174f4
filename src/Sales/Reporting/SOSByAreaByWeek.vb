Option Strict On
Option Explicit On
Imports System.Data
Imports System.Reflection

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Sales.Reporting


''' <summary>
''' Default business object class that represents the SOSByAreaByWeek table
''' </summary>
<Serializable()> _
Public Class SOSByAreaByWeek
    Inherits EntityBase
    
#Region " Member Variables "

    ''' <summary>
    ''' No-value markers are Long.MinValue, Integer.MinValue and Nothing or String.Empty, so a zero
    ''' count or register 0 is a real value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceEvents As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTime As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _registerID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalWeekOfYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SOSByAreaByWeek
    ''' <summary>
    ''' Items cache; Nothing until read or after any property change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' get or set the value for the Service events. 
    ''' </summary>   
    Public Overridable Property ServiceEvents() As Long
        Get
            Return _serviceEvents
        End Get
        Set(ByVal value As Long)
            ' An unchanged value neither notifies nor clears the cache.
            If Not _serviceEvents.Equals(value) Then
                _serviceEvents = value
                ' Clearing the cache is what lets Items show the new count.
                _items = Nothing
                OnPropertyChanged("ServiceEvents")
            End If
        End Set
    End Property

    ''' <summary>
    ''' get or set the value for the Service time. 
    ''' </summary>   
    Public Overridable Property ServiceTime() As Long
        Get
            Return _serviceTime
        End Get
        Set(ByVal value As Long)
            If Not _serviceTime.Equals(value) Then
                _serviceTime = value
                _items = Nothing
                OnPropertyChanged("ServiceTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' get or set the value for the Register id. 
    ''' </summary>   
    Public Overridable Property RegisterID() As Integer
        Get
            Return _registerID
        End Get
        Set(ByVal value As Integer)
            ' Same change test and cache clearing as the other properties.
            If Not _registerID.Equals(value) Then
                _registerID = value
                _items = Nothing
                OnPropertyChanged("RegisterID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' get or set the value for the Area. 
    ''' </summary>   
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' Null-safe: Equals runs only when the field is not Nothing. Ordinal and
            ' case-sensitive.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' get or set the value for the Fiscal week of year. 
    ''' </summary>   
    Public Overridable Property FiscalWeekOfYear() As String
        Get
            Return _fiscalWeekOfYear
        End Get
        Set(ByVal value As String)
            ' Ordinal text comparison, so "5" and "05" count as different weeks and raise a
            ' change.
            If (_fiscalWeekOfYear Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _fiscalWeekOfYear.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalWeekOfYear IsNot Nothing) Then
                _fiscalWeekOfYear = value
                _items = Nothing
                OnPropertyChanged("FiscalWeekOfYear")
            End If
        End Set
    End Property

#End Region

#Region "Constructors/Initializers"


    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Custom constructor
    ''' </summary>
    Public Sub New(ByVal serviceEvents As Long, ByVal serviceTime As Long, ByVal registerID As Integer, ByVal entity As String, ByVal fiscalWeekOfYear As String)
        ' Fields set directly, without PropertyChanged.
        MyBase.New()

        _serviceEvents = serviceEvents
        _serviceTime = serviceTime
        _registerID = registerID
        _entity = entity
        _fiscalWeekOfYear = fiscalWeekOfYear
    End Sub

    ''' <summary>
    ''' Data row constructor
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        _serviceEvents = DataHelper.TryGetValueFromRow(Of Long)(row, "ServiceEvents", Long.MinValue)
        _serviceTime = DataHelper.TryGetValueFromRow(Of Long)(row, "ServiceTime", Long.MinValue)
        ' Integer.MinValue fallback, the same marker Empty uses.
        _registerID = DataHelper.TryGetValueFromRow(Of Integer)(row, "RegisterID", Integer.MinValue)
        _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
        ' Nothing fallback for text; the dictionary constructor and Empty use String.Empty
        ' instead.
        _fiscalWeekOfYear = DataHelper.TryGetValueFromRow(Of String)(row, "FiscalWeekOfYear", Nothing)
    End Sub

    ''' <summary>
    ''' Reader Constructor, will close reader after read
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes after one row; looping callers must use the two-argument form with False.
        MyClass.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reader Constructor
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Uses the reader's current row; Read must have been called first.
        _serviceEvents = DataHelper.TryGetValueFromReader(Of Long)(reader, "ServiceEvents", Long.MinValue)
        _serviceTime = DataHelper.TryGetValueFromReader(Of Long)(reader, "ServiceTime", Long.MinValue)
        _registerID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "RegisterID", Integer.MinValue)
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _fiscalWeekOfYear = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalWeekOfYear", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Dictionary Constructor
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _serviceEvents = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ServiceEvents", Long.MinValue)
        _serviceTime = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ServiceTime", Long.MinValue)
        _registerID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "RegisterID", Integer.MinValue)
        ' String.Empty fallback for text, unlike the row and reader constructors.
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _fiscalWeekOfYear = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalWeekOfYear", String.Empty)
    End Sub

#End Region

#Region "Item Dictionary"

    ''' <summary>
    ''' Implementation of the Items dictionary property, each entry will be the combination of a Property Name and its Value
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Lazily built and reused until a setter clears it. Entries are boxed copies taken at
            ' build time.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ServiceEvents", _serviceEvents)
                _items.Add("ServiceTime", _serviceTime)
                _items.Add("RegisterID", _registerID)
                _items.Add("Entity", _entity)
                _items.Add("FiscalWeekOfYear", _fiscalWeekOfYear)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "NULL Value Implementation"

    ''' <summary>
    ''' Empty instance that will be filled with DBNULL values
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SOSByAreaByWeek
        Get
            ' One instance shared by all callers. Writing to it changes Empty everywhere.
            If _empty Is Nothing Then
                Dim emptyInstance As New SOSByAreaByWeek()
                With emptyInstance
                    .ServiceEvents = Long.MinValue
                    .ServiceTime = Long.MinValue
                    .RegisterID = Integer.MinValue
                    .Entity = String.Empty
                    ' String.Empty here, so an Empty week differs from a row read with no week,
                    ' which gives Nothing.
                    .FiscalWeekOfYear = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Static methods"

    ''' <summary>
    ''' Returns a PropertyInfoCollection containing all the properties in the class.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Each string must match a property name exactly, or GetProperty returns Nothing.
        Dim properties As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(SOSByAreaByWeek)

        properties.Add(t.GetProperty("ServiceEvents"))
        properties.Add(t.GetProperty("ServiceTime"))
        properties.Add(t.GetProperty("RegisterID"))
        properties.Add(t.GetProperty("Entity"))
        properties.Add(t.GetProperty("FiscalWeekOfYear"))

        Return properties
    End Function

    ''' <summary>
    ''' Returns a PropertyInfoCollection containing all the properties in the class that are enabled in the Reader constructor.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' All properties are read by the reader constructor, so this is the full set.
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Business Object class collection for the SOSByAreaByWeek table.
''' </summary>
<Serializable()> _
Public Class SOSByAreaByWeekList
    Inherits List(Of SOSByAreaByWeek)

#Region " Constructors "
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Collection constructor
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of SOSByAreaByWeek))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Reader Constructor, will close reader after read
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reader Constructor
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' closeAfterRead False keeps the reader open for each next Read. No rows gives an empty
        ' list.
        Try
            While reader.Read
                Me.Add(New SOSByAreaByWeek(reader, False))
            End While
        Finally
            ' The caller owns the reader when closeAfterRead is False.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                  reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Constructor that takes a DataTable for look up.  Note, this constructor reuses the data row constructor for the SOSByAreaByWeek class
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        ' Built through the row constructor and its fallbacks.
        For Each row As DataRow In table.Rows
            Me.Add(New SOSByAreaByWeek(row))
        Next
    End Sub
#End Region

#Region " Methods "

    ''' <summary>
    ''' Converts the SOSByAreaByWeekList list to a generic List of EntityBase
    ''' </summary>	
    Public Function ToBaseList() As List(Of EntityBase)
        ' Shallow copy: same objects, separate list.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Creates an MxDataReader of a SOSByAreaByWeek collection.
    ''' </summary>
    ''' <returns>An MxDataReader</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SOSByAreaByWeek)
        Return New MxBusinessObjectDataReader(Of SOSByAreaByWeek)(Me, SOSByAreaByWeek.ReaderPropertyInformation)
    End Function

#End Region

End Class

End Namespace
