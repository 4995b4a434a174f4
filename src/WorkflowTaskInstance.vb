' Defines a serializable entity for one workflow task record, plus a list type that loads many
' such records from a data reader. An instance can be filled from the current row of an
' IDataReader, from an IDictionary, from explicit arguments, or copied from another instance. The
' first three assign fields directly, while the copy constructor goes through the property
' setters. Every setter writes its field, discards the cached Items dictionary and raises
' OnPropertyChanged, but only when the value actually differs. The same twenty-one names are
' repeated as strings in the loaders, Items, PropertyInformation and the setters, so renaming a
' property means changing each of those places.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports System.Collections.ObjectModel


''' <summary>
''' Entity holding twenty-one values for one task record, each exposed through an overridable
''' property with change notification. It also offers a lazily built name/value dictionary, a shared
''' Empty instance filled with sentinel values, and reflected property metadata for data access.
''' </summary>
<Serializable()> _
Public Class WorkflowTaskInstance
    Inherits EntityBase


    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstance class.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub


    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstance class.
    ''' </summary>
    Public Sub New(ByVal workFlowStatusID As Long, _
                    ByVal taskID As Long, _
                    ByVal instanceID As Long, _
                    ByVal statusID As Integer, _
                    ByVal override As Boolean, _
                    ByVal overrideReason As String, _
                    ByVal overrideUserID As Long, _
                    ByVal userID As Long, _
                    ByVal actionDate As DateTime, _
                    ByVal startTime As DateTime, _
                    ByVal endTime As DateTime, _
                    ByVal workFlowStatusParentID As Long, _
                    ByVal confirmComplete As Boolean, _
                    ByVal scheduleID As Long, _
                    ByVal isHolder As Boolean, _
                    ByVal actionItemID As Long, _
                    ByVal holderStartTime As String, _
                    ByVal holderEndTime As String, _
                    ByVal taskDescription As String, _
                    ByVal entityID As Long, _
                    ByVal confirmationQuery As String)


        ' Fields are assigned directly rather than through the properties, so building an instance
        ' this way raises no PropertyChanged events and leaves the Items cache unbuilt.
        MyBase.New()

        _workFlowStatusID = workFlowStatusID
        _taskID = taskID
        _instanceID = instanceID
        _statusID = statusID
        _override = override
        _overrideReason = overrideReason
        _overrideUserID = overrideUserID
        _userID = userID
        _actionDate = actionDate
        _startTime = startTime
        _endTime = endTime
        _workFlowStatusParentID = workFlowStatusParentID
        _confirmComplete = confirmComplete
        _scheduleID = scheduleID
        _isHolder = isHolder
        _actionItemID = actionItemID
        _holderStartTime = holderStartTime
        _holderEndTime = holderEndTime
        _taskDescription = taskDescription
        _entityID = entityID
        _confirmationQuery = confirmationQuery


    End Sub

    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstance class from a DataReader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)

        ' Passes True, so the reader is closed after this single row is read; a caller that needs
        ' further rows must use the two-argument form instead.
        Me.New(reader, True)

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstance class from a DataReader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, _
                   ByVal closeAfterRead As Boolean)

        MyBase.New()

        ' Reads only the row the reader is already positioned on; this constructor never calls
        ' Read, so the caller must have advanced the reader first. The third argument supplies the
        ' value for each field: Long.MinValue for ids and False for flags.
        _workFlowStatusID = DataHelper.TryGetValueFromReader(Of Long)(reader, "WorkFlowStatusID", Long.MinValue)
        _taskID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TaskID", Long.MinValue)
        _instanceID = DataHelper.TryGetValueFromReader(Of Long)(reader, "InstanceID", Long.MinValue)
        _statusID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StatusID", Integer.MinValue)
        _override = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Override", False)
        ' String fields get Nothing here, whereas the dictionary constructor and Empty use
        ' String.Empty. Code comparing against Empty's strings will therefore see a difference for
        ' rows loaded from a reader.
        _overrideReason = DataHelper.TryGetValueFromReader(Of String)(reader, "OverrideReason", Nothing)
        _overrideUserID = DataHelper.TryGetValueFromReader(Of Long)(reader, "OverrideUserID", Long.MinValue)
        _userID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
        ' The three DateTime fields use MxConstants.DATETIME_NULL, the same value Empty assigns,
        ' so date comparisons against Empty behave the same for reader-loaded rows.
        _actionDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ActionDate", MxConstants.DATETIME_NULL)
        _startTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartTime", MxConstants.DATETIME_NULL)
        _endTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndTime", MxConstants.DATETIME_NULL)
        _workFlowStatusParentID = DataHelper.TryGetValueFromReader(Of Long)(reader, "WorkFlowStatusParentID", Long.MinValue)
        _confirmComplete = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ConfirmComplete", False)
        ' The column name is lowercase to match the scheduleID property and the key used in Items
        ' and PropertyInformation.
        _scheduleID = DataHelper.TryGetValueFromReader(Of Long)(reader, "scheduleID", Long.MinValue)
        _isHolder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "isHolder", False)
        _actionItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ActionItemID", Long.MinValue)
        _holderStartTime = DataHelper.TryGetValueFromReader(Of String)(reader, "HolderStartTime", Nothing)
        _holderEndTime = DataHelper.TryGetValueFromReader(Of String)(reader, "HolderEndTime", Nothing)
        _taskDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "TaskDescription", Nothing)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _confirmationQuery = DataHelper.TryGetValueFromReader(Of String)(reader, "ConfirmationQuery", Nothing)


        ' The list constructor passes False here, so the reader stays open for its next Read and
        ' is closed once by the list instead.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstance class from a Data Dictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        MyBase.New()

        ' Reads the same keys as the reader constructor, with the same defaults for numbers, flags
        ' and dates. The dictionary is only read, and nothing is closed afterwards.
        _workFlowStatusID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "WorkFlowStatusID", Long.MinValue)
        _taskID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TaskID", Long.MinValue)
        _instanceID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "InstanceID", Long.MinValue)
        _statusID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StatusID", Integer.MinValue)
        _override = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Override", False)
        ' String keys default to String.Empty here, matching Empty but not the reader constructor,
        ' which uses Nothing.
        _overrideReason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OverrideReason", String.Empty)
        _overrideUserID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "OverrideUserID", Long.MinValue)
        _userID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
        _actionDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ActionDate", MxConstants.DATETIME_NULL)
        _startTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartTime", MxConstants.DATETIME_NULL)
        _endTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndTime", MxConstants.DATETIME_NULL)
        _workFlowStatusParentID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "WorkFlowStatusParentID", Long.MinValue)
        _confirmComplete = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ConfirmComplete", False)
        _scheduleID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "scheduleID", Long.MinValue)
        _isHolder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "isHolder", False)
        _actionItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ActionItemID", Long.MinValue)
        _holderStartTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HolderStartTime", String.Empty)
        _holderEndTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "HolderEndTime", String.Empty)
        _taskDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TaskDescription", String.Empty)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _confirmationQuery = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ConfirmationQuery", String.Empty)

    End Sub


    ''' <summary>
    ''' Populates a new instance of the WorkflowTaskInstance class from a source instance.
    ''' </summary>
    Public Sub New(ByVal source As WorkflowTaskInstance)

        MyBase.New()

        ' Copies through the property setters, so each value that differs from the new object's
        ' initial field value (0, False, Nothing or the default DateTime) raises PropertyChanged
        ' on the copy. For example, a source TaskID of 0 raises nothing, while 12 raises "TaskID".
        ' The source must not be Nothing, or the first access throws a NullReferenceException.
        Me.WorkFlowStatusID = source.WorkFlowStatusID
        Me.TaskID = source.TaskID
        Me.InstanceID = source.InstanceID
        Me.StatusID = source.StatusID
        Me.Override = source.Override
        Me.OverrideReason = source.OverrideReason
        Me.OverrideUserID = source.OverrideUserID
        Me.UserID = source.UserID
        Me.ActionDate = source.ActionDate
        Me.StartTime = source.StartTime
        Me.EndTime = source.EndTime
        Me.WorkFlowStatusParentID = source.WorkFlowStatusParentID
        Me.ConfirmComplete = source.ConfirmComplete
        Me.scheduleID = source.scheduleID
        Me.isHolder = source.isHolder
        Me.ActionItemID = source.ActionItemID
        Me.HolderStartTime = source.HolderStartTime
        Me.HolderEndTime = source.HolderEndTime
        Me.TaskDescription = source.TaskDescription
        Me.EntityID = source.EntityID
        Me.ConfirmationQuery = source.ConfirmationQuery

    End Sub

    ''' <summary>
    ''' Gets the property dictionary for the WorkflowTaskInstance instance.
    ''' </summary>
    <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built only on first read after construction or after any setter
            ' has cleared it, so repeated reads reuse one instance.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Value-type fields are boxed into the dictionary at build time, so editing an
                ' entry here never changes the field, and a later field change is visible only
                ' after the cache is rebuilt. Dictionary.Add throws on a duplicate key, so every
                ' name in this block must stay unique.
                Me._items.Add("WorkFlowStatusID", _workFlowStatusID)
                Me._items.Add("TaskID", _taskID)
                Me._items.Add("InstanceID", _instanceID)
                Me._items.Add("StatusID", _statusID)
                Me._items.Add("Override", _override)
                Me._items.Add("OverrideReason", _overrideReason)
                Me._items.Add("OverrideUserID", _overrideUserID)
                Me._items.Add("UserID", _userID)
                Me._items.Add("ActionDate", _actionDate)
                Me._items.Add("StartTime", _startTime)
                Me._items.Add("EndTime", _endTime)
                Me._items.Add("WorkFlowStatusParentID", _workFlowStatusParentID)
                Me._items.Add("ConfirmComplete", _confirmComplete)
                Me._items.Add("scheduleID", _scheduleID)
                Me._items.Add("isHolder", _isHolder)
                Me._items.Add("ActionItemID", _actionItemID)
                Me._items.Add("HolderStartTime", _holderStartTime)
                Me._items.Add("HolderEndTime", _holderEndTime)
                Me._items.Add("TaskDescription", _taskDescription)
                Me._items.Add("EntityID", _entityID)
                Me._items.Add("ConfirmationQuery", _confirmationQuery)

            End If

            ' Callers that keep the returned dictionary hold a snapshot: after a setter clears
            ' _items, their reference still shows the old values, while the next read of Items
            ' returns a new dictionary.
            Return Me._items

        End Get
    End Property
    ''' <summary>
    ''' Returns one shared instance per process, created on first access and cached in _empty. Every
    ''' caller gets the same object, so changing its properties changes what every later caller of
    ''' Empty sees.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WorkflowTaskInstance
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New WorkflowTaskInstance()
                With emptyInstance
                    ' Values are set through the properties, so each one differing from the fresh
                    ' instance's zero, False or Nothing raises PropertyChanged. For example,
                    ' Long.MinValue differs from 0 and raises an event, while setting Override to
                    ' False raises none.
                    .WorkFlowStatusID = Long.MinValue
                    .TaskID = Long.MinValue
                    .InstanceID = Long.MinValue
                    .StatusID = Integer.MinValue
                    .Override = False
                    .OverrideReason = String.Empty
                    .OverrideUserID = Long.MinValue
                    .UserID = Long.MinValue
                    .ActionDate = MxConstants.DATETIME_NULL
                    .StartTime = MxConstants.DATETIME_NULL
                    .EndTime = MxConstants.DATETIME_NULL
                    .WorkFlowStatusParentID = Long.MinValue
                    .ConfirmComplete = False
                    .scheduleID = Long.MinValue
                    .isHolder = False
                    .ActionItemID = Long.MinValue
                    .HolderStartTime = String.Empty
                    .HolderEndTime = String.Empty
                    .TaskDescription = String.Empty
                    .EntityID = Long.MinValue
                    .ConfirmationQuery = String.Empty

                End With
                ' The instance is stored only after all twenty-one values are assigned, so a later
                ' read of Empty returns the fully populated object.
                _empty = emptyInstance

            End If

            Return _empty

        End Get
    End Property

    ''' <summary>
    ''' Returns the property mapping information for the WorkflowTaskInstance instance. This information
    ''' is used for data access and property binding purposes.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection by reflection on every call; nothing is cached between calls.
        Dim properties As New PropertyInfoCollection()
        Dim objectType As Type = GetType(WorkflowTaskInstance)

        ' Type.GetProperty matches names case-sensitively by default and returns Nothing for a
        ' name that does not exist. Each string must therefore track the property declaration
        ' exactly, including the lowercase scheduleID and isHolder.
        properties.Add(objectType.GetProperty("WorkFlowStatusID"))
        properties.Add(objectType.GetProperty("TaskID"))
        properties.Add(objectType.GetProperty("InstanceID"))
        properties.Add(objectType.GetProperty("StatusID"))
        properties.Add(objectType.GetProperty("Override"))
        properties.Add(objectType.GetProperty("OverrideReason"))
        properties.Add(objectType.GetProperty("OverrideUserID"))
        properties.Add(objectType.GetProperty("UserID"))
        properties.Add(objectType.GetProperty("ActionDate"))
        properties.Add(objectType.GetProperty("StartTime"))
        properties.Add(objectType.GetProperty("EndTime"))
        properties.Add(objectType.GetProperty("WorkFlowStatusParentID"))
        properties.Add(objectType.GetProperty("ConfirmComplete"))
        properties.Add(objectType.GetProperty("scheduleID"))
        properties.Add(objectType.GetProperty("isHolder"))
        properties.Add(objectType.GetProperty("ActionItemID"))
        properties.Add(objectType.GetProperty("HolderStartTime"))
        properties.Add(objectType.GetProperty("HolderEndTime"))
        properties.Add(objectType.GetProperty("TaskDescription"))
        properties.Add(objectType.GetProperty("EntityID"))
        properties.Add(objectType.GetProperty("ConfirmationQuery"))


        ' Entries appear in the order added above, which is the same order used by the
        ' constructors and Items.
        Return properties
    End Function

    ''' <summary>
    ''' Returns the property mapping information for the WorkflowTaskInstance instance. This information
    ''' is used for data access and property binding purposes.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns exactly what PropertyInformation builds. CreateReader on the list goes through
        ' this method, so both share one mapping.
        Return PropertyInformation()
    End Function

#Region "Private Fields"

    ''' <summary>
    ''' Each backing field is hidden from the debugger's variable views, so only the public
    ''' properties appear there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _workFlowStatusID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _instanceID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _statusID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _override As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overrideReason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overrideUserID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _workFlowStatusParentID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _confirmComplete As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduleID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isHolder As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _holderStartTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _holderEndTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _confirmationQuery As String

    ''' <summary>
    ''' Backing store for Empty, shared by all instances and assigned once on first access to that
    ''' property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As WorkflowTaskInstance

    ''' <summary>
    ''' Cache behind Items. Nothing means the next read rebuilds it, and every setter resets it to
    ''' Nothing when a value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)


#End Region

#Region "Public Properties"


    Public Overridable Property WorkFlowStatusID() As Long
        Get
            Return _workFlowStatusID

        End Get
        Set(ByVal value As Long)

            ' CObj boxes the Long, and a boxed value type is never Nothing, so the first and third
            ' clauses are always false. The outcome rests on the Equals test alone: the field is
            ' updated, the cache is dropped and the event fires only when the new value differs
            ' from the current one.
            If (CObj(_workFlowStatusID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _workFlowStatusID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_workFlowStatusID) IsNot Nothing)) Then
                _workFlowStatusID = value
                ' The field is already updated at this point, so handlers read the new value.
                ' Items is cleared before the event, so a handler that reads Items during
                ' the event gets the new value.
                _items = Nothing
                OnPropertyChanged("WorkFlowStatusID")
            End If

        End Set
    End Property

    Public Overridable Property TaskID() As Long
        Get
            Return _taskID

        End Get
        Set(ByVal value As Long)

            ' Setting TaskID from 5 to 5 makes Equals true, so nothing happens; setting it to 7
            ' updates the field, clears Items and raises "TaskID".
            If (CObj(_taskID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _taskID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_taskID) IsNot Nothing)) Then
                _taskID = value
                _items = Nothing
                OnPropertyChanged("TaskID")
            End If

        End Set
    End Property

    Public Overridable Property InstanceID() As Long
        Get
            Return _instanceID

        End Get
        Set(ByVal value As Long)

            If (CObj(_instanceID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _instanceID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_instanceID) IsNot Nothing)) Then
                _instanceID = value
                _items = Nothing
                OnPropertyChanged("InstanceID")
            End If

        End Set
    End Property

    Public Overridable Property StatusID() As Integer
        Get
            Return _statusID

        End Get
        Set(ByVal value As Integer)

            ' StatusID is an Integer, unlike the Long ids around it, and its sentinel elsewhere is
            ' Integer.MinValue rather than Long.MinValue.
            If (CObj(_statusID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _statusID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_statusID) IsNot Nothing)) Then
                _statusID = value
                _items = Nothing
                OnPropertyChanged("StatusID")
            End If

        End Set
    End Property

    ''' <summary>
    ''' The name is bracketed because Override is a Visual Basic keyword; the property string
    ''' "Override" needs no brackets.
    ''' </summary>
    Public Overridable Property [Override]() As Boolean
        Get
            Return _override

        End Get
        Set(ByVal value As Boolean)

            If (CObj(_override) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _override.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_override) IsNot Nothing)) Then
                _override = value
                _items = Nothing
                OnPropertyChanged("Override")
            End If

        End Set
    End Property

    Public Overridable Property OverrideReason() As String
        Get
            Return _overrideReason

        End Get
        Set(ByVal value As String)

            ' This null-aware form is what the string properties use. If the field is Nothing and
            ' the value is "x", the first clause is true and OrElse skips the Equals call on the
            ' Nothing field. If both are Nothing, all three clauses are false and no event fires.
            ' Equals is ordinal and case-sensitive, so changing "abc" to "ABC" counts as a change.
            If (_overrideReason Is Nothing AndAlso value IsNot Nothing) OrElse _
                  ((value IsNot Nothing AndAlso Not _overrideReason.Equals(value)) OrElse _
                  (value Is Nothing AndAlso _overrideReason IsNot Nothing)) Then
                _overrideReason = value
                _items = Nothing
                OnPropertyChanged("OverrideReason")
            End If

        End Set
    End Property

    Public Overridable Property OverrideUserID() As Long
        Get
            Return _overrideUserID

        End Get
        Set(ByVal value As Long)

            If (CObj(_overrideUserID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _overrideUserID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_overrideUserID) IsNot Nothing)) Then
                _overrideUserID = value
                _items = Nothing
                OnPropertyChanged("OverrideUserID")
            End If

        End Set
    End Property

    Public Overridable Property UserID() As Long
        Get
            Return _userID

        End Get
        Set(ByVal value As Long)

            If (CObj(_userID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _userID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_userID) IsNot Nothing)) Then
                _userID = value
                _items = Nothing
                OnPropertyChanged("UserID")
            End If

        End Set
    End Property

    ''' <summary>
    ''' DateTime.Equals compares ticks only, so a new value that differs from the current one only
    ''' in its Kind is treated as unchanged and raises no event.
    ''' </summary>
    Public Overridable Property ActionDate() As DateTime
        Get
            Return _actionDate

        End Get
        Set(ByVal value As DateTime)

            If (CObj(_actionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _actionDate.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_actionDate) IsNot Nothing)) Then
                _actionDate = value
                _items = Nothing
                OnPropertyChanged("ActionDate")
            End If

        End Set
    End Property

    Public Overridable Property StartTime() As DateTime
        Get
            Return _startTime

        End Get
        Set(ByVal value As DateTime)

            If (CObj(_startTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _startTime.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_startTime) IsNot Nothing)) Then
                _startTime = value
                _items = Nothing
                OnPropertyChanged("StartTime")
            End If

        End Set
    End Property

    Public Overridable Property EndTime() As DateTime
        Get
            Return _endTime

        End Get
        Set(ByVal value As DateTime)

            ' The same rule applies to EndTime. No check relates StartTime and EndTime, so an end
            ' before the start is stored as given.
            If (CObj(_endTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _endTime.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_endTime) IsNot Nothing)) Then
                _endTime = value
                _items = Nothing
                OnPropertyChanged("EndTime")
            End If

        End Set
    End Property

    Public Overridable Property WorkFlowStatusParentID() As Long
        Get
            Return _workFlowStatusParentID

        End Get
        Set(ByVal value As Long)

            If (CObj(_workFlowStatusParentID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _workFlowStatusParentID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_workFlowStatusParentID) IsNot Nothing)) Then
                _workFlowStatusParentID = value
                _items = Nothing
                OnPropertyChanged("WorkFlowStatusParentID")
            End If

        End Set
    End Property

    Public Overridable Property ConfirmComplete() As Boolean
        Get
            Return _confirmComplete

        End Get
        Set(ByVal value As Boolean)

            If (CObj(_confirmComplete) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _confirmComplete.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_confirmComplete) IsNot Nothing)) Then
                _confirmComplete = value
                _items = Nothing
                OnPropertyChanged("ConfirmComplete")
            End If

        End Set
    End Property

    ''' <summary>
    ''' The lowercase name is used as-is in the reader column, the dictionary key, Items,
    ''' PropertyInformation and the event name. A rename has to change all of them together.
    ''' </summary>
    Public Overridable Property scheduleID() As Long
        Get
            Return _scheduleID

        End Get
        Set(ByVal value As Long)

            If (CObj(_scheduleID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _scheduleID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_scheduleID) IsNot Nothing)) Then
                _scheduleID = value
                _items = Nothing
                OnPropertyChanged("scheduleID")
            End If

        End Set
    End Property

    ''' <summary>
    ''' Like scheduleID, the lowercase isHolder string appears in every loader and mapping, and the
    ''' event name raised below uses the same spelling.
    ''' </summary>
    Public Overridable Property isHolder() As Boolean
        Get
            Return _isHolder

        End Get
        Set(ByVal value As Boolean)

            If (CObj(_isHolder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _isHolder.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_isHolder) IsNot Nothing)) Then
                _isHolder = value
                _items = Nothing
                OnPropertyChanged("isHolder")
            End If

        End Set
    End Property

    Public Overridable Property ActionItemID() As Long
        Get
            Return _actionItemID

        End Get
        Set(ByVal value As Long)

            If (CObj(_actionItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _actionItemID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_actionItemID) IsNot Nothing)) Then
                _actionItemID = value
                _items = Nothing
                OnPropertyChanged("ActionItemID")
            End If

        End Set
    End Property

    ''' <summary>
    ''' The holder times are kept as plain text, unlike the DateTime StartTime and EndTime; nothing
    ''' here parses or validates them.
    ''' </summary>
    Public Overridable Property HolderStartTime() As String
        Get
            Return _holderStartTime

        End Get
        Set(ByVal value As String)

            If (_holderStartTime Is Nothing AndAlso value IsNot Nothing) OrElse _
                  ((value IsNot Nothing AndAlso Not _holderStartTime.Equals(value)) OrElse _
                  (value Is Nothing AndAlso _holderStartTime IsNot Nothing)) Then
                _holderStartTime = value
                _items = Nothing
                OnPropertyChanged("HolderStartTime")
            End If

        End Set
    End Property

    Public Overridable Property HolderEndTime() As String
        Get
            Return _holderEndTime

        End Get
        Set(ByVal value As String)

            If (_holderEndTime Is Nothing AndAlso value IsNot Nothing) OrElse _
                  ((value IsNot Nothing AndAlso Not _holderEndTime.Equals(value)) OrElse _
                  (value Is Nothing AndAlso _holderEndTime IsNot Nothing)) Then
                _holderEndTime = value
                _items = Nothing
                OnPropertyChanged("HolderEndTime")
            End If

        End Set
    End Property

    ''' <summary>
    ''' The description is compared with ordinal String.Equals, so a change in case or whitespace
    ''' alone still raises PropertyChanged.
    ''' </summary>
    Public Overridable Property TaskDescription() As String
        Get
            Return _taskDescription

        End Get
        Set(ByVal value As String)

            If (_taskDescription Is Nothing AndAlso value IsNot Nothing) OrElse _
                  ((value IsNot Nothing AndAlso Not _taskDescription.Equals(value)) OrElse _
                  (value Is Nothing AndAlso _taskDescription IsNot Nothing)) Then
                _taskDescription = value
                _items = Nothing
                OnPropertyChanged("TaskDescription")
            End If

        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID

        End Get
        Set(ByVal value As Long)

            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                  ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
                  (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If

        End Set
    End Property

    ''' <summary>
    ''' The query text is only stored and reported through change notification; nothing in this
    ''' class runs it.
    ''' </summary>
    Public Overridable Property ConfirmationQuery() As String
        Get
            Return _confirmationQuery

        End Get
        Set(ByVal value As String)

            ' The same three-clause null check is used as for the other strings, so moving between
            ' Nothing and String.Empty counts as a change and raises the event.
            If (_confirmationQuery Is Nothing AndAlso value IsNot Nothing) OrElse _
                  ((value IsNot Nothing AndAlso Not _confirmationQuery.Equals(value)) OrElse _
                  (value Is Nothing AndAlso _confirmationQuery IsNot Nothing)) Then
                _confirmationQuery = value
                _items = Nothing
                OnPropertyChanged("ConfirmationQuery")
            End If

        End Set
    End Property




#End Region

End Class

''' <summary>
''' Typed list of task instances that can be filled by reading a data reader to the end. It can also
''' be copied item by item or exposed as a business-object reader.
''' </summary>
<Serializable()> _
Public Class WorkflowTaskInstanceList
    Inherits List(Of WorkflowTaskInstance)

    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstanceList class.
    ''' </summary>
    ''' <remarks>
    ''' This parameterless constructor is required for serialization.
    ''' </remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstanceList class.
    ''' </summary>
    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of WorkflowTaskInstance))
        ' Copies the element references from the given sequence, so the list and the source share
        ' the same task objects.
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstanceList class.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Passes True, so the reader is closed after all rows have been consumed.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the WorkflowTaskInstanceList class.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' The Finally block runs even if building a row throws, so the reader is still closed on
        ' failure when closeAfterRead is True; rows added before the failure remain in the list.
        Try
            ' Each row is built with closeAfterRead False, because closing inside the item
            ' constructor would end the loop after the first row. An empty result set leaves the
            ' list empty.
            While reader.Read()
                MyBase.Add(New WorkflowTaskInstance(reader, False))
            End While
        Finally
            ' IsClosed is checked first, so a reader already closed elsewhere is not closed a
            ' second time.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns the list as a list of base types.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray takes a snapshot of the current elements; the new list holds the same object
        ' references, so editing an item through it changes this list's item too.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Creates a Business Object Reader for the current type.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of WorkflowTaskInstance)
        ' The reader is built over this list together with the reflected mapping from
        ' ReaderPropertyInformation, so it presents the same twenty-one properties in the same
        ' order.
        Return New MxBusinessObjectDataReader(Of WorkflowTaskInstance)(Me, WorkflowTaskInstance.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Produces a list of new objects through the copy constructor, so changing a copied item
    ''' leaves the original untouched. Each copy raises its own PropertyChanged events while being
    ''' filled and rebuilds its Items cache on first read.
    ''' </summary>
    Public Function Copy() As WorkflowTaskInstanceList
        Dim copyList As New WorkflowTaskInstanceList
        For Each item As WorkflowTaskInstance In Me
            copyList.Add(New WorkflowTaskInstance(item))
        Next
        Return copyList
    End Function


End Class
