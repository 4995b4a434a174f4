' Holds one register float movement as a serializable business object, filled from the current
' data reader row, from a dictionary, or from explicit values. Each value lives in a private field
' declared beside its property. Items exposes all seventeen values as a name-keyed dictionary that
' is built lazily and dropped by every setter. The reader and dictionary constructors pass type
' minimum values, MxConstants.DATETIME_NULL, False and Guid.Empty as their last arguments, the
' same values Empty assigns. RegisterFloatMovementList reads a whole result set by calling the
' reader constructor per row with closing turned off, then closes the reader at the end.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class RegisterFloatMovement
	Inherits MxBusinessObject

#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns every field directly and leaves _items untouched; it is still Nothing on a new
    ''' object, so the first Items read builds from these arguments. No value is checked or derived
    ''' from another.
    ''' </summary>
    Public Sub New( _
        ByVal registerFloatMovementID As Int32, _
        ByVal entityID As Int32, _
        ByVal registerFloatMovementTypeID As Int16, _
        ByVal storeTimeStamp As DateTime, _
        ByVal calendarDay As DateTime, _
        ByVal floatNumber As Int32, _
        ByVal amount As Decimal, _
        ByVal expectedAmount As Decimal, _
        ByVal variance As Decimal, _
        ByVal runningTotal As Decimal, _
        ByVal runningTotalAllRegisterFloats As Decimal, _
        ByVal managerID As Int64, _
        ByVal teamMemberID As Int64, _
        ByVal referenceID As Int64, _
        ByVal isCurrentValue As Boolean, _
        ByVal registerFloatMovementSummaryID As Int64, _
        ByVal syncId As Guid _
      )
        _registerFloatMovementID = registerFloatMovementID
        _entityID = entityID
        _registerFloatMovementTypeID = registerFloatMovementTypeID
        _storeTimeStamp = storeTimeStamp
        _calendarDay = calendarDay
        _floatNumber = floatNumber
        _amount = amount
        _expectedAmount = expectedAmount
        _variance = variance
        _runningTotal = runningTotal
        _runningTotalAllRegisterFloats = runningTotalAllRegisterFloats
        _managerID = managerID
        _teamMemberID = teamMemberID
        _referenceID = referenceID
        _isCurrentValue = isCurrentValue
        _registerFloatMovementSummaryID = registerFloatMovementSummaryID
        _syncId = syncId
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is positioned on, so the caller must have called Read first.
    ''' closeAfterRead defaults to True and closes the reader after this row, while
    ''' RegisterFloatMovementList passes False so it can keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal Optional closeAfterRead As Boolean = True)
        _registerFloatMovementID = MxDataUtility.TryGetValueFromReader(reader, "RegisterFloatMovementID", Int32.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int32.MinValue)
        ' The last argument of each call matches the field's type: Int16.MinValue here,
        ' Int32.MinValue and Int64.MinValue for the identifiers, and Decimal.MinValue for the
        ' money columns, as in Empty.
        _registerFloatMovementTypeID = MxDataUtility.TryGetValueFromReader(reader, "RegisterFloatMovementTypeID", Int16.MinValue)
        _storeTimeStamp = MxDataUtility.TryGetValueFromReader(reader, "StoreTimeStamp", MxConstants.DATETIME_NULL)
        _calendarDay = MxDataUtility.TryGetValueFromReader(reader, "CalendarDay", MxConstants.DATETIME_NULL)
        _floatNumber = MxDataUtility.TryGetValueFromReader(reader, "FloatNumber", Int32.MinValue)
        _amount = MxDataUtility.TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
        _expectedAmount = MxDataUtility.TryGetValueFromReader(reader, "ExpectedAmount", Decimal.MinValue)
        _variance = MxDataUtility.TryGetValueFromReader(reader, "Variance", Decimal.MinValue)
        _runningTotal = MxDataUtility.TryGetValueFromReader(reader, "RunningTotal", Decimal.MinValue)
        _runningTotalAllRegisterFloats = MxDataUtility.TryGetValueFromReader(reader, "RunningTotalAllRegisterFloats", Decimal.MinValue)
        _managerID = MxDataUtility.TryGetValueFromReader(reader, "ManagerID", Int64.MinValue)
        _teamMemberID = MxDataUtility.TryGetValueFromReader(reader, "TeamMemberID", Int64.MinValue)
        _referenceID = MxDataUtility.TryGetValueFromReader(reader, "ReferenceID", Int64.MinValue)
        _isCurrentValue = MxDataUtility.TryGetValueFromReader(reader, "IsCurrentValue", False)
        _registerFloatMovementSummaryID = MxDataUtility.TryGetValueFromReader(reader, "RegisterFloatMovementSummaryID", Int64.MinValue)
        ' The type argument is written out here, fixing the result as Guid instead of leaving it
        ' to inference from Guid.Empty.
        _syncId = MxDataUtility.TryGetValueFromReader(Of Guid)(reader, "SyncId", Guid.Empty)

        ' Closing comes after every column is read, so all fields come from the same row.
        If closeAfterRead = True Then reader.Close()
    End Sub

    ''' <summary>
    ''' The key names match those Items writes, so a dictionary taken from one object's Items can be
    ''' passed here to build another with the same values.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _registerFloatMovementID = MxDataUtility.TryGetValueFromDictionary(dictionary, "RegisterFloatMovementID", Int32.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int32.MinValue)
        _registerFloatMovementTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "RegisterFloatMovementTypeID", Int16.MinValue)
        _storeTimeStamp = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreTimeStamp", MxConstants.DATETIME_NULL)
        _calendarDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "CalendarDay", MxConstants.DATETIME_NULL)
        _floatNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "FloatNumber", Int32.MinValue)
        _amount = MxDataUtility.TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
        _expectedAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExpectedAmount", Decimal.MinValue)
        _variance = MxDataUtility.TryGetValueFromDictionary(dictionary, "Variance", Decimal.MinValue)
        _runningTotal = MxDataUtility.TryGetValueFromDictionary(dictionary, "RunningTotal", Decimal.MinValue)
        _runningTotalAllRegisterFloats = MxDataUtility.TryGetValueFromDictionary(dictionary, "RunningTotalAllRegisterFloats", Decimal.MinValue)
        _managerID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ManagerID", Int64.MinValue)
        _teamMemberID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TeamMemberID", Int64.MinValue)
        _referenceID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ReferenceID", Int64.MinValue)
        _isCurrentValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsCurrentValue", False)
        _registerFloatMovementSummaryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "RegisterFloatMovementSummaryID", Int64.MinValue)
        _syncId = MxDataUtility.TryGetValueFromDictionary(Of Guid)(dictionary, "SyncId", Guid.Empty)
    End Sub
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization; the individual properties
    ''' carry the data.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built once from the current fields and cached until a setter clears it.
            ' Dictionary.Add throws on a repeated key, so each name must appear once, and the
            ' names must stay in step with the dictionary constructor's lookups.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("RegisterFloatMovementID", _registerFloatMovementID)
                _items.Add("EntityID", _entityID)
                _items.Add("RegisterFloatMovementTypeID", _registerFloatMovementTypeID)
                _items.Add("StoreTimeStamp", _storeTimeStamp)
                _items.Add("CalendarDay", _calendarDay)
                _items.Add("FloatNumber", _floatNumber)
                _items.Add("Amount", _amount)
                _items.Add("ExpectedAmount", _expectedAmount)
                _items.Add("Variance", _variance)
                _items.Add("RunningTotal", _runningTotal)
                _items.Add("RunningTotalAllRegisterFloats", _runningTotalAllRegisterFloats)
                _items.Add("ManagerID", _managerID)
                _items.Add("TeamMemberID", _teamMemberID)
                _items.Add("ReferenceID", _referenceID)
                _items.Add("IsCurrentValue", _isCurrentValue)
                _items.Add("RegisterFloatMovementSummaryID", _registerFloatMovementSummaryID)
                _items.Add("SyncId", _syncId)
            End If

            Return _items
        End Get
    End Property

    ''' <summary>
    ''' DebuggerBrowsable Never hides the backing field from debugger variable windows so only the
    ''' property shows. The same pattern repeats for every field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerFloatMovementID As Int32
    Public Property RegisterFloatMovementID() As Int32
        Get
            Return _registerFloatMovementID
        End Get

        Set(ByVal value As Int32)
            _registerFloatMovementID = value
            ' Each setter clears the cached Items dictionary; a setter added for a new field needs
            ' the same line, or Items keeps returning the old value.
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int32
    Public Property EntityID() As Int32
        Get
            Return _entityID
        End Get

        Set(ByVal value As Int32)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerFloatMovementTypeID As Int16
    Public Property RegisterFloatMovementTypeID() As Int16
        Get
            Return _registerFloatMovementTypeID
        End Get

        Set(ByVal value As Int16)
            _registerFloatMovementTypeID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeTimeStamp As DateTime
    ''' <summary>
    ''' StoreTimeStamp and CalendarDay are filled from separate columns or keys, and nothing in this
    ''' class derives one from the other.
    ''' </summary>
    Public Property StoreTimeStamp() As DateTime
        Get
            Return _storeTimeStamp
        End Get

        Set(ByVal value As DateTime)
            _storeTimeStamp = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _calendarDay As DateTime
    Public Property CalendarDay() As DateTime
        Get
            Return _calendarDay
        End Get

        Set(ByVal value As DateTime)
            _calendarDay = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _floatNumber As Int32
    Public Property FloatNumber() As Int32
        Get
            Return _floatNumber
        End Get

        Set(ByVal value As Int32)
            _floatNumber = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amount As Decimal
    ''' <summary>
    ''' Amount, ExpectedAmount, Variance and both running totals are stored independently. For
    ''' example, Amount 100 with ExpectedAmount 95 does not set Variance to 5; whatever value was
    ''' supplied is kept.
    ''' </summary>
    Public Property Amount() As Decimal
        Get
            Return _amount
        End Get

        Set(ByVal value As Decimal)
            _amount = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedAmount As Decimal
    Public Property ExpectedAmount() As Decimal
        Get
            Return _expectedAmount
        End Get

        Set(ByVal value As Decimal)
            _expectedAmount = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _variance As Decimal
    Public Property Variance() As Decimal
        Get
            Return _variance
        End Get

        Set(ByVal value As Decimal)
            _variance = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _runningTotal As Decimal
    Public Property RunningTotal() As Decimal
        Get
            Return _runningTotal
        End Get

        Set(ByVal value As Decimal)
            _runningTotal = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _runningTotalAllRegisterFloats As Decimal
    Public Property RunningTotalAllRegisterFloats() As Decimal
        Get
            Return _runningTotalAllRegisterFloats
        End Get

        Set(ByVal value As Decimal)
            _runningTotalAllRegisterFloats = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _managerID As Int64
    Public Property ManagerID() As Int64
        Get
            Return _managerID
        End Get

        Set(ByVal value As Int64)
            _managerID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _teamMemberID As Int64
    Public Property TeamMemberID() As Int64
        Get
            Return _teamMemberID
        End Get

        Set(ByVal value As Int64)
            _teamMemberID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _referenceID As Int64
    Public Property ReferenceID() As Int64
        Get
            Return _referenceID
        End Get

        Set(ByVal value As Int64)
            _referenceID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isCurrentValue As Boolean
    ''' <summary>
    ''' IsCurrentValue is the only Boolean field, and both its fallback argument and its Empty value
    ''' are False. Unlike the numeric fields, the default therefore looks the same as a stored
    ''' False.
    ''' </summary>
    Public Property IsCurrentValue() As Boolean
        Get
            Return _isCurrentValue
        End Get

        Set(ByVal value As Boolean)
            _isCurrentValue = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerFloatMovementSummaryID As Int64
    Public Property RegisterFloatMovementSummaryID() As Int64
        Get
            Return _registerFloatMovementSummaryID
        End Get

        Set(ByVal value As Int64)
            _registerFloatMovementSummaryID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _syncId As Guid
    Public Property SyncId() As Guid
        Get
            Return _syncId
        End Get

        Set(ByVal value As Guid)
            _syncId = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Static Methods "
    ''' <summary>
    ''' The brackets escape the identifier without changing its name, so the unbracketed _empty in
    ''' the getter refers to this field.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared [_empty] As RegisterFloatMovement
    Public Shared ReadOnly Property [Empty]() As RegisterFloatMovement
        Get
            ' Created on first use and reused afterwards, so every caller shares one instance, and
            ' changing its properties changes it for everyone. Setting the values through
            ' properties also clears _items, which is Nothing on a new object anyway.
            If _empty Is Nothing Then
                Dim emptyInstance As New RegisterFloatMovement
                With emptyInstance
                    .RegisterFloatMovementID = Int32.MinValue
                    .EntityID = Int32.MinValue
                    .RegisterFloatMovementTypeID = Int16.MinValue
                    .StoreTimeStamp = MxConstants.DATETIME_NULL
                    .CalendarDay = MxConstants.DATETIME_NULL
                    .FloatNumber = Int32.MinValue
                    .Amount = Decimal.MinValue
                    .ExpectedAmount = Decimal.MinValue
                    .Variance = Decimal.MinValue
                    .RunningTotal = Decimal.MinValue
                    .RunningTotalAllRegisterFloats = Decimal.MinValue
                    .ManagerID = Int64.MinValue
                    .TeamMemberID = Int64.MinValue
                    .ReferenceID = Int64.MinValue
                    .IsCurrentValue = False
                    .RegisterFloatMovementSummaryID = Int64.MinValue
                    .SyncId = Guid.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region

#Region " Private Members "
    Private _items As Generic.Dictionary(Of String, Object)
#End Region
End Class

<Serializable()> _
Public Class RegisterFloatMovementList
	Inherits Generic.List(Of RegisterFloatMovement)

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        Dim closeAfterRead As Boolean = False
        ' One object per row, each built with closeAfterRead False so the reader stays open for
        ' the next Read. A result with no rows yields an empty list.
        While reader.Read
            MyBase.Add(New RegisterFloatMovement(reader, closeAfterRead))

        End While

        ' Closes the reader once the rows run out, skipping the call when it is already closed.
        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

#End Region

#Region " ToBusinessObjectList "
    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        ' Returns a new list of the same items typed as MxBusinessObject. The items are shared by
        ' reference, but each list can be added to or removed from on its own.
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function
#End Region

End Class
