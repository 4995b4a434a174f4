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
''' Default business object class that represents the SOSByAreaByHour table
''' </summary>
<Serializable()> _
Public Class SOSByAreaByHour
    Inherits EntityBase
    
#Region " Member Variables "

    ''' <summary>
    ''' Across all constructors and Empty, Long.MinValue, MxConstants.DATETIME_NULL and Nothing or
    ''' String.Empty mark a field that holds no value. A real zero count therefore stays
    ''' distinguishable from missing data.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceEvents As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _serviceTime As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _daySegment As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hourPart As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SOSByAreaByHour
    ''' <summary>
    ''' Cached result of Items. Nothing means it has not been built yet or a property has changed
    ''' since it was built.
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
            ' Only a real change raises PropertyChanged and drops the cache, so setting the same
            ' count twice notifies once.
            If Not _serviceEvents.Equals(value) Then
                _serviceEvents = value
                ' Without this the next read of Items would still return the old value.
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
    ''' get or set the value for the Area. 
    ''' </summary>   
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' The three tests cover each null case so Equals is never called on Nothing: Nothing
            ' to text, text to different text, text to Nothing. The test is ordinal and
            ' case-sensitive, so "Bar" to "bar" counts as a change.
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' get or set the value for the Trading date. 
    ''' </summary>   
    Public Overridable Property TradingDate() As DateTime
        Get
            Return _tradingDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime equality compares ticks only, so a value that differs only in Kind raises
            ' no change.
            If Not _tradingDate.Equals(value) Then
                _tradingDate = value
                _items = Nothing
                OnPropertyChanged("TradingDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' get or set the value for the Day segment. 
    ''' </summary>   
    Public Overridable Property DaySegment() As String
        Get
            Return _daySegment
        End Get
        Set(ByVal value As String)
            ' Same null-aware, case-sensitive comparison as Entity.
            If (_daySegment Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _daySegment.Equals(value)) OrElse (value Is Nothing AndAlso _daySegment IsNot Nothing) Then
                _daySegment = value
                _items = Nothing
                OnPropertyChanged("DaySegment")
            End If
        End Set
    End Property

    ''' <summary>
    ''' get or set the value for the Hour part. 
    ''' </summary>   
    Public Overridable Property HourPart() As String
        Get
            Return _hourPart
        End Get
        Set(ByVal value As String)
            If (_hourPart Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hourPart.Equals(value)) OrElse (value Is Nothing AndAlso _hourPart IsNot Nothing) Then
                _hourPart = value
                _items = Nothing
                OnPropertyChanged("HourPart")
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
    Public Sub New(ByVal serviceEvents As Long, ByVal serviceTime As Long, ByVal entity As String, ByVal tradingDate As DateTime, ByVal daySegment As String, ByVal hourPart As String)
        ' Fields are assigned directly, so no PropertyChanged is raised and Items is built on
        ' first read.
        MyBase.New()

        _serviceEvents = serviceEvents
        _serviceTime = serviceTime
        _entity = entity
        _tradingDate = tradingDate
        _daySegment = daySegment
        _hourPart = hourPart
    End Sub

    ''' <summary>
    ''' Data row constructor
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        ' Long.MinValue is the fallback, the same marker Empty uses for no value.
        _serviceEvents = DataHelper.TryGetValueFromRow(Of Long)(row, "ServiceEvents", Long.MinValue)
        _serviceTime = DataHelper.TryGetValueFromRow(Of Long)(row, "ServiceTime", Long.MinValue)
        ' String fallbacks here are Nothing, while the dictionary constructor and Empty use
        ' String.Empty, so a check for no value must handle both.
        _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
        _tradingDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "TradingDate", MxConstants.DATETIME_NULL)
        _daySegment = DataHelper.TryGetValueFromRow(Of String)(row, "DaySegment", Nothing)
        _hourPart = DataHelper.TryGetValueFromRow(Of String)(row, "HourPart", Nothing)
    End Sub

    ''' <summary>
    ''' Reader Constructor, will close reader after read
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' True closes the reader after this single row, so this overload cannot be used while
        ' looping over a result set. The list constructor passes False instead.
        MyClass.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reader Constructor
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Reads the row the reader is already on; the caller must have called Read and got True.
        _serviceEvents = DataHelper.TryGetValueFromReader(Of Long)(reader, "ServiceEvents", Long.MinValue)
        _serviceTime = DataHelper.TryGetValueFromReader(Of Long)(reader, "ServiceTime", Long.MinValue)
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _tradingDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TradingDate", MxConstants.DATETIME_NULL)
        _daySegment = DataHelper.TryGetValueFromReader(Of String)(reader, "DaySegment", Nothing)
        _hourPart = DataHelper.TryGetValueFromReader(Of String)(reader, "HourPart", Nothing)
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
        ' Unlike the row and reader constructors, absent text falls back to String.Empty here, not
        ' Nothing.
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _tradingDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
        _daySegment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DaySegment", String.Empty)
        _hourPart = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HourPart", String.Empty)
    End Sub

#End Region

#Region "Item Dictionary"

    ''' <summary>
    ''' Implementation of the Items dictionary property, each entry will be the combination of a Property Name and its Value
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it. Values are boxed when added, so a
            ' dictionary already handed out keeps the old values after a later change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ServiceEvents", _serviceEvents)
                _items.Add("ServiceTime", _serviceTime)
                _items.Add("Entity", _entity)
                _items.Add("TradingDate", _tradingDate)
                _items.Add("DaySegment", _daySegment)
                _items.Add("HourPart", _hourPart)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "NULL Value Implementation"

    ''' <summary>
    ''' Empty instance that will be filled with DBNULL values
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SOSByAreaByHour
        Get
            ' One shared instance, built on first use. Its setters are public, so a change made
            ' through Empty is seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New SOSByAreaByHour()
                With emptyInstance
                    .ServiceEvents = Long.MinValue
                    .ServiceTime = Long.MinValue
                    ' String.Empty here, not the Nothing given by the row and reader constructors.
                    .Entity = String.Empty
                    .TradingDate = MxConstants.DATETIME_NULL
                    .DaySegment = String.Empty
                    .HourPart = String.Empty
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
        ' Each name must match a declared property exactly, since GetProperty returns Nothing for
        ' an unknown name.
        Dim properties As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(SOSByAreaByHour)

        properties.Add(t.GetProperty("ServiceEvents"))
        properties.Add(t.GetProperty("ServiceTime"))
        properties.Add(t.GetProperty("Entity"))
        properties.Add(t.GetProperty("TradingDate"))
        properties.Add(t.GetProperty("DaySegment"))
        properties.Add(t.GetProperty("HourPart"))

        Return properties
    End Function

    ''' <summary>
    ''' Returns a PropertyInfoCollection containing all the properties in the class that are enabled in the Reader constructor.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader constructor reads every property, so the reader set is the full set.
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Business Object class collection for the SOSByAreaByHour table.
''' </summary>
<Serializable()> _
Public Class SOSByAreaByHourList
    Inherits List(Of SOSByAreaByHour)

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
    Public Sub New(ByVal collection As IEnumerable(Of SOSByAreaByHour))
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
        ' Each row is built with closeAfterRead False so the reader stays open for the next Read.
        ' An empty result gives an empty list.
        Try
            While reader.Read
                Me.Add(New SOSByAreaByHour(reader, False))
            End While
        Finally
            ' With closeAfterRead False the caller keeps ownership of the reader and must close it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                  reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Constructor that takes a DataTable for look up.  Note, this constructor reuses the data row constructor for the SOSByAreaByHour class
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        ' Each row goes through the row constructor, so its Nothing fallbacks for text apply.
        For Each row As DataRow In table.Rows
            Me.Add(New SOSByAreaByHour(row))
        Next
    End Sub
#End Region

#Region " Methods "

    ''' <summary>
    ''' Converts the SOSByAreaByHourList list to a generic List of EntityBase
    ''' </summary>	
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same objects. Adding or removing items in one list leaves the
        ' other unchanged, but property changes show through both.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Creates an MxDataReader of a SOSByAreaByHour collection.
    ''' </summary>
    ''' <returns>An MxDataReader</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SOSByAreaByHour)
        Return New MxBusinessObjectDataReader(Of SOSByAreaByHour)(Me, SOSByAreaByHour.ReaderPropertyInformation)
    End Function

#End Region

End Class

End Namespace
