' Defines two record classes, FuelEventDetail and EntityFuelTank, and three list classes that each
' turn every row of an IDataReader into one entity. Each record can be built from an argument
' list, from the row a reader is already on, or from an IDictionary keyed by property name. Every
' property setter compares the incoming value with the stored one, and only on a difference stores
' it, sets the cached _items dictionary to Nothing and calls OnPropertyChanged. The Items getter
' then rebuilds that dictionary from the fields on its next read. The entity reader constructors
' never call Read themselves, so the list constructors advance the reader and pass False to keep
' it open until their loop ends.
Imports System.Collections.Generic

Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace FuelManagement
    ''' <summary>
    ''' Record of one fuel event on a device: what changed, where, when and by whom, with the new
    ''' and previous values. Setters raise OnPropertyChanged only when the stored value actually
    ''' changes, and every setter also drops the cached Items
    ''' dictionary.
    ''' </summary>
    <Serializable()> _
    Public Class FuelEventDetail
        Inherits EntityBase

        ''' <summary>
        ''' DebuggerBrowsable Never hides the raw field from debugger variable windows, so the
        ''' property is the only view of the value; every backing field below carries the same
        ''' attribute. This is the only Nullable numeric field here, so "no value" stays distinct
        ''' from 0 in the setter, in Items and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _transactionFuelEventID As System.Nullable(Of Int64)
        ''' <summary>
        ''' String fields may hold Nothing; the reader and dictionary constructors pass Nothing as
        ''' their third argument for every string column.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _eventName As System.String
        ''' <summary>
        ''' When an Int16 column is read, its constructors pass Nothing, which VB converts to 0 for
        ''' this type.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _eventTypeID As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _eventTypeEnum As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _eventCategory As System.String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _fuelType As System.String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _salesItemID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _deviceName As System.String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _deviceID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _entityID As Int64
        ''' <summary>
        ''' The two DateTime fields get MxConstants.DATETIME_NULL rather than Nothing as the third
        ''' argument in both data constructors and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _transactionTime As System.DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _businessDay As System.DateTime
        ''' <summary>
        ''' Value and OldValue use Decimal.MinValue as the third argument and in Empty, so an Empty
        ''' record holds Decimal.MinValue here, not 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _value As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _oldValue As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _eventDetail As System.String
        ''' <summary>
        ''' Last field in declaration order; Items, PropertyInformation and both data constructors
        ''' list the properties in this same order.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _operatorID As Int64
        ''' <summary>
        ''' Gets or sets the TransactionFuelEventID.
        ''' </summary>
        Public Overridable Property TransactionFuelEventID() As System.Nullable(Of Int64)
            Get
                Return _transactionFuelEventID
            End Get
            Set(ByVal value As System.Nullable(Of Int64))
                ' Reports a change when exactly one side has a value, or both have values that
                ' differ. For example, 5→5 and Nothing→Nothing do nothing, while 5→Nothing,
                ' Nothing→5 and 5→7 store the value and raise the event.
                If (Not _transactionFuelEventID.HasValue AndAlso value.HasValue) OrElse _
                   (_transactionFuelEventID.HasValue AndAlso (Not value.HasValue OrElse _transactionFuelEventID.Value <> value.Value)) Then
                    _transactionFuelEventID = value
                    ' Clearing the cache makes the next Items read rebuild the dictionary, so it
                    ' cannot keep returning the value this setter just replaced.
                    _items = Nothing
                    ' The event is raised after the field is stored, so a handler that reads the
                    ' property sees the new value.
                    OnPropertyChanged("TransactionFuelEventID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EventName.
        ''' </summary>
        Public Overridable Property EventName() As System.String
            Get
                Return _eventName
            End Get
            Set(ByVal value As System.String)
                ' Clause order matters: when _eventName is Nothing the first clause is True, and
                ' OrElse stops before _eventName.Equals could be called on Nothing. String.Equals
                ' compares ordinally and case-sensitively, so "Diesel"→"diesel" counts as a
                ' change.
                If (_eventName Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _eventName.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _eventName IsNot Nothing) Then
                    _eventName = value
                    _items = Nothing
                    OnPropertyChanged("EventName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EventTypeID.
        ''' </summary>
        Public Overridable Property EventTypeID() As Int16
            Get
                Return _eventTypeID
            End Get
            Set(ByVal value As Int16)
                ' Boxing an Int16 with CObj never yields Nothing, so the first and third clauses
                ' are always False and only the Equals test decides. For example, 3→3 raises
                ' nothing and 3→4 raises "EventTypeID".
                If (CObj(_eventTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _eventTypeID.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_eventTypeID) IsNot Nothing) Then
                    _eventTypeID = value
                    _items = Nothing
                    OnPropertyChanged("EventTypeID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EventTypeEnum.
        ''' </summary>
        Public Overridable Property EventTypeEnum() As Int16
            Get
                Return _eventTypeEnum
            End Get
            Set(ByVal value As Int16)
                ' Decided by Int16.Equals alone, as in EventTypeID; setting the current number
                ' again leaves _items intact and raises nothing.
                If (CObj(_eventTypeEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _eventTypeEnum.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_eventTypeEnum) IsNot Nothing) Then
                    _eventTypeEnum = value
                    _items = Nothing
                    OnPropertyChanged("EventTypeEnum")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EventCategory.
        ''' </summary>
        Public Overridable Property EventCategory() As System.String
            Get
                Return _eventCategory
            End Get
            Set(ByVal value As System.String)
                ' Same ordinal, case-sensitive string test as EventName; a change from Nothing to
                ' "" counts as a change, because only the first clause compares against Nothing.
                If (_eventCategory Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _eventCategory.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _eventCategory IsNot Nothing) Then
                    _eventCategory = value
                    _items = Nothing
                    OnPropertyChanged("EventCategory")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the FuelType.
        ''' </summary>
        Public Overridable Property FuelType() As System.String
            Get
                Return _fuelType
            End Get
            Set(ByVal value As System.String)
                ' Same string rule as EventName; the Nothing checks must come before Equals so
                ' that a stored Nothing never has Equals called on it.
                If (_fuelType Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _fuelType.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _fuelType IsNot Nothing) Then
                    _fuelType = value
                    _items = Nothing
                    OnPropertyChanged("FuelType")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the SalesItemID.
        ''' </summary>
        Public Overridable Property SalesItemID() As Int64
            Get
                Return _salesItemID
            End Get
            Set(ByVal value As Int64)
                ' Int64.Equals alone decides; the CObj Nothing tests cannot be true for a value
                ' type.
                If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
                    _salesItemID = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the DeviceName.
        ''' </summary>
        Public Overridable Property DeviceName() As System.String
            Get
                Return _deviceName
            End Get
            Set(ByVal value As System.String)
                ' Ordinal string comparison, so trailing spaces or a different case in the name
                ' count as a new value.
                If (_deviceName Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _deviceName.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _deviceName IsNot Nothing) Then
                    _deviceName = value
                    _items = Nothing
                    OnPropertyChanged("DeviceName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the DeviceID.
        ''' </summary>
        Public Overridable Property DeviceID() As Int64
            Get
                Return _deviceID
            End Get
            Set(ByVal value As Int64)
                ' Only a different Int64 stores the value and raises "DeviceID".
                If (CObj(_deviceID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _deviceID.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_deviceID) IsNot Nothing) Then
                    _deviceID = value
                    _items = Nothing
                    OnPropertyChanged("DeviceID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EntityID.
        ''' </summary>
        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                ' Same Int64 rule as DeviceID.
                If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the TransactionTime.
        ''' </summary>
        Public Overridable Property TransactionTime() As System.DateTime
            Get
                Return _transactionTime
            End Get
            Set(ByVal value As System.DateTime)
                ' DateTime.Equals compares ticks only and ignores Kind, so assigning the same
                ' instant marked Utc instead of Local raises nothing and keeps the old Kind.
                If (CObj(_transactionTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _transactionTime.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_transactionTime) IsNot Nothing) Then
                    _transactionTime = value
                    _items = Nothing
                    OnPropertyChanged("TransactionTime")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the BusinessDay.
        ''' </summary>
        Public Overridable Property BusinessDay() As System.DateTime
            Get
                Return _businessDay
            End Get
            Set(ByVal value As System.DateTime)
                ' Same tick-only comparison as TransactionTime.
                If (CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing) Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Value.
        ''' </summary>
        Public Overridable Property Value() As Decimal
            Get
                Return _value
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value, so setting 1.00 over a stored 1.0 counts
                ' as no change. The field keeps 1.0 with its original scale, and no event is
                ' raised.
                If (CObj(_value) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _value.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_value) IsNot Nothing) Then
                    _value = value
                    _items = Nothing
                    OnPropertyChanged("Value")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the OldValue.
        ''' </summary>
        Public Overridable Property OldValue() As Decimal
            Get
                Return _oldValue
            End Get
            Set(ByVal value As Decimal)
                ' Same numeric Decimal comparison as Value.
                If (CObj(_oldValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _oldValue.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_oldValue) IsNot Nothing) Then
                    _oldValue = value
                    _items = Nothing
                    OnPropertyChanged("OldValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EventDetail.
        ''' </summary>
        Public Overridable Property EventDetail() As System.String
            Get
                Return _eventDetail
            End Get
            Set(ByVal value As System.String)
                ' Ordinal string comparison, as for the other string properties.
                If (_eventDetail Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _eventDetail.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _eventDetail IsNot Nothing) Then
                    _eventDetail = value
                    _items = Nothing
                    OnPropertyChanged("EventDetail")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the OperatorID.
        ''' </summary>
        Public Overridable Property OperatorID() As Int64
            Get
                Return _operatorID
            End Get
            Set(ByVal value As Int64)
                ' Int64.Equals decides, as for the other Int64 properties.
                If (CObj(_operatorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _operatorID.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_operatorID) IsNot Nothing) Then
                    _operatorID = value
                    _items = Nothing
                    OnPropertyChanged("OperatorID")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Initializes a new instance of the FuelEventDetail class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FuelEventDetail class.
        ''' </summary>
        Public Sub New(ByVal transactionFuelEventID As System.Nullable(Of Int64), ByVal eventName As System.String, ByVal eventTypeID As Int16, ByVal eventTypeEnum As Int16, ByVal eventCategory As System.String, ByVal fuelType As System.String, ByVal salesItemID As Int64, ByVal deviceName As System.String, ByVal deviceID As Int64, ByVal entityID As Int64, ByVal transactionTime As System.DateTime, ByVal businessDay As System.DateTime, ByVal value As Decimal, ByVal oldValue As Decimal, ByVal eventDetail As System.String, ByVal operatorID As Int64)
            ' Assigns the fields directly and skips the setters, so no OnPropertyChanged fires,
            ' and _items stays Nothing until Items is first read.
            _transactionFuelEventID = transactionFuelEventID
            _eventName = eventName
            _eventTypeID = eventTypeID
            _eventTypeEnum = eventTypeEnum
            _eventCategory = eventCategory
            _fuelType = fuelType
            _salesItemID = salesItemID
            _deviceName = deviceName
            _deviceID = deviceID
            _entityID = entityID
            _transactionTime = transactionTime
            _businessDay = businessDay
            _value = value
            _oldValue = oldValue
            _eventDetail = eventDetail
            _operatorID = operatorID
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FuelEventDetail class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after reading this one row, so this form suits a reader expected
            ' to yield a single record; the list classes use the two-argument form with False
            ' instead.
            Me.New(reader, True)
        End Sub


        ''' <summary>
        ''' Initializes a new instance of the FuelEventDetail class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' Reads whichever row the reader is on and never calls Read, so the caller must
            ' already have called Read and got True. Where Nothing is passed for a value type such
            ' as Int16 or Int64, VB converts it to 0; for String and Nullable it stays Nothing.
            _transactionFuelEventID = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int64))(reader, "TransactionFuelEventID", Nothing)
            _eventName = MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "EventName", Nothing)
            _eventTypeID = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "EventTypeID", Nothing)
            _eventTypeEnum = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "EventTypeEnum", Nothing)
            _eventCategory = MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "EventCategory", Nothing)
            _fuelType = MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "FuelType", Nothing)
            _salesItemID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SalesItemID", Nothing)
            _deviceName = MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "DeviceName", Nothing)
            _deviceID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "DeviceID", Nothing)
            _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Nothing)
            ' Passes DATETIME_NULL rather than Nothing for the two DateTime columns, the same
            ' values Empty uses.
            _transactionTime = MxDataUtility.TryGetValueFromReader(Of System.DateTime)(reader, "TransactionTime", MxConstants.DATETIME_NULL)
            _businessDay = MxDataUtility.TryGetValueFromReader(Of System.DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
            ' Passes Decimal.MinValue for both Decimal columns, matching Empty.
            _value = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Value", Decimal.MinValue)
            _oldValue = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OldValue", Decimal.MinValue)
            _eventDetail = MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "EventDetail", Nothing)
            _operatorID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "OperatorID", Nothing)

            ' The reader is closed only on request; when it stays open, the caller still owns it
            ' and must close it.
            If (closeAfterRead) Then reader.Close()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FuelEventDetail class.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)

            ' Uses the same key names as Items, so another instance's Items dictionary, which
            ' implements IDictionary, can be passed here to copy its field values. This form
            ' closes nothing.
            _transactionFuelEventID = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int64))(dictionary, "TransactionFuelEventID", Nothing)
            _eventName = MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "EventName", Nothing)
            _eventTypeID = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "EventTypeID", Nothing)
            _eventTypeEnum = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "EventTypeEnum", Nothing)
            _eventCategory = MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "EventCategory", Nothing)
            _fuelType = MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "FuelType", Nothing)
            _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemID", Nothing)
            _deviceName = MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "DeviceName", Nothing)
            _deviceID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "DeviceID", Nothing)
            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Nothing)
            _transactionTime = MxDataUtility.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "TransactionTime", MxConstants.DATETIME_NULL)
            _businessDay = MxDataUtility.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
            _value = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Value", Decimal.MinValue)
            _oldValue = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OldValue", Decimal.MinValue)
            _eventDetail = MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "EventDetail", Nothing)
            _operatorID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "OperatorID", Nothing)

        End Sub

        ''' <summary>
        ''' Holds the lazily built name-to-value map; Nothing means it must be rebuilt on the next
        ''' Items read.
        ''' </summary>
        Dim _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore keeps XmlSerializer from writing this dictionary, so XML output carries only
        ''' the individual properties.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built only when the cache is Nothing, which holds after construction and after
                ' any setter that detected a change.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    ' Dictionary.Add throws on a duplicate key, and each key here appears once.
                    ' Value-type fields are boxed copies, so editing an entry does not change the
                    ' field it came from.
                    _items.Add("TransactionFuelEventID", _transactionFuelEventID)
                    _items.Add("EventName", _eventName)
                    _items.Add("EventTypeID", _eventTypeID)
                    _items.Add("EventTypeEnum", _eventTypeEnum)
                    _items.Add("EventCategory", _eventCategory)
                    _items.Add("FuelType", _fuelType)
                    _items.Add("SalesItemID", _salesItemID)
                    _items.Add("DeviceName", _deviceName)
                    _items.Add("DeviceID", _deviceID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("TransactionTime", _transactionTime)
                    _items.Add("BusinessDay", _businessDay)
                    _items.Add("Value", _value)
                    _items.Add("OldValue", _oldValue)
                    _items.Add("EventDetail", _eventDetail)
                    _items.Add("OperatorID", _operatorID)
                End If
                ' Returns the same dictionary object until a setter clears it, so every caller
                ' between changes shares one instance.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' A single shared instance for the whole type; shared fields are not part of the instance
        ''' data that Serializable covers.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Shared _empty As FuelEventDetail
        Public Shared ReadOnly Property Empty() As FuelEventDetail
            Get
                ' Created on the first access only. Later calls return the same object, so
                ' changing its properties changes what Empty returns to every caller.
                If _empty Is Nothing Then
                    _empty = New FuelEventDetail()
                    With _empty
                        ' Assigning Nothing to a value-type property passes 0. The fresh object's
                        ' fields already hold 0 and Nothing, so those setters find no difference
                        ' and raise nothing.
                        .TransactionFuelEventID = Nothing
                        .EventName = Nothing
                        .EventTypeID = Nothing
                        .EventTypeEnum = Nothing
                        .EventCategory = Nothing
                        .FuelType = Nothing
                        .SalesItemID = Nothing
                        .DeviceName = Nothing
                        .DeviceID = Nothing
                        .EntityID = Nothing
                        ' These two assignments store a value and raise an event only if
                        ' DATETIME_NULL differs from the default DateTime.
                        .TransactionTime = MxConstants.DATETIME_NULL
                        .BusinessDay = MxConstants.DATETIME_NULL
                        ' Decimal.MinValue differs from the fresh 0, so this line and the next
                        ' store the value, raise "Value" and "OldValue", and clear _items.
                        .Value = Decimal.MinValue
                        .OldValue = Decimal.MinValue
                        .EventDetail = Nothing
                        .OperatorID = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Gets the PropertyInfoCollection for this class.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Builds a new collection on each call, in the same order as Items and the
            ' constructors. Type.GetProperty returns Nothing for a name with no public property,
            ' so renaming a property without updating its string here adds Nothing to the
            ' collection.
            Dim properties As PropertyInfoCollection = New PropertyInfoCollection()
            Dim entityType As Type = GetType(FuelEventDetail)

            properties.Add(entityType.GetProperty("TransactionFuelEventID"))
            properties.Add(entityType.GetProperty("EventName"))
            properties.Add(entityType.GetProperty("EventTypeID"))
            properties.Add(entityType.GetProperty("EventTypeEnum"))
            properties.Add(entityType.GetProperty("EventCategory"))
            properties.Add(entityType.GetProperty("FuelType"))
            properties.Add(entityType.GetProperty("SalesItemID"))
            properties.Add(entityType.GetProperty("DeviceName"))
            properties.Add(entityType.GetProperty("DeviceID"))
            properties.Add(entityType.GetProperty("EntityID"))
            properties.Add(entityType.GetProperty("TransactionTime"))
            properties.Add(entityType.GetProperty("BusinessDay"))
            properties.Add(entityType.GetProperty("Value"))
            properties.Add(entityType.GetProperty("OldValue"))
            properties.Add(entityType.GetProperty("EventDetail"))
            properties.Add(entityType.GetProperty("OperatorID"))

            Return properties
        End Function

        ''' <summary>
        ''' Gets the PropertyInfoCollection for this class.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns exactly the set and order of PropertyInformation; CreateReader on the list
            ' uses this method, so a different column set for readers belongs here.
            Return PropertyInformation()
        End Function


    End Class

    ''' <summary>
    ''' A list of FuelEventDetail that can be filled from every row of a reader.
    ''' </summary>
    <Serializable()> _
    Public Class FuelEventDetailList
        Inherits List(Of FuelEventDetail)

        ''' <summary>
        ''' Initializes a new instance of the FuelEventDetailList class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FuelEventDetailList class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FuelEventDetailList class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Read advances before each row, so an empty result gives an empty list. Each entity
            ' gets False so it does not close the reader in the middle of the loop.
            While reader.Read()
                Me.Add(New FuelEventDetail(reader, False))
            End While

            ' Closes only a reader that is still open, and only when the caller asked for it.
            If (Not reader.IsClosed) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Converts list of FuelEventDetail to a list of EntityBase
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            ' ToArray copies the items, and array covariance lets the FuelEventDetail array fill a
            ' List(Of EntityBase). The result holds the same object references, but adding to or
            ' removing from it does not affect this list.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function
        ''' <summary>
        ''' Creates a MxBusinessObjectDataReader from the list
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of FuelEventDetail)
            ' Pairs this list with the property set from ReaderPropertyInformation, in that order.
            Return New MxBusinessObjectDataReader(Of FuelEventDetail)(Me, FuelEventDetail.ReaderPropertyInformation())
        End Function
    End Class

    ''' <summary>
    ''' Same reader-to-list pattern as FuelEventDetailList, applied to FuelEventType.
    ''' </summary>
    <Serializable()> _
    Public Class FuelEventTypeList
        Inherits List(Of FuelEventType)

        ''' <summary>
        ''' Initializes a new instance of the FuelEventTypeList class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FuelEventTypeList class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FuelEventTypeList class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            While reader.Read()
                ' Relies on the two-argument FuelEventType reader constructor leaving the reader
                ' open when given False.
                Me.Add(New FuelEventType(reader, False))
            End While

            ' Closes the reader only if it is still open and closeAfterRead is True.
            If (Not reader.IsClosed) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Converts list of FuelEventType to a list of EntityBase
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            ' New list holding the same FuelEventType references as this list.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function
        ''' <summary>
        ''' Creates a MxBusinessObjectDataReader from the list
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of FuelEventType)
            ' Takes its property set from FuelEventType.ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of FuelEventType)(Me, FuelEventType.ReaderPropertyInformation())
        End Function
    End Class

    ''' <summary>
    ''' A five-field record (EntityTankID, EntityID, TankNumber, TankName, SalesItemID) that follows
    ''' the same setter, Items cache, constructor and Empty pattern as FuelEventDetail.
    ''' </summary>
    <Serializable()> _
    Public Class EntityFuelTank
        Inherits EntityBase

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _entityTankID As System.Nullable(Of Int64)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _entityID As Int64
        ''' <summary>
        ''' Byte limits the tank number to 0–255.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _tankNumber As Byte
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _tankName As System.String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Dim _salesItemID As Int64
        ''' <summary>
        ''' Gets or sets the EntityTankID.
        ''' </summary>
        Public Overridable Property EntityTankID() As System.Nullable(Of Int64)
            Get
                Return _entityTankID
            End Get
            Set(ByVal value As System.Nullable(Of Int64))
                ' Same Nullable rule as TransactionFuelEventID: 2→2 does nothing, while 2→Nothing
                ' stores the value and raises "EntityTankID".
                If (Not _entityTankID.HasValue AndAlso value.HasValue) OrElse _
                   (_entityTankID.HasValue AndAlso (Not value.HasValue OrElse _entityTankID.Value <> value.Value)) Then
                    _entityTankID = value
                    _items = Nothing
                    OnPropertyChanged("EntityTankID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EntityID.
        ''' </summary>
        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                ' Boxing never yields Nothing, so Int64.Equals alone decides.
                If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the TankNumber.
        ''' </summary>
        Public Overridable Property TankNumber() As Byte
            Get
                Return _tankNumber
            End Get
            Set(ByVal value As Byte)
                ' Byte.Equals decides; for example, 1→2 raises "TankNumber" and 1→1 raises
                ' nothing.
                If (CObj(_tankNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _tankNumber.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_tankNumber) IsNot Nothing) Then
                    _tankNumber = value
                    _items = Nothing
                    OnPropertyChanged("TankNumber")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the TankName.
        ''' </summary>
        Public Overridable Property TankName() As System.String
            Get
                Return _tankName
            End Get
            Set(ByVal value As System.String)
                ' Ordinal, case-sensitive string test; the Nothing checks come first so that
                ' Equals is never called on a Nothing field.
                If (_tankName Is Nothing AndAlso value IsNot Nothing) OrElse _
                   (value IsNot Nothing AndAlso Not _tankName.Equals(value)) OrElse _
                   (value Is Nothing AndAlso _tankName IsNot Nothing) Then
                    _tankName = value
                    _items = Nothing
                    OnPropertyChanged("TankName")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the SalesItemID.
        ''' </summary>
        Public Overridable Property SalesItemID() As Int64
            Get
                Return _salesItemID
            End Get
            Set(ByVal value As Int64)
                ' Only a different Int64 stores the value and raises the event.
                If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse _
                   (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
                    _salesItemID = value
                    _items = Nothing
                    OnPropertyChanged("SalesItemID")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Initializes a new instance of the EntityFuelTank class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the EntityFuelTank class.
        ''' </summary>
        Public Sub New(ByVal entityTankID As System.Nullable(Of Int64), ByVal entityID As Int64, ByVal tankNumber As Byte, ByVal tankName As System.String, ByVal salesItemID As Int64)
            ' Direct field assignment, so no events are raised and no cache is cleared.
            _entityTankID = entityTankID
            _entityID = entityID
            _tankNumber = tankNumber
            _tankName = tankName
            _salesItemID = salesItemID
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the EntityFuelTank class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after this single row.
            Me.New(reader, True)
        End Sub


        ''' <summary>
        ''' Initializes a new instance of the EntityFuelTank class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' Reads the reader's current row; Nothing becomes 0 for the Int64 and Byte fields and
            ' stays Nothing for the String and Nullable fields.
            _entityTankID = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int64))(reader, "EntityTankID", Nothing)
            _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Nothing)
            _tankNumber = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "TankNumber", Nothing)
            _tankName = MxDataUtility.TryGetValueFromReader(Of System.String)(reader, "TankName", Nothing)
            _salesItemID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "SalesItemID", Nothing)

            ' When closeAfterRead is False, the reader remains the caller's to close.
            If (closeAfterRead) Then reader.Close()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the EntityFuelTank class.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)

            ' The keys match Items, so another tank's Items dictionary can be passed in to copy
            ' its values.
            _entityTankID = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int64))(dictionary, "EntityTankID", Nothing)
            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Nothing)
            _tankNumber = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "TankNumber", Nothing)
            _tankName = MxDataUtility.TryGetValueFromDictionary(Of System.String)(dictionary, "TankName", Nothing)
            _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemID", Nothing)

        End Sub

        ''' <summary>
        ''' Cache for Items; setters set it to Nothing after a change.
        ''' </summary>
        Dim _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore keeps the dictionary out of XmlSerializer output.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Rebuilt from the current fields whenever the cache has been cleared.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("EntityTankID", _entityTankID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("TankNumber", _tankNumber)
                    _items.Add("TankName", _tankName)
                    _items.Add("SalesItemID", _salesItemID)
                End If
                ' Callers share this instance until the next detected change.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One shared Empty instance for the type.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Shared _empty As EntityFuelTank
        Public Shared ReadOnly Property Empty() As EntityFuelTank
            Get
                ' Every value assigned below equals a fresh field's default (Nothing or 0), so no
                ' setter detects a change. Empty therefore matches a newly constructed
                ' EntityFuelTank field for field and raises no events.
                If _empty Is Nothing Then
                    _empty = New EntityFuelTank()
                    With _empty
                        .EntityTankID = Nothing
                        .EntityID = Nothing
                        .TankNumber = Nothing
                        .TankName = Nothing
                        .SalesItemID = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Gets the PropertyInfoCollection for this class.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Returns a new collection each call, in the same order as the fields; a property name
            ' that does not match adds Nothing.
            Dim properties As PropertyInfoCollection = New PropertyInfoCollection()
            Dim entityType As Type = GetType(EntityFuelTank)

            properties.Add(entityType.GetProperty("EntityTankID"))
            properties.Add(entityType.GetProperty("EntityID"))
            properties.Add(entityType.GetProperty("TankNumber"))
            properties.Add(entityType.GetProperty("TankName"))
            properties.Add(entityType.GetProperty("SalesItemID"))

            Return properties
        End Function

        ''' <summary>
        ''' Gets the PropertyInfoCollection for this class.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' CreateReader on EntityFuelTankList uses this method, and it returns the same set and
            ' order as PropertyInformation.
            Return PropertyInformation()
        End Function


    End Class

    ''' <summary>
    ''' A list of EntityFuelTank filled row by row from a reader.
    ''' </summary>
    <Serializable()> _
    Public Class EntityFuelTankList
        Inherits List(Of EntityFuelTank)

        ''' <summary>
        ''' Initializes a new instance of the EntityFuelTankList class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the EntityFuelTankList class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the EntityFuelTankList class.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each Read moves to the next row, and each tank is built with False so the loop can
            ' continue.
            While reader.Read()
                Me.Add(New EntityFuelTank(reader, False))
            End While

            ' Skips Close when the reader is already closed or when the caller keeps ownership.
            If (Not reader.IsClosed) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Converts list of EntityFuelTank to a list of EntityBase
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            ' Copies the references into a new List(Of EntityBase) through array covariance.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function
        ''' <summary>
        ''' Creates a MxBusinessObjectDataReader from the list
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityFuelTank)
            ' Pairs the list with EntityFuelTank.ReaderPropertyInformation.
            Return New MxBusinessObjectDataReader(Of EntityFuelTank)(Me, EntityFuelTank.ReaderPropertyInformation())
        End Function
    End Class

End Namespace
