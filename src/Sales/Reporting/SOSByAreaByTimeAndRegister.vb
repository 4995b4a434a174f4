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
''' Default business object class that represents the SOSByAreaByTimeAndRegister table
''' </summary>
<Serializable()> _
Public Class SOSByAreaByTimeAndRegister
    Inherits EntityBase
    
#Region " Member Variables "

    ''' <summary>
    ''' Integer.MinValue, Long.MinValue, MxConstants.DATETIME_NULL and Nothing or String.Empty mark
    ''' a field with no value, so register 0 or a zero count stays a real value.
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
    Private _tradingDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SOSByAreaByTimeAndRegister
    ''' <summary>
    ''' Cache for Items; Nothing means it must be rebuilt on the next read.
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
            ' Equal values are ignored, so no notification fires and the cache survives.
            If Not _serviceEvents.Equals(value) Then
                _serviceEvents = value
                ' Dropping the cache forces Items to pick up the new value.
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
            ' A register change clears the cache like every other property.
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
            ' Ordered so Equals is only called on a non-Nothing field. Comparison is ordinal and
            ' case-sensitive.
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
            ' DateTime equality ignores Kind and compares ticks only.
            If Not _tradingDate.Equals(value) Then
                _tradingDate = value
                _items = Nothing
                OnPropertyChanged("TradingDate")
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
    Public Sub New(ByVal serviceEvents As Long, ByVal serviceTime As Long, ByVal registerID As Integer, ByVal entity As String, ByVal tradingDate As DateTime)
        ' Direct assignment, so no PropertyChanged events fire while constructing.
        MyBase.New()

        _serviceEvents = serviceEvents
        _serviceTime = serviceTime
        _registerID = registerID
        _entity = entity
        _tradingDate = tradingDate
    End Sub

    ''' <summary>
    ''' Data row constructor
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        _serviceEvents = DataHelper.TryGetValueFromRow(Of Long)(row, "ServiceEvents", Long.MinValue)
        _serviceTime = DataHelper.TryGetValueFromRow(Of Long)(row, "ServiceTime", Long.MinValue)
        ' Integer.MinValue is the fallback, matching Empty.
        _registerID = DataHelper.TryGetValueFromRow(Of Integer)(row, "RegisterID", Integer.MinValue)
        ' Text falls back to Nothing here but to String.Empty in the dictionary constructor and
        ' Empty.
        _entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
        _tradingDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "TradingDate", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' Reader Constructor, will close reader after read
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after reading one row, so this overload is only for a single-row
        ' result.
        MyClass.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reader Constructor
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Takes values from the current row, so Read must already have returned True.
        _serviceEvents = DataHelper.TryGetValueFromReader(Of Long)(reader, "ServiceEvents", Long.MinValue)
        _serviceTime = DataHelper.TryGetValueFromReader(Of Long)(reader, "ServiceTime", Long.MinValue)
        _registerID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "RegisterID", Integer.MinValue)
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _tradingDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TradingDate", MxConstants.DATETIME_NULL)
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
        ' String.Empty fallback, unlike the Nothing used by the row and reader constructors.
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _tradingDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
    End Sub

#End Region

#Region "Item Dictionary"

    ''' <summary>
    ''' Implementation of the Items dictionary property, each entry will be the combination of a Property Name and its Value
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily and kept until a setter changes a field. Boxed values make the returned
            ' dictionary a snapshot.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ServiceEvents", _serviceEvents)
                _items.Add("ServiceTime", _serviceTime)
                _items.Add("RegisterID", _registerID)
                _items.Add("Entity", _entity)
                _items.Add("TradingDate", _tradingDate)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "NULL Value Implementation"

    ''' <summary>
    ''' Empty instance that will be filled with DBNULL values
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SOSByAreaByTimeAndRegister
        Get
            ' Shared by all callers and created on first read. Setting a property on it changes it
            ' for everyone.
            If _empty Is Nothing Then
                Dim emptyInstance As New SOSByAreaByTimeAndRegister()
                With emptyInstance
                    .ServiceEvents = Long.MinValue
                    .ServiceTime = Long.MinValue
                    ' Integer.MinValue for RegisterID, so the register's no-value marker matches
                    ' the row and reader fallback.
                    .RegisterID = Integer.MinValue
                    .Entity = String.Empty
                    .TradingDate = MxConstants.DATETIME_NULL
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
        ' Names must match declared properties exactly, or GetProperty returns Nothing.
        Dim properties As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(SOSByAreaByTimeAndRegister)

        properties.Add(t.GetProperty("ServiceEvents"))
        properties.Add(t.GetProperty("ServiceTime"))
        properties.Add(t.GetProperty("RegisterID"))
        properties.Add(t.GetProperty("Entity"))
        properties.Add(t.GetProperty("TradingDate"))

        Return properties
    End Function

    ''' <summary>
    ''' Returns a PropertyInfoCollection containing all the properties in the class that are enabled in the Reader constructor.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Every property is read by the reader constructor, so this returns the full set.
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Business Object class collection for the SOSByAreaByTimeAndRegister table.
''' </summary>
<Serializable()> _
Public Class SOSByAreaByTimeAndRegisterList
    Inherits List(Of SOSByAreaByTimeAndRegister)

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
    Public Sub New(ByVal collection As IEnumerable(Of SOSByAreaByTimeAndRegister))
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
        ' False keeps the reader open between rows. No rows gives an empty list.
        Try
            While reader.Read
                Me.Add(New SOSByAreaByTimeAndRegister(reader, False))
            End While
        Finally
            ' Closed here only when closeAfterRead is True and the reader is still open.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                  reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Constructor that takes a DataTable for look up.  Note, this constructor reuses the data row constructor for the SOSByAreaByTimeAndRegister class
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        ' Reuses the row constructor, so missing text becomes Nothing.
        For Each row As DataRow In table.Rows
            Me.Add(New SOSByAreaByTimeAndRegister(row))
        Next
    End Sub
#End Region

#Region " Methods "

    ''' <summary>
    ''' Converts the SOSByAreaByTimeAndRegisterList list to a generic List of EntityBase
    ''' </summary>	
    Public Function ToBaseList() As List(Of EntityBase)
        ' Same object references in a new list; property changes show in both, membership changes
        ' don't.
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Creates an MxDataReader of a SOSByAreaByTimeAndRegister collection.
    ''' </summary>
    ''' <returns>An MxDataReader</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SOSByAreaByTimeAndRegister)
        Return New MxBusinessObjectDataReader(Of SOSByAreaByTimeAndRegister)(Me, SOSByAreaByTimeAndRegister.ReaderPropertyInformation)
    End Function

#End Region

End Class

End Namespace
