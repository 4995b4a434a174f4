' Represents one dated occurrence of a parent ActionItem, holding its schedule date, status,
' connection state, notification bits and linked order IDs. An instance is built from a parent
' ActionItem and a day, which copies the parent's time of day, title and offset. It can also be
' built from a data reader row, which also builds the parent from that row, or from a dictionary,
' a field list or another instance. Each persisted setter that changes a value clears the cached
' Items dictionary and raises PropertyChanged, so the next read of Items is rebuilt from current
' values. Display and delivery helpers combine the instance's date with the parent's cut-off hours
' or with a linked DerivedInstance.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Instances compare by ActionItemDate alone, so sorting a list of them orders by date and time
''' regardless of entity or parent item.
''' </summary>
<Serializable()> _
Public Class ActionItemInstance
    Inherits EntityBase
    Implements IComparable(Of ActionItemInstance)

    ''' <summary>
    ''' Parent item, kept outside Items, PropertyInformation and the copy constructor, so only the
    ''' parent-based and reader constructors give an instance a parent.
    ''' </summary>
    Private _actionItem As ActionItem
    ''' <summary>
    ''' No constructor here sets these links, and neither is copied or included in Items.
    ''' </summary>
    Public Property DerivedFrom As ActionItemInstance
    ''' <summary>
    ''' Must be set before DeliveryIsOverdue is called, because that method reads this instance's
    ''' ActionItemDate.
    ''' </summary>
    Public Property DerivedInstance As ActionItemInstance

    ''' <summary>
    ''' Creates an unsaved instance of parentActionItem for one day: ID 0, Pending and
    ''' NotInstantiated, with date, title, description and offset taken from the parent.
    ''' </summary>
    Public Sub New(ByVal parentActionItem As ActionItem, ByVal dateForInstance As Date)

        ' Assigned first because the following lines read the pattern, title, description and
        ' offset through this property; parentActionItem must not be Nothing.
        Me.ActionItem = parentActionItem
        ' Zero here, whereas the reader, dictionary and Empty paths use Integer.MinValue when no
        ' ID is known.
        Me.ActionItemInstanceID = 0
        Me.ActionItemID = parentActionItem.ActionItemID
        Me.EntityID = parentActionItem.EntityID

        'Populate these fields based on ActionItem parent and dateForInstance
        Me.Status = StatusType.Pending
        Me.ConnectedStatus = ConnectedStatusType.NotInstantiated
        ' Keeps only the calendar day of dateForInstance and takes hour, minute and second from
        ' the pattern's StartDate; a dateForInstance at 00:00 with a StartDate at 14:30:00 yields
        ' that same day at 14:30:00, with milliseconds zero.
        Me.ActionItemDate = New Date(dateForInstance.Year, dateForInstance.Month, dateForInstance.Day, _
                        Me.ActionItem.Pattern.StartDate.Hour, Me.ActionItem.Pattern.StartDate.Minute, _
                        Me.ActionItem.Pattern.StartDate.Second)

        ' OriginalDate starts equal to the scheduled date; ContainsModifiedInstance in the list
        ' compares other instances' days against this value after the date moves.
        Me.OriginalDate = Me.ActionItemDate
        Me.Title = Me.ActionItem.Title
        Me.Description = Me.ActionItem.Description
        Me.Notes = String.Empty

        ' Offset in minutes, since GetDeliveryAcceptCutOffTime adds it with AddMinutes.
        Me.DerivedItemOffset = Me.ActionItem.DerivedItemOffset

        ' Long.MinValue marks no linked order, matching the reader, dictionary and Empty
        ' fallbacks.
        Me.TransactionSupplyOrderID = Long.MinValue
        ' IsDerived, Flags and AutoSubmit are not assigned here, so they keep False, 0 and False;
        ' with Flags 0 all four notification properties read False.
        Me.TransactionSalesOrderID = Long.MinValue


    End Sub
    ''' <summary>
    ''' Unlike the persisted properties, setting this raises no PropertyChanged and leaves the Items
    ''' cache alone.
    ''' </summary>
    Public Property ActionItem() As ActionItem
        Get
            Return _actionItem
        End Get
        Set(ByVal value As ActionItem)
            _actionItem = value
        End Set
    End Property

    ''' <summary>
    ''' Picks one CSS class name by checking deletion, then completion, then lateness in that order;
    ''' a deleted instance is DeletedActionItem whatever its Status.
    ''' </summary>
    Public ReadOnly Property CssClass() As String
        Get
            If Me.ConnectedStatus = ConnectedStatusType.Deleted Then
                Return "DeletedActionItem"
            Else
                ' Completion depends on IsDerived: a derived instance counts as completed only
                ' with DerivedCompleted and a non-derived one only with Completed, so a derived
                ' instance marked Completed falls through to the overdue or pending test.
                If (Not Me.IsDerived AndAlso Me.Status = StatusType.Completed) OrElse (Me.IsDerived AndAlso Me.Status = StatusType.DerivedCompleted) Then
                    'If not derived, and status is Completed, or, if derived and status is DerivedCompleted
                    Return "CompletedActionItem"
                Else
                    ' Compared with local Date.Now, so an incomplete item whose date passed even
                    ' one second ago is overdue whatever its Status holds.
                    If Me.ActionItemDate < Date.Now Then
                        Return "OverDueActionItem"
                    Else
                        ' Returns two space-separated class names, the second being the parent's
                        ' ActionTypeID, so type 3 gives "PendingActionItem 3"; ActionItem must be
                        ' set to reach this branch.
                        Return "PendingActionItem " & ActionItem.ActionTypeID.ToString()
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' True when testDate lies strictly after DerivedInstance's ActionItemDate plus the parent's
    ''' DeliveryAcceptCutOffHours and extraHours; a testDate exactly at that point is not overdue.
    ''' Unlike GetDeliveryAcceptCutOffTime it starts from DerivedInstance and adds no
    ''' DerivedItemOffset, and it needs both DerivedInstance and ActionItem set.
    ''' </summary>
    Public Function DeliveryIsOverdue(ByVal testDate As DateTime, Optional ByVal extraHours As Integer = 0) As Boolean

        Return (testDate > Me.DerivedInstance.ActionItemDate.AddHours(Me.ActionItem.DeliveryAcceptCutOffHours + extraHours))

    End Function

    ''' <summary>
    ''' Builds the cut-off from this instance's own date: ActionItemDate plus DerivedItemOffset
    ''' minutes, plus the parent's DeliveryAcceptCutOffHours, plus extraHours. For 09:00 with offset
    ''' 90, cut-off 2 and extraHours 1 the steps give 10:30, 12:30, then 13:30.
    ''' </summary>
    Public Function GetDeliveryAcceptCutOffTime(Optional ByVal extraHours As Integer = 0) As Date

        Dim cutoffTime As Date = Me.ActionItemDate

        cutoffTime = cutoffTime.AddMinutes(Me.DerivedItemOffset)
        cutoffTime = cutoffTime.AddHours(Me.ActionItem.DeliveryAcceptCutOffHours)

        Return cutoffTime.AddHours(extraHours)

    End Function

    ''' <summary>
    ''' Stored as Short; Pending is 0, so assigning Nothing or leaving Status unset gives Pending,
    ''' as Empty does.
    ''' </summary>
    Public Enum StatusType As Short
        Pending
        Overdue
        Completed
        DerivedCompleted
        InProgress
    End Enum

    ''' <summary>
    ''' NotInstantiated is 0 and therefore the default; only Deleted changes the result of CssClass.
    ''' </summary>
    Public Enum ConnectedStatusType As Short
        NotInstantiated
        Connected
        Disconnected
        Deleted
    End Enum

    ''' <summary>
    ''' Each member is a distinct bit, so several notifications can be recorded together in the
    ''' Integer Flags property; 1 Or 4 gives 5, meaning EntityNotifiedOverdueOrder and
    ''' VendorNotifiedPlaced are both set.
    ''' </summary>
    <Flags()> _
    Public Enum InstanceFlags
        EntityNotifiedOverdueOrder = 1
        VendorNotifiedNotPlaced = 2
        VendorNotifiedPlaced = 4
        VendorNotifiedNotRequired = 8
    End Enum

    ''' <summary>
    ''' Each of the four Boolean flag properties tests one bit of Flags and sets or clears only that
    ''' bit. The write goes through the Flags setter, so it clears Items and raises PropertyChanged
    ''' named Flags, not this property's own name.
    ''' </summary>
    Public Property EntityNotifiedOverdueOrder() As Boolean
        Get
            ' When Flags holds Integer.MinValue, the reader and Empty fallback, only the sign bit
            ' is set, so this and the other three flags read False.
            Return ((Me.Flags And InstanceFlags.EntityNotifiedOverdueOrder) = InstanceFlags.EntityNotifiedOverdueOrder)
        End Get
        Set(ByVal value As Boolean)
            ' With Flags 6, setting True gives 6 Or 1 = 7, and setting False afterwards gives 7
            ' And Not 1 = 6 again.
            Me.Flags = If(value, Me.Flags Or InstanceFlags.EntityNotifiedOverdueOrder, Me.Flags And Not InstanceFlags.EntityNotifiedOverdueOrder)
        End Set
    End Property

    Public Property VendorNotifiedNotPlaced() As Boolean
        Get
            Return ((Me.Flags And InstanceFlags.VendorNotifiedNotPlaced) = InstanceFlags.VendorNotifiedNotPlaced)
        End Get
        Set(ByVal value As Boolean)
            Me.Flags = If(value, Me.Flags Or InstanceFlags.VendorNotifiedNotPlaced, Me.Flags And Not InstanceFlags.VendorNotifiedNotPlaced)
        End Set
    End Property

    Public Property VendorNotifiedPlaced() As Boolean
        Get
            Return ((Me.Flags And InstanceFlags.VendorNotifiedPlaced) = InstanceFlags.VendorNotifiedPlaced)
        End Get
        Set(ByVal value As Boolean)
            Me.Flags = If(value, Me.Flags Or InstanceFlags.VendorNotifiedPlaced, Me.Flags And Not InstanceFlags.VendorNotifiedPlaced)
        End Set
    End Property

    Public Property VendorNotifiedNotRequired() As Boolean
        Get
            Return ((Me.Flags And InstanceFlags.VendorNotifiedNotRequired) = InstanceFlags.VendorNotifiedNotRequired)
        End Get
        Set(ByVal value As Boolean)
            Me.Flags = If(value, Me.Flags Or InstanceFlags.VendorNotifiedNotRequired, Me.Flags And Not InstanceFlags.VendorNotifiedNotRequired)
        End Set
    End Property

    ''' <summary>
    ''' Orders by ActionItemDate including time of day; two instances at the same moment compare
    ''' equal even when they belong to different items or entities.
    ''' </summary>
    Public Function CompareTo(ByVal other As ActionItemInstance) As Integer _
    Implements IComparable(Of ActionItemInstance).CompareTo
        Return (Me.ActionItemDate.CompareTo(other.ActionItemDate))
    End Function


#Region "Code Generated"


    ''' <summary>
    ''' Leaves every field at its type default, so Status is Pending, IDs are 0 and strings are
    ''' Nothing; Empty starts from this state.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly, so no PropertyChanged events fire, and ActionItem,
    ''' DerivedFrom and DerivedInstance stay Nothing.
    ''' </summary>
    Public Sub New( _
            ByVal actionItemInstanceID As Integer, _
            ByVal actionItemID As Integer, _
            ByVal entityID As Long, _
            ByVal actionItemDate As Date, _
            ByVal status As StatusType, _
            ByVal connectedStatus As ConnectedStatusType, _
            ByVal title As String, _
            ByVal description As String, _
            ByVal notes As String, _
            ByVal originalDate As Date, _
            ByVal isDerived As Boolean, _
            ByVal derivedItemOffset As Integer, _
            ByVal transactionSupplyOrderID As Long, _
            ByVal transactionSalesOrderID As Long, _
            ByVal flags As Integer, _
            ByVal transactionSupplyOrderStatus As String, _
            ByVal autoSubmit As Boolean)
        Me._actionItemInstanceID = actionItemInstanceID
        Me._actionItemID = actionItemID
        Me._entityID = entityID
        Me._actionItemDate = actionItemDate
        Me._status = status
        Me._connectedStatus = connectedStatus
        Me._title = title
        Me._description = description
        Me._notes = notes
        Me._originalDate = originalDate
        Me._isDerived = isDerived
        Me._derivedItemOffset = derivedItemOffset
        Me._transactionSupplyOrderID = transactionSupplyOrderID
        Me._transactionSalesOrderID = transactionSalesOrderID
        Me._flags = flags
        Me._transactionSupplyOrderStatus = transactionSupplyOrderStatus
        Me._autoSubmit = autoSubmit

    End Sub

    ''' <summary>
    ''' Maps the reader's current row and then closes the reader; the caller must already have moved
    ''' to the row with Read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Maps the current row column by column, giving each a fallback of MinValue, DATETIME_NULL,
    ''' Nothing or False, then builds the parent ActionItem from the same row. Callers that go on to
    ''' read more rows, such as ActionItemInstanceList, pass closeAfterRead False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Me._actionItemInstanceID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ActionItemInstanceID", Integer.MinValue)
        Me._actionItemID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ActionItemID", Integer.MinValue)
        Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._actionItemDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "ActionItemDate", MxConstants.DATETIME_NULL)
        Me._status = DataHelper.TryGetValueFromReader(Of StatusType)(reader, "Status", Nothing)
        Me._connectedStatus = DataHelper.TryGetValueFromReader(Of ConnectedStatusType)(reader, "ConnectedStatus", Nothing)
        ' String fallbacks here are Nothing, whereas the dictionary constructor and Empty use
        ' String.Empty.
        Me._title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        Me._notes = DataHelper.TryGetValueFromReader(Of String)(reader, "Notes", Nothing)
        Me._originalDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "OriginalDate", MxConstants.DATETIME_NULL)
        Me._isDerived = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsDerived", False)
        Me._derivedItemOffset = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DerivedItemOffset", Integer.MinValue)
        Me._transactionSupplyOrderID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSupplyOrderID", Long.MinValue)
        Me._transactionSalesOrderID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSalesOrderID", Long.MinValue)
        Me._flags = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Flags", Integer.MinValue)
        Me._transactionSupplyOrderStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "TransactionSupplyOrderStatus", Nothing)
        Me._autoSubmit = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AutoSubmit", False)
        ' Runs before any close because it reads the same current row to build the parent.
        NewExtended(reader)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as the reader constructor but keyed from the dictionary; no parent ActionItem
    ''' is built, so ActionItem stays Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._actionItemInstanceID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ActionItemInstanceID", Integer.MinValue)
        Me._actionItemID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ActionItemID", Integer.MinValue)
        Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._actionItemDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ActionItemDate", MxConstants.DATETIME_NULL)
        Me._status = DataHelper.TryGetValueFromDictionary(Of StatusType)(dictionary, "Status", Nothing)
        Me._connectedStatus = DataHelper.TryGetValueFromDictionary(Of ConnectedStatusType)(dictionary, "ConnectedStatus", Nothing)
        Me._title = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        Me._notes = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Notes", String.Empty)
        Me._originalDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "OriginalDate", MxConstants.DATETIME_NULL)
        Me._isDerived = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsDerived", False)
        Me._derivedItemOffset = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DerivedItemOffset", Integer.MinValue)
        Me._transactionSupplyOrderID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSupplyOrderID", Long.MinValue)
        Me._transactionSalesOrderID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSalesOrderID", Long.MinValue)
        Me._flags = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Flags", Integer.MinValue)
        Me._transactionSupplyOrderStatus = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TransactionSupplyOrderStatus", String.Empty)
        Me._autoSubmit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoSubmit", False)
    End Sub

    ''' <summary>
    ''' Copies the 17 persisted values through their setters, raising PropertyChanged for each value
    ''' that differs from the new object's defaults. ActionItem, DerivedFrom and DerivedInstance are
    ''' not copied, so the copy has no parent.
    ''' </summary>
    Public Sub New(ByVal source As ActionItemInstance)
        Me.ActionItemInstanceID = source.ActionItemInstanceID
        Me.ActionItemID = source.ActionItemID
        Me.EntityID = source.EntityID
        Me.ActionItemDate = source.ActionItemDate
        Me.Status = source.Status
        Me.ConnectedStatus = source.ConnectedStatus
        Me.Title = source.Title
        Me.Description = source.Description
        Me.Notes = source.Notes
        Me.OriginalDate = source.OriginalDate
        Me.IsDerived = source.IsDerived
        Me.DerivedItemOffset = source.DerivedItemOffset
        Me.TransactionSupplyOrderID = source.TransactionSupplyOrderID
        Me.TransactionSalesOrderID = source.TransactionSalesOrderID
        Me.Flags = source.Flags
        Me.TransactionSupplyOrderStatus = source.TransactionSupplyOrderStatus
        Me.AutoSubmit = source.AutoSubmit
    End Sub

    ''' <summary>
    ''' Builds the parent from the row with closeAfterRead False so that closing the reader stays
    ''' with the calling constructor.
    ''' </summary>
    Private Sub NewExtended(ByVal reader As System.Data.IDataReader)
        Me.ActionItem = New ActionItem(reader, False)
    End Sub

    ''' <summary>
    ''' Backing fields are hidden from the debugger's variable view so only the properties show;
    ''' constructors and Items read and write them directly.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionItemInstanceID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionItemID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionItemDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As StatusType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _connectedStatus As ConnectedStatusType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notes As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _originalDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isDerived As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _derivedItemOffset As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSalesOrderID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _flags As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoSubmit As Boolean

    ''' <summary>
    ''' Lazily built name-to-value snapshot of the 17 persisted fields; each persisted setter sets
    ''' it back to Nothing when its value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only when Nothing, so repeated reads return the same dictionary object until
            ' a setter changes a value; keys and their order match PropertyInformation.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ActionItemInstanceID", _actionItemInstanceID)
                _items.Add("ActionItemID", _actionItemID)
                _items.Add("EntityID", _entityID)
                _items.Add("ActionItemDate", _actionItemDate)
                _items.Add("Status", _status)
                _items.Add("ConnectedStatus", _connectedStatus)
                _items.Add("Title", _title)
                _items.Add("Description", _description)
                _items.Add("Notes", _notes)
                _items.Add("OriginalDate", _originalDate)
                _items.Add("IsDerived", _isDerived)
                _items.Add("DerivedItemOffset", _derivedItemOffset)
                _items.Add("TransactionSupplyOrderID", _transactionSupplyOrderID)
                _items.Add("TransactionSalesOrderID", _transactionSalesOrderID)
                _items.Add("Flags", _flags)
                _items.Add("TransactionSupplyOrderStatus", _transactionSupplyOrderStatus)
                _items.Add("AutoSubmit", _autoSubmit)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' The persisted setters share this pattern: store only when the value really differs, then
    ''' drop the Items cache and raise PropertyChanged with the property's name. For value types
    ''' CObj boxes the value and a boxed value is never Nothing, so only the Equals test decides,
    ''' and setting the same value again raises nothing.
    ''' </summary>
    Public Overridable Property ActionItemInstanceID() As Integer
        Get
            Return _actionItemInstanceID
        End Get
        Set(ByVal value As Integer)
            If CObj(Me._actionItemInstanceID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._actionItemInstanceID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._actionItemInstanceID) IsNot Nothing) Then
                Me._actionItemInstanceID = value
                _items = Nothing
                OnPropertyChanged("ActionItemInstanceID")
            End If
        End Set
    End Property

    Public Overridable Property ActionItemID() As Integer
        Get
            Return _actionItemID
        End Get
        Set(ByVal value As Integer)
            If CObj(Me._actionItemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._actionItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._actionItemID) IsNot Nothing) Then
                Me._actionItemID = value
                _items = Nothing
                OnPropertyChanged("ActionItemID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing) Then
                Me._entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property ActionItemDate() As Date
        Get
            Return _actionItemDate
        End Get
        Set(ByVal value As Date)
            If CObj(Me._actionItemDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._actionItemDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._actionItemDate) IsNot Nothing) Then
                Me._actionItemDate = value
                _items = Nothing
                OnPropertyChanged("ActionItemDate")
            End If
        End Set
    End Property

    Public Overridable Property Status() As StatusType
        Get
            Return _status
        End Get
        Set(ByVal value As StatusType)
            If CObj(Me._status) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._status.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._status) IsNot Nothing) Then
                Me._status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property ConnectedStatus() As ConnectedStatusType
        Get
            Return _connectedStatus
        End Get
        Set(ByVal value As ConnectedStatusType)
            If CObj(Me._connectedStatus) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._connectedStatus.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._connectedStatus) IsNot Nothing) Then
                Me._connectedStatus = value
                _items = Nothing
                OnPropertyChanged("ConnectedStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' For strings the three tests cover Nothing to text, text to different text and text to
    ''' Nothing; Nothing to Nothing and equal text raise nothing. String.Equals is ordinal and
    ''' case-sensitive, so "abc" to "ABC" counts as a change.
    ''' </summary>
    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            If Me._title Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not Me._title.Equals(value)) OrElse (value Is Nothing AndAlso Me._title IsNot Nothing) Then
                Me._title = value
                _items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If Me._description Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not Me._description.Equals(value)) OrElse (value Is Nothing AndAlso Me._description IsNot Nothing) Then
                Me._description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property Notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal value As String)
            If Me._notes Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not Me._notes.Equals(value)) OrElse (value Is Nothing AndAlso Me._notes IsNot Nothing) Then
                Me._notes = value
                _items = Nothing
                OnPropertyChanged("Notes")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set to the first scheduled date by the parent-based constructor; list lookups compare it by
    ''' day to find an instance whose date was later moved.
    ''' </summary>
    Public Overridable Property OriginalDate() As Date
        Get
            Return _originalDate
        End Get
        Set(ByVal value As Date)
            If CObj(Me._originalDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._originalDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._originalDate) IsNot Nothing) Then
                Me._originalDate = value
                _items = Nothing
                OnPropertyChanged("OriginalDate")
            End If
        End Set
    End Property

    Public Overridable Property IsDerived() As Boolean
        Get
            Return _isDerived
        End Get
        Set(ByVal value As Boolean)
            If CObj(Me._isDerived) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._isDerived.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._isDerived) IsNot Nothing) Then
                Me._isDerived = value
                _items = Nothing
                OnPropertyChanged("IsDerived")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Minutes added to ActionItemDate by GetDeliveryAcceptCutOffTime; taken from the parent in the
    ''' parent-based constructor.
    ''' </summary>
    Public Overridable Property DerivedItemOffset() As Integer
        Get
            Return _derivedItemOffset
        End Get
        Set(ByVal value As Integer)
            If CObj(Me._derivedItemOffset) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._derivedItemOffset.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._derivedItemOffset) IsNot Nothing) Then
                Me._derivedItemOffset = value
                _items = Nothing
                OnPropertyChanged("DerivedItemOffset")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSupplyOrderID() As Long
        Get
            Return _transactionSupplyOrderID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._transactionSupplyOrderID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._transactionSupplyOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._transactionSupplyOrderID) IsNot Nothing) Then
                Me._transactionSupplyOrderID = value
                _items = Nothing
                OnPropertyChanged("TransactionSupplyOrderID")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSalesOrderID() As Long
        Get
            Return _transactionSalesOrderID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._transactionSalesOrderID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._transactionSalesOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._transactionSalesOrderID) IsNot Nothing) Then
                Me._transactionSalesOrderID = value
                _items = Nothing
                OnPropertyChanged("TransactionSalesOrderID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the InstanceFlags bits; the four Boolean flag properties read and write through this
    ''' setter.
    ''' </summary>
    Public Overridable Property Flags() As Integer
        Get
            Return _flags
        End Get
        Set(ByVal value As Integer)
            If CObj(Me._flags) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._flags.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._flags) IsNot Nothing) Then
                Me._flags = value
                _items = Nothing
                OnPropertyChanged("Flags")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSupplyOrderStatus() As String
        Get
            Return _transactionSupplyOrderStatus
        End Get
        Set(ByVal value As String)
            If Me._transactionSupplyOrderStatus Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not Me._transactionSupplyOrderStatus.Equals(value)) OrElse (value Is Nothing AndAlso Me._transactionSupplyOrderStatus IsNot Nothing) Then
                Me._transactionSupplyOrderStatus = value
                _items = Nothing
                OnPropertyChanged("TransactionSupplyOrderStatus")
            End If
        End Set
    End Property

    Public Overridable Property AutoSubmit() As Boolean
        Get
            Return _autoSubmit
        End Get
        Set(ByVal value As Boolean)
            If CObj(Me._autoSubmit) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not Me._autoSubmit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._autoSubmit) IsNot Nothing) Then
                Me._autoSubmit = value
                _items = Nothing
                OnPropertyChanged("AutoSubmit")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ActionItemInstance
    ''' <summary>
    ''' Returns one shared sentinel built on first use with MinValue IDs and offsets, DATETIME_NULL
    ''' dates, empty strings and False; each call returns that same object.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As ActionItemInstance
        Get
            If _empty Is Nothing Then
                _empty = New ActionItemInstance
                With _empty
                    .ActionItemInstanceID = Integer.MinValue
                    .ActionItemID = Integer.MinValue
                    .EntityID = Long.MinValue
                    .ActionItemDate = MxConstants.DATETIME_NULL
                    ' Nothing assigns 0, giving Pending and NotInstantiated; since the new object
                    ' already holds 0, these two setters raise no event.
                    .Status = Nothing
                    .ConnectedStatus = Nothing
                    .Title = String.Empty
                    .Description = String.Empty
                    .Notes = String.Empty
                    .OriginalDate = MxConstants.DATETIME_NULL
                    .IsDerived = False
                    .DerivedItemOffset = Integer.MinValue
                    .TransactionSupplyOrderID = Long.MinValue
                    .TransactionSalesOrderID = Long.MinValue
                    .Flags = Integer.MinValue
                    .TransactionSupplyOrderStatus = String.Empty
                    .AutoSubmit = False
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Lists the 17 persisted properties by reflection in the same order as Items; renaming a
    ''' property makes GetProperty return Nothing for its entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New PropertyInfoCollection
        Dim objType As Type = GetType(ActionItemInstance)
        info.Add(objType.GetProperty("ActionItemInstanceID"))
        info.Add(objType.GetProperty("ActionItemID"))
        info.Add(objType.GetProperty("EntityID"))
        info.Add(objType.GetProperty("ActionItemDate"))
        info.Add(objType.GetProperty("Status"))
        info.Add(objType.GetProperty("ConnectedStatus"))
        info.Add(objType.GetProperty("Title"))
        info.Add(objType.GetProperty("Description"))
        info.Add(objType.GetProperty("Notes"))
        info.Add(objType.GetProperty("OriginalDate"))
        info.Add(objType.GetProperty("IsDerived"))
        info.Add(objType.GetProperty("DerivedItemOffset"))
        info.Add(objType.GetProperty("TransactionSupplyOrderID"))
        info.Add(objType.GetProperty("TransactionSalesOrderID"))
        info.Add(objType.GetProperty("Flags"))
        info.Add(objType.GetProperty("TransactionSupplyOrderStatus"))
        info.Add(objType.GetProperty("AutoSubmit"))
        Return info
    End Function

    ''' <summary>
    ''' Column description used by ActionItemInstanceList.CreateReader; it is the same list as
    ''' PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region
End Class
