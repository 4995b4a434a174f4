' Holds one fulfillment centre row (vendor, entity, three default lead times, a default production
' entity and an availability-override flag) and builds it from a data reader row, a dictionary,
' explicit values or another centre. Every property setter writes its backing field and drops the
' cached Items dictionary, so the next read of Items rebuilds it from the current field values.
' Empty hands out one shared instance whose fields carry the same fallbacks the dictionary
' constructor uses. FulfillmentCentreList reads a reader row by row, creating each centre with
' closeAfterRead set to False, and closes the reader once after the last row.
Option Strict On
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> _
Public Class FulfillmentCentre
    Inherits MxBusinessObject

#Region "Members"

    ''' <summary>
    ''' Each setter in this region follows the same pattern: store the value, then set _items to
    ''' Nothing so Items cannot return a snapshot taken before the change.
    ''' </summary>
    Public Property FulfillmentCentreID As Integer
        Get
            Return _fulfillmentCentreID
        End Get
        Set(ByVal Value As Integer)
            _fulfillmentCentreID = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the debugger so only the public property appears when an instance is inspected.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fulfillmentCentreID As Integer

    Public Property VendorID As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal Value As Long)
            _vendorID = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Long

    Public Property VendorName As String
        Get
            Return _vendorName
        End Get
        Set(ByVal Value As String)
            _vendorName = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorName As String

    Public Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            _entityID = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long

    Public Property Entity As String
        Get
            Return _entity
        End Get
        Set(ByVal Value As String)
            _entity = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entity As String

    Public Property DefaultDispatchLeadTime As Integer
        Get
            Return _defaultDispatchLeadTime
        End Get
        Set(ByVal Value As Integer)
            _defaultDispatchLeadTime = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _defaultDispatchLeadTime As Integer

    Public Property DefaultPackLeadTime As Integer
        Get
            Return _defaultPackLeadTime
        End Get
        Set(ByVal Value As Integer)
            _defaultPackLeadTime = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _defaultPackLeadTime As Integer

    Public Property DefaultPickLeadTime As Integer
        Get
            Return _defaultPickLeadTime
        End Get
        Set(ByVal Value As Integer)
            _defaultPickLeadTime = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _defaultPickLeadTime As Integer

    Public Property DefaultProductionEntityID As Long
        Get
            Return _defaultProductionEntityID
        End Get
        Set(ByVal Value As Long)
            _defaultProductionEntityID = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _defaultProductionEntityID As Long

    Public Property OverrideAvailabilityCheckForProductionOrders As Boolean
        Get
            Return _overrideAvailabilityCheckForProductionOrders
        End Get
        Set(ByVal Value As Boolean)
            _overrideAvailabilityCheckForProductionOrders = Value
            If _items IsNot Nothing Then _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overrideAvailabilityCheckForProductionOrders As Boolean

#End Region '"Members"

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly instead of going through the setters; no cache needs
    ''' clearing because _items is still Nothing in a new instance.
    ''' </summary>
    Public Sub New(ByVal fulfillmentCentreID As Integer, ByVal vendorID As Long, ByVal vendorName As String, ByVal entityID As Long, ByVal entity As String, ByVal defaultDispatchLeadTime As Integer, ByVal defaultPackLeadTime As Integer, ByVal defaultPickLeadTime As Integer, ByVal defaultProductionEntityID As Long, ByVal overrideAvailabilityCheckForProductionOrders As Boolean)

        _fulfillmentCentreID = fulfillmentCentreID
        _vendorID = vendorID
        _vendorName = vendorName
        _entityID = entityID
        _entity = entity
        _defaultDispatchLeadTime = defaultDispatchLeadTime
        _defaultPackLeadTime = defaultPackLeadTime
        _defaultPickLeadTime = defaultPickLeadTime
        _defaultProductionEntityID = defaultProductionEntityID
        _overrideAvailabilityCheckForProductionOrders = overrideAvailabilityCheckForProductionOrders

    End Sub

    ''' <summary>
    ''' Reads only the reader's current row, so the caller must already have called Read and got
    ''' True; FulfillmentCentreList does this and passes False for closeAfterRead so the reader
    ''' stays open for the next row. The third argument to MxDataUtility is the fallback: MinValue
    ''' for numbers, Nothing for strings and False for the flag.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _fulfillmentCentreID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FulfillmentCentreID", Integer.MinValue)
        _vendorID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _vendorName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _entity = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _defaultDispatchLeadTime = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DefaultDispatchLeadTime", Integer.MinValue)
        _defaultPackLeadTime = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DefaultPackLeadTime", Integer.MinValue)
        _defaultPickLeadTime = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DefaultPickLeadTime", Integer.MinValue)
        _defaultProductionEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "DefaultProductionEntityID", Long.MinValue)
        _overrideAvailabilityCheckForProductionOrders = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "OverrideAvailabilityCheckForProductionOrders", False)
        ' With the default of True, a single-row load closes the reader here; a caller that wants
        ' to keep reading must pass False and close the reader itself.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' The keys match those that Items writes, so one instance's Items dictionary can be passed
    ''' here. The string fallback here is String.Empty, whereas the reader constructor passes
    ''' Nothing, so the two paths use different string fallbacks.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _fulfillmentCentreID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FulfillmentCentreID", Integer.MinValue)
        _vendorID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _vendorName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _entity = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _defaultDispatchLeadTime = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DefaultDispatchLeadTime", Integer.MinValue)
        _defaultPackLeadTime = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DefaultPackLeadTime", Integer.MinValue)
        _defaultPickLeadTime = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DefaultPickLeadTime", Integer.MinValue)
        _defaultProductionEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "DefaultProductionEntityID", Long.MinValue)
        _overrideAvailabilityCheckForProductionOrders = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "OverrideAvailabilityCheckForProductionOrders", False)

    End Sub

    ''' <summary>
    ''' Copies through the property setters, so each assignment also clears _items, which does
    ''' nothing in a new instance. Passing Nothing fails on the first read of source.
    ''' </summary>
    Public Sub New(ByVal source As FulfillmentCentre)

        Me.FulfillmentCentreID = source.FulfillmentCentreID
        Me.VendorID = source.VendorID
        Me.VendorName = source.VendorName
        Me.EntityID = source.EntityID
        Me.Entity = source.Entity
        Me.DefaultDispatchLeadTime = source.DefaultDispatchLeadTime
        Me.DefaultPackLeadTime = source.DefaultPackLeadTime
        Me.DefaultPickLeadTime = source.DefaultPickLeadTime
        Me.DefaultProductionEntityID = source.DefaultProductionEntityID
        Me.OverrideAvailabilityCheckForProductionOrders = source.OverrideAvailabilityCheckForProductionOrders

    End Sub

#End Region '"Constructors"

    ''' <summary>
    ''' Lazily built name-to-value snapshot behind Items; Nothing means it is stale or not yet
    ''' built.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps XML serialization from writing this derived dictionary, which is rebuilt
    ''' from the fields on demand.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of System.String, Object)
        Get

            ' The dictionary is built only on the first read after construction or after any
            ' setter; later reads return the same dictionary object. A caller that edits an entry
            ' therefore changes what other readers see until a setter clears the cache. For
            ' example, after FulfillmentCentreID = 7, the next read builds an entry
            ' "FulfillmentCentreID" holding a boxed 7.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("FulfillmentCentreID", _fulfillmentCentreID)
                _items.Add("VendorID", _vendorID)
                _items.Add("VendorName", _vendorName)
                _items.Add("EntityID", _entityID)
                _items.Add("Entity", _entity)
                _items.Add("DefaultDispatchLeadTime", _defaultDispatchLeadTime)
                _items.Add("DefaultPackLeadTime", _defaultPackLeadTime)
                _items.Add("DefaultPickLeadTime", _defaultPickLeadTime)
                _items.Add("DefaultProductionEntityID", _defaultProductionEntityID)
                _items.Add("OverrideAvailabilityCheckForProductionOrders", _overrideAvailabilityCheckForProductionOrders)

            End If

            Return _items

        End Get
    End Property

    ''' <summary>
    ''' Returns one shared instance, built on first use, whose numeric fields hold their type's
    ''' MinValue, whose strings are String.Empty and whose flag is False. These match the dictionary
    ''' constructor's fallbacks. Because the same object is returned each time, setting a property
    ''' on it changes it for every later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty As FulfillmentCentre
        Get

            If _empty Is Nothing Then
                Dim emptyInstance As New FulfillmentCentre
                With emptyInstance
                    .FulfillmentCentreID = Integer.MinValue
                    .VendorID = Long.MinValue
                    .VendorName = String.Empty
                    .EntityID = Long.MinValue
                    .Entity = String.Empty
                    .DefaultDispatchLeadTime = Integer.MinValue
                    .DefaultPackLeadTime = Integer.MinValue
                    .DefaultPickLeadTime = Integer.MinValue
                    .DefaultProductionEntityID = Long.MinValue
                    .OverrideAvailabilityCheckForProductionOrders = False
                End With
                _empty = emptyInstance
            End If

            Return _empty

        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As FulfillmentCentre

End Class

<Serializable()> _
Public Class FulfillmentCentreList
    Inherits List(Of FulfillmentCentre)

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Each Read moves to the next row, and the new centre reads that row without closing the
    ''' reader. After the last row the reader is closed once, unless it is already closed. An empty
    ''' result set gives an empty list and still closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.new()
        Do While reader.Read
            Me.Add(New FulfillmentCentre(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' Copies the centres through an array into a new List(Of MxBusinessObject). Adding to or
    ''' removing from the result leaves this list unchanged, while both lists share the same centre
    ''' objects.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class
