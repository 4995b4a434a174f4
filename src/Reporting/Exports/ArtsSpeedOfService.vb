' Represents one speed-of-service row as an entity, and a list type that loads many such rows from
' a data reader and can expose them again as a reader. The entity can be filled from the current
' row of an IDataReader, from a dictionary, or from explicit values. Each property setter stores a
' new value only when it actually differs, then clears a cached name-to-value dictionary and
' raises a change notification, so Items is rebuilt from current fields on its next read. The list
' reads its reader row by row and builds each entity without letting it close the reader, so the
' list alone decides when the reader is closed.
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities
Imports System.Reflection
Imports Brinofen.BusinessObjects.Reporting

Namespace Reporting.Exports

#Region "ArtsSpeedOfService"
<Serializable()> _
Public Class ArtsSpeedOfService
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Private Variables"

    ''' <summary>
    ''' The reader and dictionary constructors pass Int64.MinValue as the fallback for the three
    ''' Int64 IDs, and Empty uses the same value, so MinValue marks an ID that was not supplied
    ''' rather than zero.
    ''' </summary>
    Dim _transactionServiceTimeID As Int64
    Dim _entityID As Int64
    Dim _driverID As System.Nullable(Of Int64)
    Dim _driverName As String
    Dim _serviceTime As Date
    Dim _serviceEvent As String
    Dim _transactionSummaryID As Int64
    Dim _value As System.Nullable(Of Decimal)
    Dim _clerkID As System.Nullable(Of Integer)
    Dim _clerkName As String

    ''' <summary>
    ''' One instance is shared by every caller and is created lazily by Empty.
    ''' </summary>
    <NonSerialized()> _
    Shared _empty As ArtsSpeedOfService

    ''' <summary>
    ''' Cached snapshot of the field values keyed by property name; Nothing means it must be
    ''' rebuilt, and every setter sets it back to Nothing on a real change.
    ''' </summary>
    Dim _items As Generic.Dictionary(Of String, Object)
#End Region

#Region "Public Properties"


    Public Overridable Property TransactionServiceTimeID() As Int64
        Get
            Return _transactionServiceTimeID
        End Get
        Set(ByVal Value As Int64)
            ' Assigning the current value again leaves the cache intact and raises no
            ' notification.
            If Me._transactionServiceTimeID <> Value Then
                Me._transactionServiceTimeID = Value
                _items = Nothing
                OnPropertyChanged("TransactionServiceTimeID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Int64)
            If Me._entityID <> Value Then
                Me._entityID = Value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property DriverID() As System.Nullable(Of Int64)
        Get
            Return _driverID
        End Get
        Set(ByVal Value As System.Nullable(Of Int64))
            ' Covers every nullable case: old Nothing and new 5 passes the first test; old 5 and
            ' new 7 boxes the new value as 7, so Equals fails and it passes; old 5 and new Nothing
            ' boxes to Nothing, so Equals fails and it passes; Nothing to Nothing matches neither
            ' test and does nothing.
            If (Not _driverID.HasValue AndAlso Value.HasValue) OrElse (_driverID.HasValue AndAlso Not _driverID.Value.Equals(CObj(Value))) Then
                Me._driverID = Value
                _items = Nothing
                OnPropertyChanged("DriverID")
            End If
        End Set
    End Property

    Public Overridable Property DriverName() As String
        Get
            Return _driverName
        End Get
        Set(ByVal Value As String)
            ' The clause order matters: when the old name is Nothing and the new one is not, the
            ' first test succeeds and OrElse stops before _driverName.Equals could be called on
            ' Nothing. String.Equals compares case-sensitively, so "Ann" to "ANN" counts as a
            ' change.
            If (_driverName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _driverName.Equals(Value)) OrElse (Value Is Nothing AndAlso _driverName IsNot Nothing) Then
                Me._driverName = Value
                _items = Nothing
                OnPropertyChanged("DriverName")
            End If
        End Set
    End Property

    Public Overridable Property ServiceTime() As Date
        Get
            Return _serviceTime
        End Get
        Set(ByVal Value As Date)
            If Me._serviceTime <> Value Then
                Me._serviceTime = Value
                _items = Nothing
                OnPropertyChanged("ServiceTime")
            End If
        End Set
    End Property

    Public Overridable Property ServiceEvent() As String
        Get
            Return _serviceEvent
        End Get
        Set(ByVal Value As String)
            ' Uses the same three-case null-aware comparison as DriverName.
            If (_serviceEvent Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _serviceEvent.Equals(Value)) OrElse (Value Is Nothing AndAlso _serviceEvent IsNot Nothing) Then
                Me._serviceEvent = Value
                _items = Nothing
                OnPropertyChanged("ServiceEvent")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSummaryID() As Int64
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal Value As Int64)
            If Me._transactionSummaryID <> Value Then
                Me._transactionSummaryID = Value
                _items = Nothing
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property

    Public Overridable Property Value() As System.Nullable(Of Decimal)
        Get
            Return _value
        End Get
        Set(ByVal Value As System.Nullable(Of Decimal))
            ' Inside this setter, Value names the parameter, not the property. The test follows
            ' the same nullable pattern as DriverID.
            If (Not _value.HasValue AndAlso Value.HasValue) OrElse (_value.HasValue AndAlso Not _value.Value.Equals(CObj(Value))) Then
                Me._value = Value
                _items = Nothing
                OnPropertyChanged("Value")
            End If
        End Set
    End Property

    Public Overridable Property ClerkID() As System.Nullable(Of Integer)
        Get
            Return _clerkID
        End Get
        Set(ByVal Value As System.Nullable(Of Integer))
            ' Uses the same nullable comparison as DriverID.
            If (Not _clerkID.HasValue AndAlso Value.HasValue) OrElse (_clerkID.HasValue AndAlso Not _clerkID.Value.Equals(CObj(Value))) Then
                Me._clerkID = Value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property

    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal Value As String)
            ' Uses the same three-case null-aware comparison as DriverName.
            If (_clerkName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _clerkName.Equals(Value)) OrElse (Value Is Nothing AndAlso _clerkName IsNot Nothing) Then
                Me._clerkName = Value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property

#End Region

#Region "Contructors"

#Region "Default Constructor"

    ''' <summary>
    ''' Fields keep their type defaults (0, Nothing and Date's default) rather than the MinValue and
    ''' empty-string sentinels that Empty uses.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region

#Region "Value Constructor"

    ''' <summary>
    ''' Fields are assigned directly, bypassing the setters, so no change notification is raised and
    ''' Items is first built on demand.
    ''' </summary>
    Public Sub New(ByVal transactionServiceTimeID As Int64                                          _
                   , ByVal entityID As Int64                                          _
                   , ByVal driverID As System.Nullable(Of Int64)                                          _
                   , ByVal driverName As String                                          _
                   , ByVal serviceTime As Date                                          _
                   , ByVal serviceEvent As String                                          _
                   , ByVal transactionSummaryID As Int64                                          _
                   , ByVal value As System.Nullable(Of Decimal)                                          _
                   , ByVal clerkID As System.Nullable(Of Integer)                                          _
                   , ByVal clerkName As String                                          _
            )

        _transactionServiceTimeID = transactionServiceTimeID
        _entityID = entityID
        _driverID = driverID
        _driverName = driverName
        _serviceTime = serviceTime
        _serviceEvent = serviceEvent
        _transactionSummaryID = transactionSummaryID
        _value = value
        _clerkID = clerkID
        _clerkName = clerkName


    End Sub

#End Region

#Region "DataReader Constructor"

    ''' <summary>
    ''' Reads the row the reader is already positioned on, without calling Read, and then closes the
    ''' reader. It therefore fits only single-row use.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)

    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)


        ' Each column falls back to a default when the helper cannot supply it: MinValue for IDs,
        ' DATETIME_NULL for the time, and Nothing for nullable and string columns.
        _transactionServiceTimeID = DataHelper.TryGetValueFromReader(reader, "TransactionServiceTimeID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        _driverID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Int64))(reader, "DriverID", Nothing)
        _driverName = DataHelper.TryGetValueFromReader(Of String)(reader, "DriverName", Nothing)
        _serviceTime = DataHelper.TryGetValueFromReader(reader, "ServiceTime", MxConstants.DATETIME_NULL)
        _serviceEvent = DataHelper.TryGetValueFromReader(Of String)(reader, "ServiceEvent", Nothing)
        _transactionSummaryID = DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", Int64.MinValue)
        _value = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Decimal))(reader, "Value", Nothing)
        _clerkID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "ClerkID", Nothing)
        _clerkName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)

        ' The list constructor passes False here so that its Read loop can move on to the next
        ' row.
        If closeAfterRead = True Then reader.Close()

    End Sub

#End Region

#Region "Dictionary Constructor"

    ''' <summary>
    ''' Unlike the reader constructor, absent string keys fall back to String.Empty rather than
    ''' Nothing. A dictionary without a "DriverName" key therefore yields "", matching Empty, while
    ''' a reader without that column yields Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _transactionServiceTimeID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionServiceTimeID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _driverID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Int64))(dictionary, "DriverID", Nothing)
        _driverName = DataHelper.TryGetValueFromDictionary(dictionary, "DriverName", String.Empty)
        _serviceTime = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTime", MxConstants.DATETIME_NULL)
        _serviceEvent = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceEvent", String.Empty)
        _transactionSummaryID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Int64.MinValue)
        _value = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Decimal))(dictionary, "Value", Nothing)
        _clerkID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Integer))(dictionary, "ClerkID", Nothing)
        _clerkName = DataHelper.TryGetValueFromDictionary(dictionary, "ClerkName", String.Empty)

    End Sub

#End Region

#End Region

#Region "Base Class Overrides"

    ''' <summary>
    ''' Kept out of XML serialization because it only mirrors the fields already serialized.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Keys match the property names and PropertyInformation's order. A caller that kept an
            ' earlier dictionary still holds the old snapshot after a setter runs, because the
            ' setter replaces the reference with Nothing instead of updating the old dictionary.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("TransactionServiceTimeID", _transactionServiceTimeID)
                _items.Add("EntityID", _entityID)
                _items.Add("DriverID", _driverID)
                _items.Add("DriverName", _driverName)
                _items.Add("ServiceTime", _serviceTime)
                _items.Add("ServiceEvent", _serviceEvent)
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("Value", _value)
                _items.Add("ClerkID", _clerkID)
                _items.Add("ClerkName", _clerkName)

            End If

            Return _items
        End Get
    End Property

#End Region

#Region "Public static Methods"

    ''' <summary>
    ''' The shared instance is filled through the setters. For example, DriverName goes from Nothing
    ''' to "", which passes the null-aware test and raises a notification, while DriverID stays
    ''' Nothing and raises none. Because the instance is shared, any change made to it is visible to
    ''' every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ArtsSpeedOfService
        Get
            If _empty Is Nothing Then
                _empty = New ArtsSpeedOfService
                With _empty
                    .TransactionServiceTimeID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .DriverID = Nothing
                    .DriverName = String.Empty
                    .ServiceTime = MxConstants.DATETIME_NULL
                    .ServiceEvent = String.Empty
                    .TransactionSummaryID = Int64.MinValue
                    .Value = Nothing
                    .ClerkID = Nothing
                    .ClerkName = String.Empty
                End With


            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up the ten properties by reflection in a fixed order. Renaming a property without
    ''' updating its string here makes GetProperty return Nothing for that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim pic As New PropertyInfoCollection()
        Dim t As Type = GetType(ArtsSpeedOfService)
        pic.Add(t.GetProperty("TransactionServiceTimeID"))
        pic.Add(t.GetProperty("EntityID"))
        pic.Add(t.GetProperty("DriverID"))
        pic.Add(t.GetProperty("DriverName"))
        pic.Add(t.GetProperty("ServiceTime"))
        pic.Add(t.GetProperty("ServiceEvent"))
        pic.Add(t.GetProperty("TransactionSummaryID"))
        pic.Add(t.GetProperty("Value"))
        pic.Add(t.GetProperty("ClerkID"))
        pic.Add(t.GetProperty("ClerkName"))

        Return pic
    End Function

    ''' <summary>
    ''' CreateReader uses this set, so the reader's columns are the same ten properties in the same
    ''' order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
#End Region

#Region "ArtsSpeedOfServiceList"
''' <summary>
''' Collecton class for ArtsSpeedOfService objects.
''' </summary>

<Serializable()> _
Public Class ArtsSpeedOfServiceList
    Inherits System.Collections.Generic.List(Of ArtsSpeedOfService)

#Region "Constructors"

#Region "Default Constructor"

    Public Sub New()

    End Sub

#End Region

#Region "SourceList"

    ''' <summary>
    ''' Fills the list from any sequence of entities, in enumeration order.
    ''' </summary>
    Public Sub New(ByVal collection As Generic.IEnumerable(Of ArtsSpeedOfService))
        MyBase.New(collection)
    End Sub

#End Region

#Region "DataReader Constructor"

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds each entity with closeAfterRead False so that no single row closes the reader
    ''' mid-loop. A reader with no rows yields an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        While reader.Read = True
            MyBase.Add(New ArtsSpeedOfService(reader, False))
        End While

        ' Close is called only on a reader that is still open, and only when the caller asked for
        ' it.
        If reader.IsClosed = False Then
            If closeAfterRead = True Then reader.Close()
        End If

    End Sub

#End Region

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns a new list typed as the base entity, holding the same entity references, so changes
    ''' made through either list affect the same objects.
    ''' </summary>
    Public Function ToBaseList() As Generic.List(Of Domain.EntityBase)
        Dim bl As New Generic.List(Of Domain.EntityBase)
        bl.AddRange(Me.ToArray)
        Return bl
    End Function

    ''' <summary>
    ''' Exposes this list as a data reader whose columns come from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ArtsSpeedOfService)

        Return New MxBusinessObjectDataReader(Of ArtsSpeedOfService)(Me, ArtsSpeedOfService.ReaderPropertyInformation())

    End Function

#End Region

End Class
#End Region

End Namespace
