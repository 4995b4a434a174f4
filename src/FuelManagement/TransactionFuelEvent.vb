' Models one fuel event record of thirteen fields, plus a list type that loads many of them from a
' data reader. An event is filled from positional arguments, from the current row of an
' IDataReader, or from an IDictionary keyed by property name. When loading, the constructors pass
' 0, Nothing, MxConstants.DATETIME_NULL or Decimal.MinValue as the fallback for each field. Each
' setter stores only a differing value, clears the cached Items dictionary and raises a change
' notification. PropertyInformation names the same thirteen properties, in the same order as
' Items, for the list's CreateReader, which exposes the records again as a data reader.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Data
Imports System.Math
Imports Brinofen.BusinessObjects.FuelManagement
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

#End Region

Namespace FuelManagement

    <Serializable()> _
    Public Class TransactionFuelEvent
        Inherits EntityBase

#Region " Private Members "

        ''' <summary>
        ''' Only the event's own key is nullable. The tank, pump, sales item and operator references
        ''' are plain Int64, and the loading constructors fall back to 0 for them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionFuelEventID As Nullable(Of Int64)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _eventTypeID As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _category As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityTankID As Int64
        ''' <summary>
        ''' Unlike EntityFuelPump.EntityPumpID, this field is not nullable, so an absent pump reads
        ''' as 0 rather than Nothing.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityPumpID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionTime As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _businessDay As Date
        ''' <summary>
        ''' Value and OldValue fall back to Decimal.MinValue rather than 0 when loaded, so a real
        ''' zero amount stays distinguishable from the fallback.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _value As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _oldValue As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _eventDetail As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operatorID As Int64

        ''' <summary>
        ''' Snapshot that Items builds lazily; every setter that applies a change resets it to
        ''' Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

        Public Overridable Property TransactionFuelEventID() As Nullable(Of Int64)
            Get
                Return _transactionFuelEventID
            End Get
            Set(ByVal value As Nullable(Of Int64))
                ' Raises the event when an ID is first assigned, or when it changes from one ID to
                ' another, or when it is cleared.
                If (Not _transactionFuelEventID.HasValue AndAlso value.HasValue) OrElse (_transactionFuelEventID.HasValue AndAlso (Not value.HasValue OrElse _transactionFuelEventID.Value <> value.Value)) Then
                    ' Compares the underlying numbers directly, and short-circuiting means .Value
                    ' is read only when both sides have one. For example, 12 over 12 does nothing,
                    ' while 12 over 13, Nothing over 12, or 12 over Nothing each store, clear the
                    ' cache and notify.
                    _transactionFuelEventID = value
                    _items = Nothing
                    OnPropertyChanged("TransactionFuelEventID")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                ' CObj boxes the Int64, which is never Nothing, so only the Equals clause can
                ' fire.
                If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property EventTypeID() As Int16
            Get
                Return _eventTypeID
            End Get
            Set(ByVal value As Int16)
                ' Int16.Equals with an Int16 argument compares numerically, so writing the same
                ' event type again raises nothing.
                If (CObj(_eventTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _eventTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_eventTypeID) IsNot Nothing) Then
                    _eventTypeID = value
                    _items = Nothing
                    OnPropertyChanged("EventTypeID")
                End If
            End Set
        End Property

        Public Overridable Property Category() As String
            Get
                Return _category
            End Get
            Set(ByVal value As String)
                ' When the field is Nothing, the first clause short-circuits before Equals is
                ' reached. Otherwise Equals is ordinal, so a change in letter case alone still
                ' counts as a change and notifies.
                If (_category Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _category.Equals(value)) OrElse (value Is Nothing AndAlso _category IsNot Nothing) Then
                    _category = value
                    _items = Nothing
                    OnPropertyChanged("Category")
                End If
            End Set
        End Property

        Public Overridable Property SalesItemID() As Int64
            Get
                Return _salesItemID
            End Get
            Set(ByVal value As Int64)
                ' Uses the same boxed value-type test as EntityID; only a differing number is
                ' stored.
                If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
                    _salesItemID = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemID")
                End If
            End Set
        End Property

        Public Overridable Property EntityTankID() As Int64
            Get
                Return _entityTankID
            End Get
            Set(ByVal value As Int64)
                ' 0 is both the language default and the fallback the loading constructors pass
                ' for this field.
                If (CObj(_entityTankID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityTankID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityTankID) IsNot Nothing) Then
                    _entityTankID = value
                    _items = Nothing
                    OnPropertyChanged("EntityTankID")
                End If
            End Set
        End Property

        Public Overridable Property EntityPumpID() As Int64
            Get
                Return _entityPumpID
            End Get
            Set(ByVal value As Int64)
                ' 0 is the fallback passed by the loading constructors, and it matches what Empty
                ' assigns.
                If (CObj(_entityPumpID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityPumpID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityPumpID) IsNot Nothing) Then
                    _entityPumpID = value
                    _items = Nothing
                    OnPropertyChanged("EntityPumpID")
                End If
            End Set
        End Property

        Public Overridable Property TransactionTime() As Date
            Get
                Return _transactionTime
            End Get
            Set(ByVal value As Date)
                ' Date.Equals compares ticks only, so two times with equal ticks but a different
                ' Kind count as equal and raise nothing.
                If (CObj(_transactionTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionTime) IsNot Nothing) Then
                    _transactionTime = value
                    _items = Nothing
                    OnPropertyChanged("TransactionTime")
                End If
            End Set
        End Property

        Public Overridable Property BusinessDay() As Date
            Get
                Return _businessDay
            End Get
            Set(ByVal value As Date)
                ' Stored independently of TransactionTime; no code here checks that the two agree.
                If (CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing) Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property

        Public Overridable Property Value() As Decimal
            Get
                Return _value
            End Get
            Set(ByVal value As Decimal)
                ' Inside this setter the lower-case value is the parameter, not the property,
                ' because VB names are case-insensitive and the parameter shadows the property
                ' name. Decimal.Equals is numeric, so 1.0 written over 1.00 raises nothing.
                If (CObj(_value) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _value.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_value) IsNot Nothing) Then
                    _value = value
                    _items = Nothing
                    OnPropertyChanged("Value")
                End If
            End Set
        End Property

        Public Overridable Property OldValue() As Decimal
            Get
                Return _oldValue
            End Get
            Set(ByVal value As Decimal)
                ' Kept apart from Value. No setter copies Value into OldValue, so callers assign
                ' both explicitly.
                If (CObj(_oldValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _oldValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_oldValue) IsNot Nothing) Then
                    _oldValue = value
                    _items = Nothing
                    OnPropertyChanged("OldValue")
                End If
            End Set
        End Property

        Public Overridable Property EventDetail() As String
            Get
                Return _eventDetail
            End Get
            Set(ByVal value As String)
                ' Uses the same null-safe ordinal string test as Category.
                If (_eventDetail Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _eventDetail.Equals(value)) OrElse (value Is Nothing AndAlso _eventDetail IsNot Nothing) Then
                    _eventDetail = value
                    _items = Nothing
                    OnPropertyChanged("EventDetail")
                End If
            End Set
        End Property

        Public Overridable Property OperatorID() As Int64
            Get
                Return _operatorID
            End Get
            Set(ByVal value As Int64)
                ' Uses the same boxed value-type test as the other Int64 references.
                If (CObj(_operatorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _operatorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_operatorID) IsNot Nothing) Then
                    _operatorID = value
                    _items = Nothing
                    OnPropertyChanged("OperatorID")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Leaves fields at language defaults, which differ from the loading fallbacks. Value and
        ''' OldValue start at 0 here, not Decimal.MinValue, and both dates start at Date.MinValue.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets the fields directly, bypassing the setters, so nothing is notified and no cache
        ''' exists until Items is first read.
        ''' </summary>
        Public Sub New(ByVal transactionFuelEventID As Nullable(Of Int64), ByVal entityID As Int64, ByVal eventTypeID As Int16, ByVal category As String, ByVal salesItemID As Int64, ByVal entityTankID As Int64, ByVal entityPumpID As Int64, ByVal transactionTime As Date, ByVal businessDay As Date, ByVal value As Decimal, ByVal oldValue As Decimal, ByVal eventDetail As String, ByVal operatorID As Int64)
            _transactionFuelEventID = transactionFuelEventID
            _entityID = entityID
            _eventTypeID = eventTypeID
            _category = category
            _salesItemID = salesItemID
            _entityTankID = entityTankID
            _entityPumpID = entityPumpID
            _transactionTime = transactionTime
            _businessDay = businessDay
            _value = value
            _oldValue = oldValue
            _eventDetail = eventDetail
            _operatorID = operatorID
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after the current row, so the caller must already have called
            ' Read.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each call supplies the result type and the fallback through its third argument.
            ' CType(Nothing, ...) gives the otherwise untyped Nothing a type.
            _transactionFuelEventID = MxDataUtility.TryGetValueFromReader(reader, "TransactionFuelEventID", CType(Nothing, Nullable(Of Int64)))
            _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", CType(0, Int64))
            _eventTypeID = MxDataUtility.TryGetValueFromReader(reader, "EventTypeID", CType(0, Int16))
            _category = MxDataUtility.TryGetValueFromReader(reader, "Category", CType(Nothing, String))
            _salesItemID = MxDataUtility.TryGetValueFromReader(reader, "SalesItemID", CType(0, Int64))
            _entityTankID = MxDataUtility.TryGetValueFromReader(reader, "EntityTankID", CType(0, Int64))
            _entityPumpID = MxDataUtility.TryGetValueFromReader(reader, "EntityPumpID", CType(0, Int64))
            ' Both dates fall back to MxConstants.DATETIME_NULL rather than the language default
            ' used by the parameterless constructor.
            _transactionTime = MxDataUtility.TryGetValueFromReader(reader, "TransactionTime", MxConstants.DATETIME_NULL)
            _businessDay = MxDataUtility.TryGetValueFromReader(reader, "BusinessDay", MxConstants.DATETIME_NULL)
            ' Decimal.MinValue is the fallback for both amounts.
            _value = MxDataUtility.TryGetValueFromReader(reader, "Value", Decimal.MinValue)
            _oldValue = MxDataUtility.TryGetValueFromReader(reader, "OldValue", Decimal.MinValue)
            _eventDetail = MxDataUtility.TryGetValueFromReader(reader, "EventDetail", CType(Nothing, String))
            _operatorID = MxDataUtility.TryGetValueFromReader(reader, "OperatorID", CType(0, Int64))
            ' Leave the reader open when more rows follow, as TransactionFuelEventList does.
            If closeAfterRead Then reader.Close()
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            ' Keys must match the property names exactly, with the same fallbacks as the reader
            ' path, so both loading routes yield equal objects from equal data.
            _transactionFuelEventID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionFuelEventID", CType(Nothing, Nullable(Of Int64)))
            _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", CType(0, Int64))
            _eventTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EventTypeID", CType(0, Int16))
            _category = MxDataUtility.TryGetValueFromDictionary(dictionary, "Category", CType(Nothing, String))
            _salesItemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemID", CType(0, Int64))
            _entityTankID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityTankID", CType(0, Int64))
            _entityPumpID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityPumpID", CType(0, Int64))
            _transactionTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionTime", MxConstants.DATETIME_NULL)
            _businessDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
            _value = MxDataUtility.TryGetValueFromDictionary(dictionary, "Value", Decimal.MinValue)
            _oldValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "OldValue", Decimal.MinValue)
            _eventDetail = MxDataUtility.TryGetValueFromDictionary(dictionary, "EventDetail", CType(Nothing, String))
            _operatorID = MxDataUtility.TryGetValueFromDictionary(dictionary, "OperatorID", CType(0, Int64))
        End Sub

#End Region

#Region " Items "

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Rebuilt only after a setter has cleared it. It holds thirteen entries keyed by
                ' property name, with boxed copies of the fields taken at build time.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("TransactionFuelEventID", _transactionFuelEventID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("EventTypeID", _eventTypeID)
                    _items.Add("Category", _category)
                    _items.Add("SalesItemID", _salesItemID)
                    _items.Add("EntityTankID", _entityTankID)
                    _items.Add("EntityPumpID", _entityPumpID)
                    _items.Add("TransactionTime", _transactionTime)
                    _items.Add("BusinessDay", _businessDay)
                    _items.Add("Value", _value)
                    _items.Add("OldValue", _oldValue)
                    _items.Add("EventDetail", _eventDetail)
                    _items.Add("OperatorID", _operatorID)
                End If
                ' Returns the cached instance itself, so changes a caller makes to the dictionary
                ' persist until the next applied setter discards it.
                Return _items
            End Get
        End Property

#End Region

#Region " Shared Members "

        ' empty object instance
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionFuelEvent

        ''' <summary>
        ''' Creates one shared instance lazily and returns it to every caller, so changes made
        ''' through it are visible to all. Assignments equal to the field's default skip their
        ''' setter's branch. Value and OldValue go from 0 to Decimal.MinValue, so those two setters
        ''' do apply and notify during setup.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As TransactionFuelEvent
            Get
                If _empty Is Nothing Then
                    _empty = New TransactionFuelEvent()
                    With _empty
                        .TransactionFuelEventID = Nothing
                        .EntityID = 0
                        .EventTypeID = 0
                        .Category = Nothing
                        .SalesItemID = 0
                        .EntityTankID = 0
                        .EntityPumpID = 0
                        .TransactionTime = MxConstants.DATETIME_NULL
                        .BusinessDay = MxConstants.DATETIME_NULL
                        .Value = Decimal.MinValue
                        .OldValue = Decimal.MinValue
                        .EventDetail = Nothing
                        .OperatorID = 0
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call, in declaration order. GetProperty returns Nothing
        ''' for a name that does not exist, so these strings must stay in step with the properties.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfoList As PropertyInfoCollection = New PropertyInfoCollection()
            Dim type As Type = GetType(TransactionFuelEvent)
            propertyInfoList.Add(type.GetProperty("TransactionFuelEventID"))
            propertyInfoList.Add(type.GetProperty("EntityID"))
            propertyInfoList.Add(type.GetProperty("EventTypeID"))
            propertyInfoList.Add(type.GetProperty("Category"))
            propertyInfoList.Add(type.GetProperty("SalesItemID"))
            propertyInfoList.Add(type.GetProperty("EntityTankID"))
            propertyInfoList.Add(type.GetProperty("EntityPumpID"))
            propertyInfoList.Add(type.GetProperty("TransactionTime"))
            propertyInfoList.Add(type.GetProperty("BusinessDay"))
            propertyInfoList.Add(type.GetProperty("Value"))
            propertyInfoList.Add(type.GetProperty("OldValue"))
            propertyInfoList.Add(type.GetProperty("EventDetail"))
            propertyInfoList.Add(type.GetProperty("OperatorID"))
            Return propertyInfoList
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Delegates to PropertyInformation; CreateReader goes through this entry point.
            Return PropertyInformation()
        End Function

#End Region

    End Class

    <Serializable()> _
    Public Class TransactionFuelEventList
        Inherits List(Of TransactionFuelEvent)

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Builds each event from one row with closeAfterRead set to False, so the reader
            ' survives for the next Read. An empty result leaves the list empty.
            Do While reader.Read()
                Me.Add(New TransactionFuelEvent(reader, False))
            Loop
            ' Closes the reader once, at the end, and only if it is still open and the caller
            ' asked for it.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Sub

#End Region

#Region " Public Methods "

        Public Function ToBaseList() As List(Of EntityBase)
            ' Returns a new list of the same event references, typed as EntityBase.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionFuelEvent)
            ' Exposes this list as a data reader over the thirteen reflected properties, in
            ' PropertyInformation order.
            Return New MxBusinessObjectDataReader(Of TransactionFuelEvent)(Me, TransactionFuelEvent.ReaderPropertyInformation())
        End Function

#End Region

    End Class

End Namespace
