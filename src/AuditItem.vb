Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Linq
Imports System.Xml.Serialization

Imports RENVATEC.Utilities

''' <summary>
''' Represents the an audit item
''' </summary>
<Serializable()> _
Public Class AuditItem
    Inherits MxBusinessObject

    ''' <summary>
    ''' Id of Entity
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditID As Long
    ''' <summary>
    ''' As with _auditID, the backing fields are hidden from the debugger's variable view, so each
    ''' value shows once, through its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditDateTime As DateTime
    ''' <summary>
    ''' AuditCategoryID is stored as Int16, so it casts straight to AuditCategory, whose underlying
    ''' type is Short, with no widening or narrowing. Int16.MinValue, -32768, is the absent marker
    ''' set by Empty and by both data constructors, and no AuditCategory member has that number.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditCategoryID As Int16
    ''' <summary>
    ''' This field holds the number of an AuditEvent member. The largest value in that enum is 603,
    ''' well inside the Int16 range. Int16.MinValue stands for no event here, as it does for the
    ''' category field above.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditEventID As Int16
    ''' <summary>
    ''' The title is held exactly as supplied; nothing in this class trims it or limits its length.
    ''' It is Nothing when a reader-built item had no such column, and String.Empty when the item
    ''' came from the dictionary constructor or from Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditTitle As String
    ''' <summary>
    ''' Details follow the same split as the title: Nothing or String.Empty depending on which
    ''' constructor filled the item. Code that tests an item for having no details has to accept
    ''' both values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditDetails As String
    ''' <summary>
    ''' UserName and FullName are independent fields. Nothing in this class derives one from the
    ''' other, so each has to be supplied through its own column, key, argument or setter to be
    ''' present.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userName As String
    ''' <summary>
    ''' FullName is filled only from its own FullName column, key or constructor argument, and
    ''' follows the same Nothing or String.Empty rule as the other string fields.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fullName As String
    ''' <summary>
    ''' UserEntityID is Int32, matching the System.Int32 entry in _fieldInfo. Integer.MinValue,
    ''' -2147483648, marks an absent entity in Empty and in both data constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userEntityID As Int32
    ''' <summary>
    ''' UserEntity sits beside UserEntityID, but this class never checks that the two agree. Each is
    ''' filled from its own column or key, so one can be present while the other holds its absent
    ''' marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userEntity As String
    ''' <summary>
    ''' EventEntityID uses the same Int32 type and Integer.MinValue marker as UserEntityID. The
    ''' user's entity and the event's entity are separate pairs of fields, so one item can carry two
    ''' different entities.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _eventEntityID As Int32
    ''' <summary>
    ''' Like UserEntity, this text is set independently of its ID field, and nothing here looks it
    ''' up from EventEntityID.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _eventEntity As String
    ''' <summary>
    ''' This second timestamp is kept apart from _auditDateTime, and this class never converts
    ''' between the two. Both fall back to MxConstants.DATETIME_NULL when absent, so either can be
    ''' unset while the other holds a date.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _eventEntityLocalDateTime As DateTime
    ''' <summary>
    ''' The source address is kept as plain text. Nothing in this class parses or validates it, so
    ''' any string, String.Empty or Nothing is accepted and passed on unchanged through Items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sourceIP As String
    ''' <summary>
    ''' HasChildren is False on every path that does not supply it: the CLR default for a new
    ''' instance, the value Empty assigns, and the fallback in both data constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _hasChildren As Boolean
    ''' <summary>
    ''' This is shared by all instances and created on the first read of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As AuditItem

    ''' <summary>
    ''' Used to show the related user friendly Label text according to
    ''' Audit Event Type 
    ''' </summary>
    Public ReadOnly Property AuditEventType() As String
        Get
            ' CType does not check that AuditEventID is a defined member. A value such as
            ' Int16.MinValue from Empty, or an unknown stored code, still reaches GetDescription
            ' as an undefined enum value.
            Return EnumUtils(Of AuditEvent).GetDescription(CType(AuditEventID, AuditEvent))
        End Get
    End Property

    ''' <summary>
    ''' Used to show the related user friendly Label text according to 
    ''' Audit category type
    ''' </summary>
    Public ReadOnly Property AuditCategoryType() As String
        Get
            ' This is the same conversion as AuditEventType, so the Int16 category is cast without
            ' a membership check.
            Return EnumUtils(Of AuditCategory).GetDescription(CType(AuditCategoryID, AuditCategory))
        End Get
    End Property

    ''' <summary>
    ''' This is a lazily built cache of the field values, keyed by field name. Nothing means it is
    ''' rebuilt on the next read of Items.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' This is the column metadata for the fifteen fields. The names here, the Items keys and the
    ''' PropertyInformation names are identical and in the same order. Each type matches its backing
    ''' field: Long is System.Int64, the category and event IDs are Int16, and Integer is Int32.
    ''' Adding a field means updating the field, its property, this array, the three constructors,
    ''' Items, Empty and PropertyInformation together.
    ''' </summary>
    Private Shared _fieldInfo As FieldInformation() = { _
                                                new FieldInformation("AuditID", "AuditID", GetType(System.Int64)), _
                                                new FieldInformation("AuditDateTime", "AuditDateTime", GetType(System.DateTime)), _
                                                new FieldInformation("AuditCategoryID", "AuditCategoryID", GetType(System.Int16)), _
                                                new FieldInformation("AuditEventID", "AuditEventID", GetType(System.Int16)), _
                                                new FieldInformation("AuditTitle", "AuditTitle", GetType(System.String)), _
                                                new FieldInformation("AuditDetails", "AuditDetails", GetType(System.String)), _
                                                new FieldInformation("UserName", "UserName", GetType(System.String)), _
                                                new FieldInformation("FullName", "FullName", GetType(System.String)), _
                                                new FieldInformation("UserEntityID", "UserEntityID", GetType(System.Int32)), _
                                                new FieldInformation("UserEntity", "UserEntity", GetType(System.String)), _
                                                new FieldInformation("EventEntityID", "EventEntityID", GetType(System.Int32)), _
                                                new FieldInformation("EventEntity", "EventEntity", GetType(System.String)), _
                                                new FieldInformation("EventEntityLocalDateTime", "EventEntityLocalDateTime", GetType(System.DateTime)), _
                                                new FieldInformation("SourceIP", "SourceIP", GetType(System.String)), _
                                                new FieldInformation("HasChildren", "HasChildren", GetType(System.Boolean))}

#Region "Properties"
    ''' <summary>
    ''' AuditID is Long to match the Int64 entry in _fieldInfo, and Int64.MinValue marks an absent
    ''' value.
    ''' </summary>
    Public Property AuditID() As Long
        Get
            ' Each of the fifteen field properties has a getter that only returns its backing
            ' field. None of them reads or builds _items, so reading properties leaves the cache
            ' exactly as it was.
            Return _auditID
        End Get
        Set(ByVal value As Long)
            ' The setter does not compare the new value with the old one. Assigning the value a
            ' field already holds still discards the cache, and the next read of Items rebuilds
            ' all fifteen entries.
            _auditID = value
            ' Every setter clears the cached Items dictionary so the next read of Items rebuilds
            ' it from the fields. A setter that skips this leaves Items reporting the old value.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so the setter stores its own copy of the value. Items later boxes
    ''' a copy of the field when it is built, so the three copies can differ only until the next
    ''' rebuild.
    ''' </summary>
    Public Property AuditDateTime() As DateTime
        Get
            Return _auditDateTime
        End Get
        Set(ByVal value As DateTime)
            _auditDateTime = value
            ' The setter clears the whole cache rather than updating the one key. That keeps Items
            ' as the only code that maps field names to values, so there is one place to change
            ' when a field is added.
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The setter takes any Int16 without a range check. For example, 2 falls in the gap between
    ''' Attendance = 1 and DataImport = 3 and is stored as is. Nothing here checks that the category
    ''' fits the event.
    ''' </summary>
    Public Property AuditCategoryID() As Int16
        Get
            Return _auditCategoryID
        End Get
        Set(ByVal value As Int16)
            _auditCategoryID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' AuditEventID and AuditCategoryID are set separately, and nothing ties an event to its
    ''' category. An item with category 8 (Ordering) and event 1 (AttendanceCreated) is accepted,
    ''' and each label property converts its own number.
    ''' </summary>
    Public Property AuditEventID() As Int16
        Get
            Return _auditEventID
        End Get
        Set(ByVal value As Int16)
            _auditEventID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing is allowed. Items then stores a Nothing value under the AuditTitle key,
    ''' which Dictionary(Of String, Object) accepts, so readers of Items have to handle Nothing for
    ''' each string field.
    ''' </summary>
    Public Property AuditTitle() As String
        Get
            Return _auditTitle
        End Get
        Set(ByVal value As String)
            _auditTitle = value
            _items = Nothing
        End Set
    End Property

    Public Property AuditDetails() As String
        Get
            Return _auditDetails
        End Get
        Set(ByVal value As String)
            _auditDetails = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Setting UserName leaves FullName untouched. Code that renames a user has to set both
    ''' properties, and each assignment clears the cache separately.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            _userName = value
            _items = Nothing
        End Set
    End Property

    Public Property FullName() As String
        Get
            Return _fullName
        End Get
        Set(ByVal value As String)
            _fullName = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Integer in the constructors and Int32 here are the same type in Visual Basic, so values pass
    ''' between the constructor arguments, this property and the _fieldInfo entry without
    ''' conversion.
    ''' </summary>
    Public Property UserEntityID() As Int32
        Get
            Return _userEntityID
        End Get
        Set(ByVal value As Int32)
            _userEntityID = value
            _items = Nothing
        End Set
    End Property

    Public Property UserEntity() As String
        Get
            Return _userEntity
        End Get
        Set(ByVal value As String)
            _userEntity = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts Integer.MinValue like any other value, so assigning the absent marker
    ''' back is the way to mark the event entity as unknown again.
    ''' </summary>
    Public Property EventEntityID() As Int32
        Get
            Return _eventEntityID
        End Get
        Set(ByVal value As Int32)
            _eventEntityID = value
            _items = Nothing
        End Set
    End Property

    Public Property EventEntity() As String
        Get
            Return _eventEntity
        End Get
        Set(ByVal value As String)
            _eventEntity = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the value without any time zone conversion. The DateTime keeps whatever
    ''' Kind it carries, and no conversion is made against AuditDateTime.
    ''' </summary>
    Public Property EventEntityLocalDateTime() As DateTime
        Get
            Return _eventEntityLocalDateTime
        End Get
        Set(ByVal value As DateTime)
            _eventEntityLocalDateTime = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' No format is enforced on the address, so an IPv4 text, an IPv6 text or an empty string are
    ''' stored the same way.
    ''' </summary>
    Public Property SourceIP() As String
        Get
            Return _sourceIP
        End Get
        Set(ByVal value As String)
            _sourceIP = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Only the flag is held here. This class keeps no list of child items, so the flag is never
    ''' checked against any actual children.
    ''' </summary>
    Public Property HasChildren() As Boolean
        Get
            Return _hasChildren
        End Get
        Set(ByVal value As Boolean)
            _hasChildren = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The underlying type is Short to match the Int16 AuditCategoryID field. The numbers are the
    ''' values held in AuditCategoryID, so renumbering a member changes the meaning of existing
    ''' rows, and a new member must fit in -32768 to 32767.
    ''' </summary>
    Public Enum AuditCategory As Short
        ''' <summary>
        ''' Member values are written out explicitly. Reordering these lines, or inserting a member
        ''' between them, never shifts the numbers that existing AuditCategoryID values refer to.
        ''' </summary>
        <EnumDescription("Attendance", "AuditableItemAttendance")> _
        Attendance = 1
        ''' <summary>
        ''' There is no member 2, so an AuditCategoryID of 2 casts to an AuditCategory that matches
        ''' no name here. From DataImport the values run without gaps up to 44.
        ''' </summary>
        <EnumDescription("Data Import", "AuditableItemDataImport")> _
        DataImport = 3
        ''' <summary>
        ''' SystemAdmin shares its second EnumDescription argument, AuditableItem, with most
        ''' categories. Only a few members carry a different second argument, such as Attendance,
        ''' DataImport, Ordering, CashManagement and Exports.
        ''' </summary>
        <EnumDescription("System Administration", "AuditableItem")> _
        SystemAdmin = 4
        <EnumDescription("Fulfillment", "AuditableItem")> _
        Fulfillment = 5
        <EnumDescription("Production", "AuditableItem")> _
        Production = 6
        <EnumDescription("Petty Cash", "AuditableItem")> _
        PettyCash = 7
        <EnumDescription("Ordering", "AuditableItemOrdering")> _
        Ordering = 8
        <EnumDescription("Fee Management", "AuditableItem")> _
        FeeManagement = 9
        <EnumDescription("Inventory", "AuditableItem")> _
        Inventory = 10
        ''' <summary>
        ''' For CashManagement the second argument is AuditableItemCashDeposit. Unlike
        ''' AuditableItemAttendance or AuditableItemOrdering, it does not repeat the member's own
        ''' name, so it cannot be derived from the member name.
        ''' </summary>
        <EnumDescription("Cash Management", "AuditableItemCashDeposit")> _
        CashManagement = 11
        <EnumDescription("Sales Item", "AuditableItem")> _
        SalesItem = 12
        <EnumDescription("Generic Cost", "AuditableItem")> _
        GenericCost = 13
        <EnumDescription("LiveLink", "AuditableItem")> _
        LiveLink = 14
        <EnumDescription("Dashboard", "AuditableItem")> _
        Dashboard = 15
        <EnumDescription("Configuration Manager", "AuditableItem")> _
        ConfigurationManager = 16
        <EnumDescription("Workflow", "AuditableItem")> _
        Workflow = 17
        <EnumDescription("Loyalty", "AuditableItem")> _
        Loyalty = 18
        <EnumDescription("Period Close", "AuditableItem")> _
        PeriodClose = 19
        <EnumDescription("System Rule", "AuditableItem")> _
        SystemRule = 20
        <EnumDescription("Sales Adjustment", "AuditableItem")> _
        SalesAdjustment = 21
        <EnumDescription("Fuel Management", "AuditableItem")> _
        FuelManagement = 22
        <EnumDescription("Web Service Calls", "AuditableItem")> _
        WebServiceCalls = 23
        ''' <summary>
        ''' The events that go with this category sit in the Forecast Adjustment region of
        ''' AuditEvent, at 192 to 194, 295, 306 to 308, 337 to 339 and 355 to 360. Those numbers are
        ''' not contiguous.
        ''' </summary>
        <EnumDescription("Forecast", "AuditableItemForecastAdjustment")> _
        Forecast = 24
        <EnumDescription("Calendar", "AuditableItem")> _
        Calendar = 25
        <EnumDescription("InvoiceReconciliation", "AuditableItem")> _
        InvoiceReconciliation = 26
        <EnumDescription("Credit Memo", "AuditableItem")> _
        CreditMemo = 27
        ''' <summary>
        ''' EntitySalesItem, Vendor and EventTask use a second argument without the AuditableItem
        ''' prefix, which is the same text as their member names.
        ''' </summary>
        <EnumDescription("Entity Sales Item", "EntitySalesItem")> _
        EntitySalesItem = 28
        <EnumDescription("Vendor", "Vendor")> _
        Vendor = 29
        <EnumDescription("Offline Client", "AuditableItem")> _
        OfflineClient = 30
        <EnumDescription("DailyStockBalance", "AuditableItem")> _
        DailyStockBalance = 31
        <EnumDescription("ARTSExport", "AuditableItem")> _
        ARTSExport = 32
        <EnumDescription("Recipes", "AuditableItem")> _
        Recipes = 33
        <EnumDescription("Data Assurance", "AuditableItem")> _
        DataAssurance = 34
        <EnumDescription("Exports", "AuditableItemExport")> _
        Exports = 35
        <EnumDescription("Customer Sales", "AuditableItem")> _
        CustomerSales = 36
        <EnumDescription("POS Maintenance", "AuditableItem")> _
        POSMaintenance = 37
        <EnumDescription("Day Characteristic", "AuditableItem")> _
        DayCharacteristic = 38
        <EnumDescription("Help Article", "AuditableItem")> _
        HelpArticle = 39
        <EnumDescription("Event Task", "EventTask")> _
        EventTask = 40
        <EnumDescription("Mobile", "AuditableItem")> _
        Mobile = 41
        <EnumDescription("Transfer", "AuditableItem")> _
        Transfer = 42
        <EnumDescription("CloudLink", "AuditableItem")> _
        CloudLink = 43
        ''' <summary>
        ''' This is the highest category value. Because the values from 3 to 44 have no gaps, 45 is
        ''' the next number after the existing ones.
        ''' </summary>
        <EnumDescription("PeriodCloseSalesExclusions", "AuditableItem")> _
        PeriodCloseSalesExclusions = 44
    End Enum

    ''' <summary>
    ''' AuditEventID holds these numbers, so a number must stay fixed once it is in use. Numbers are
    ''' not grouped by region, and a category's events are spread across ranges: Ordering, for
    ''' example, uses 60, 66, 94, 115, 133 and 503. The regions only fold the source. A new member
    ''' needs a number not already used anywhere in this enum, because two members with the same
    ''' number can't be told apart after the cast from AuditEventID.
    ''' </summary>
    Public Enum AuditEvent As Short
#Region "System Administration"
#Region "Attendance"
        ''' <summary>
        ''' Attendance events take 1 to 15 without gaps. An AuditEventID of 1 casts to
        ''' AttendanceCreated, whatever the item's AuditCategoryID holds.
        ''' </summary>
        <EnumDescription("Attendance Record Created")> _
        AttendanceCreated = 1
        <EnumDescription("Attendance Record Updated")> _
        AttendanceUpdated = 2
        <EnumDescription("Attendance Record Deleted")> _
        AttendanceDeleted = 3
        <EnumDescription("Attendance Record Authorised")> _
        AttendanceAuthorised = 4
        <EnumDescription("Attendance Record Unauthorised")> _
        AttendanceUnauthorised = 5
        <EnumDescription("Attendance Shift Started")> _
        AttendanceShiftStarted = 6
        <EnumDescription("Attendance Shift Ended")> _
        AttendanceShiftEnded = 7
        <EnumDescription("Attendance Break Started")> _
        AttendanceBreakStarted = 8
        <EnumDescription("Attendance Break Ended")> _
        AttendanceBreakEnded = 9
        <EnumDescription("Attendance Break Inserted")> _
        AttendanceBreakInserted = 10
        <EnumDescription("Attendance Break Deleted")> _
        AttendanceBreakDeleted = 11
        <EnumDescription("Attendance Break Updated")> _
        AttendanceBreakUpdated = 12
        <EnumDescription("Attendance Processing Error")> _
        AttendanceProcessing = 13
        ''' <summary>
        ''' TipCreated and TipUpdated have no Attendance prefix in their names, but they continue
        ''' this run as 14 and 15 inside the Attendance region.
        ''' </summary>
        <EnumDescription("Attendance Tip Created")> _
        TipCreated = 14
        <EnumDescription("Attendance Tip Updated")> _
        TipUpdated = 15
#End Region
#Region "Data Import"
        ''' <summary>
        ''' The Data Import events start at 26. The Attendance run ends at 15, so the values do not
        ''' follow straight on from one region to the next.
        ''' </summary>
        <EnumDescription("Data Import Event")> _
        DataImportEvent = 26
        <EnumDescription("Data Import Error")> _
        DataImportError = 27
        <EnumDescription("Data Import Warning")> _
        DataImportWarning = 28
#End Region
#Region "System Admin"
        ''' <summary>
        ''' The zone events run from 29 to 34, directly after the Data Import run ends at 28.
        ''' </summary>
        <EnumDescription("Zone Added")> _
        SystemAdminZoneAdded = 29
        <EnumDescription("Zone Updated")> _
        SystemAdminZoneUpdated = 30
        <EnumDescription("Zone Deleted")> _
        SystemAdminZoneDeleted = 31
        <EnumDescription("Entity Zone Added")> _
        SystemAdminEntityZoneAdded = 32
        <EnumDescription("Entity Zone Updated")> _
        SystemAdminEntityZoneUpdated = 33
        <EnumDescription("Entity Zone Deleted")> _
        SystemAdminEntityZoneDeleted = 34
        ''' <summary>
        ''' The System Admin block jumps from 34 to 61 here. Some values in between belong to other
        ''' regions, such as 40 to 43 for Fulfillment and 50 to 55 for Production.
        ''' </summary>
        <EnumDescription("Sales Injected")> _
        SystemAdminSalesInjected = 61
        <EnumDescription("Sales Deleted For Sales Injection")> _
        SystemAdminDeletedForSalesInjection = 62
        <EnumDescription("System Administration Page Acknowledgement")> _
        SystemAdministrationPageAcknowledgement = 63
        <EnumDescription("User Password Updated")> _
        SystemUserPasswordUpdated = 64
        <EnumDescription("Username Updated")> _
        SystemUsernameUpdated = 65

        ''' <summary>
        ''' The employee and security events take 80 to 90 in one unbroken run. Their prefix,
        ''' System, is part of the member name only and has no effect on the value.
        ''' </summary>
        <EnumDescription("Employee Card Number Updated")> _
        SystemEmployeeCardNumberUpdated = 80
        <EnumDescription("Employee Card Number Inserted")> _
        SystemEmployeeCardNumberInserted = 81
        <EnumDescription("Security Group Hierarchy Updated")> _
        SystemSecurityGroupHierarchyUpdated = 82
        <EnumDescription("Employee Terminated")> _
        SystemEmployeeTerminated = 83

        <EnumDescription("Employee Inserted")> _
        SystemEmployeeInserted = 84
        <EnumDescription("Employee Security Group Inserted")> _
        SystemEmployeeSecurityGroupInserted = 85
        <EnumDescription("Employee Security Group Deleted")> _
        SystemEmployeeSecurityGroupDeleted = 86
        <EnumDescription("Employee Job Inserted")> _
        SystemEmployeeJobInserted = 87
        <EnumDescription("Employee Job Deleted")> _
        SystemEmployeeJobDeleted = 88
        <EnumDescription("Employee Job Updated")> _
        SystemEmployeeJobUpdated = 89
        <EnumDescription("Employee Updated")> _
        SystemEmployeeUpdated = 90
        <EnumDescription("Sales Data Deleted")> _
        SystemSalesDataDeleted = 92
        <EnumDescription("Trading Days Generated")> _
        TradingDaysGenerated = 93
        ''' <summary>
        ''' PeriodCloseCompleted is listed under System Admin, away from the Period Close region
        ''' that holds 168 to 170 and others. The region a member sits in has no effect on its value
        ''' or on the category stored with it.
        ''' </summary>
        <EnumDescription("Period Close Completed")> _
        PeriodCloseCompleted = 114

        ''' <summary>
        ''' This run goes 242, 243, 244, 246, 247, 248. The value 245 is taken by
        ''' Loyalty_RewardsBenefitsDeleted in the Loyalty region.
        ''' </summary>
        <EnumDescription("Employee Multi Store User Added")> _
        EmployeeMultiStoreEmployeeAdded = 242
        <EnumDescription("Employee Multi Store User Removed")> _
        EmployeeMultiStoreEmployeeRemoved = 243
        <EnumDescription("User Forgot Password")> _
        UserForgotPassword = 244
        <EnumDescription("User Logon disabled")> _
        UserLogonDisabled = 246
        <EnumDescription("User Logon enabled")> _
        UserLogonEnabled = 247
        <EnumDescription("Permission Changed")> _
        PermissionChanged = 248
        <EnumDescription("Polling Setup Changed")> _
        PollingSetupChanged = 259
        <EnumDescription("Help Desk Script Processed")> _
        HelpDeskScriptProcessed = 304
        ''' <summary>
        ''' UserLogin is 305. It sits among the administration events in the source, but its number
        ''' falls between forecast and help desk values in numeric order.
        ''' </summary>
        <EnumDescription("User Login")> _
        UserLogin = 305
        <EnumDescription("Accounting Configuration - Entity Mapping Deleted")> _
        AccountingConfigurationEntityMappingDeleted = 309
        <EnumDescription("Send to POS")> _
        SendToPOS = 318
#End Region
#Region "Fulfillment"
        ''' <summary>
        ''' The fulfillment events take 40 to 43. AuditCategory.Fulfillment is 5, and the category
        ''' number and the event numbers are not related by any formula.
        ''' </summary>
        <EnumDescription("Fulfillment Order Created")> _
        FulfillmentOrderCreated = 40
        <EnumDescription("Fulfillment Order Updated")> _
        FulfillmentOrderUpdated = 41
        <EnumDescription("Fulfillment Order Item Updated")> _
        FulfillmentOrderItemUpdated = 42
        <EnumDescription("Fulfillment Allocation")> _
        FulfillmentAllocation = 43
#End Region
#Region "Production"
        <EnumDescription("Production Order Created")> _
        ProductionOrderCreated = 50
        <EnumDescription("Production Order Updated")> _
        ProductionOrderUpdated = 51
        ''' <summary>
        ''' ProductionEntryApplied = 55 is listed before 52 to 54. The petty cash events that follow
        ''' sit in the Production region, while AuditCategory has its own member PettyCash = 7.
        ''' </summary>
        <EnumDescription("Production Entry Applied")> _
        ProductionEntryApplied = 55
        <EnumDescription("Petty Cash Created")> _
        PettyCashCreated = 52
        <EnumDescription("Petty Cash Updated")> _
        PettyCashUpdated = 53
        <EnumDescription("Petty Cash Deleted")> _
        PettyCashDeleted = 54

#End Region

#Region "Ordering"
        ''' <summary>
        ''' The transmission success and failure pair are 60 and 115. A pair of related events does
        ''' not need neighbouring numbers, so a lookup cannot infer one value from the other.
        ''' </summary>
        <EnumDescription("Purchase Order Transmission")> _
        PurchaseOrderTransmission = 60
        <EnumDescription("Purchase Order Transmission Failure")> _
        PurchaseOrderTransmissionFailure = 115
        <EnumDescription("Scheduled Order Deletion")> _
        ScheduledOrderDeletion = 66
        <EnumDescription("Scheduled Order Auto Created")> _
        ScheduledOrderAutoCreated = 94
        <EnumDescription("Scheduled Order Auto Received")> _
        ScheduledOrderAutoReceived = 95
        <EnumDescription("Scheduled Order Not Created")> _
        ScheduledOrderNotCreated = 405
#End Region

#Region "Fee Management"
        ''' <summary>
        ''' The fee events take 70 to 78 without gaps: fee, store fee and store concession, each
        ''' with Created, Updated and Deleted in that order.
        ''' </summary>
        <EnumDescription("Fee Created")> _
        FeeCreated = 70
        <EnumDescription("Fee Updated")> _
        FeeUpdated = 71
        <EnumDescription("Fee Deleted")> _
        FeeDeleted = 72
        <EnumDescription("Store Fee Created")> _
        StoreFeeCreated = 73
        <EnumDescription("Store Fee Updated")> _
        StoreFeeUpdated = 74
        <EnumDescription("Store Fee Deleted")> _
        StoreFeeDeleted = 75
        <EnumDescription("Store Concession Created")> _
        StoreConcessionCreated = 76
        <EnumDescription("Store Concession Updated")> _
        StoreConcessionUpdated = 77
        <EnumDescription("Store Concession Deleted")> _
        StoreConcessionDeleted = 78
#End Region

#Region "Inventory"
        ''' <summary>
        ''' InventoryStockCountAuthorised is 79, while Modified and Deleted are 200 and 201. Related
        ''' events are spread across the number range as they were added.
        ''' </summary>
        <EnumDescription("Stock Count Authorised")> _
        InventoryStockCountAuthorised = 79
        <EnumDescription("Stock Count Modified")> _
        InventoryStockCountModified = 200
        <EnumDescription("Stock Count Deleted")> _
        InventoryStockCountDeleted = 201
        <EnumDescription("Entity Item Updated")> _
        InventoryEntityItemUpdated = 91
        <EnumDescription("Entity Item Created")> _
        InventoryEntityItemCreated = 223
        <EnumDescription("Entity Item Cloned")> _
        InventoryEntityItemCloned = 225
        <EnumDescription("Vendor Entity Item Deleted")> _
        VendorEntityItemDeleted = 100
        <EnumDescription("Vendor Entity Item Cloned")> _
        VendorEntityItemCloned = 101
        <EnumDescription("Vendor Entity Item Inserted")> _
        VendorEntityItemInserted = 124
        ''' <summary>
        ''' VendorEntityItemInsertFailed is 363, far from VendorEntityItemInserted at 124. Code that
        ''' groups insert outcomes has to list both values.
        ''' </summary>
        <EnumDescription("Vendor Entity Item Insert Failed")> _
        VendorEntityItemInsertFailed = 363
        <EnumDescription("Vendor Entity Item Reinstated")> _
        VendorEntityItemReinstated = 122
        <EnumDescription("Vendor Entity Item In Use Updated")> _
        VendorEntityItemInUseUpdated = 123
        ''' <summary>
        ''' The entity location events take 158 to 165 without gaps, and InventoryTravelPathCloned
        ''' follows at 166.
        ''' </summary>
        <EnumDescription("Entity Location Added")> _
        EntityLocationAdded = 158
        <EnumDescription("Entity Location Moved")> _
        EntityLocationMoved = 159
        <EnumDescription("Entity Location Deleted")> _
        EntityLocationDeleted = 160
        <EnumDescription("Entity Location Renamed")> _
        EntityLocationRenamed = 161
        <EnumDescription("Entity Location Status Changed")> _
        EntityLocationStatusChanged = 162
        <EnumDescription("Entity Location Item Added")> _
        EntityLocationItemAdded = 163
        <EnumDescription("Entity Location Item Moved")> _
        EntityLocationItemMoved = 164
        <EnumDescription("Entity Location Item Deleted")> _
        EntityLocationItemDeleted = 165
        <EnumDescription("Inventory Travel Path Cloned")> _
        InventoryTravelPathCloned = 166
        <EnumDescription("Store Inventory Cost Updated")> _
        StoreInventoryCostUpdated = 205
        <EnumDescription("Write Off Stock Authorised")> _
        WriteOffStockAuthorised = 206
        <EnumDescription("Vendor Entity Item Price Update")> _
        VendorEntityItemPriceUpdate = 209
        <EnumDescription("Entity Item Class Cost Update")> _
        EntityItemClassCostUpdated = 239
        <EnumDescription("Stock Count Authorisation Failed")> _
        InventoryStockCountAuthorisationFailed = 260
        <EnumDescription("Stock Count Authorisation Succeeded")> _
        InventoryStockCountAuthorisationSucceeded = 261
        <EnumDescription("Stock Count Item Added")> _
        InventoryStockCountItemAdded = 287
        ''' <summary>
        ''' InventoryUpdateError is 450 and VendorItemRuleChange is 460. These are the only
        ''' Inventory region values above 300.
        ''' </summary>
        <EnumDescription("Inventory Update Error")> _
        InventoryUpdateError = 450
        <EnumDescription("Vendor Item Rule Change")> _
        VendorItemRuleChange = 460
#End Region

#Region "Cash Management"
        ''' <summary>
        ''' This is the first of two Cash Management regions. BankingDepositAdjustment,
        ''' ChangeReceiveAdjustment and CashierSettlement, 291 to 293, sit in the second region
        ''' further down.
        ''' </summary>
        <EnumDescription("Banking Deposit Dispatched")> _
        BankingDepositDispatched = 96
        <EnumDescription("CashUp Created")> _
        CashUpCreated = 107
        <EnumDescription("CashUp Deleted")> _
        CashUpDeleted = 108
        <EnumDescription("CashUp Updated")> _
        CashUpUpdated = 109
        <EnumDescription("CashUp Authorisation Failed")> _
        CashUpAuthorisationFailed = 116
        <EnumDescription("CashUp Authorisation Succeeded")> _
        CashUpAuthorisationSucceeded = 117
        <EnumDescription("Starting Float Authorisation Failed")> _
        StartingFloatAuthorisationFailed = 118
        <EnumDescription("Starting Float Authorisation Succeeded")> _
        StartingFloatAuthorisationSucceeded = 119
        <EnumDescription("CashUp Authorisation Override")> _
        CashUpAuthorisationOverride = 152
        <EnumDescription("CashUp Released")> _
        CashUpReleased = 153
        <EnumDescription("Banking Unauthorise")> _
        BankingUnauthorised = 154
        <EnumDescription("Cashup Add Store Float")> _
        CashupAddStoreFloat = 187
        <EnumDescription("Cashup Remove Store Float")> _
        CashupRemoveStoreFloat = 188
        <EnumDescription("Banking Updated")> _
        BankingUpdated = 196
        <EnumDescription("Banking Deposit Variance")> _
        BankingDepositVariance = 207
        <EnumDescription("Banking Witness")> _
        BankingWitness = 208
        <EnumDescription("Banking Deposit Created")> _
        BankingDepositCreated = 262
        <EnumDescription("Banking Authorisation Failed")> _
        BankingAuthorisationFailed = 263
        <EnumDescription("Banking Authorisation Succeeded")> _
        BankingAuthorisationSucceeded = 264
        <EnumDescription("Banking Drop Confirmed")> _
        BankingDropConfirmed = 265
        ''' <summary>
        ''' BankingDropFailed is 403. It is listed beside BankingDropConfirmed at 265, but its value
        ''' sits among the export events numerically.
        ''' </summary>
        <EnumDescription("Banking Drop Failed")> _
        BankingDropFailed = 403
        <EnumDescription("Float Count Authorisation Succeeded")> _
        FloatCountAuthorisationSucceeded = 266
        <EnumDescription("Float Count Authorisation Failed")> _
        FloatCountAuthorisationFailed = 267
        <EnumDescription("Float Count Change Management Authorisation Succeeded")> _
        ChangeManagementAuthorisationSucceeded = 268
        <EnumDescription("Float Count Change Management Authorisation Failed")> _
        ChangeManagementAuthorisationFailed = 269
        <EnumDescription("Banking Skim Authorised")> _
        BankingSkimAuthorised = 286
        <EnumDescription("Cash Audit Manager Authorised")> _
        CashAuditManagerAuthorized = 325
        <EnumDescription("Cash Audit Take Over Manager Authorised")> _
        CashAuditTakeOverManagerAuthorized = 326
#End Region

#Region "Sales Item"
        ''' <summary>
        ''' The sales item events are 97 and 98, just before GenericCostUpdated at 99 in the next
        ''' region.
        ''' </summary>
        <EnumDescription("Sales Item Inserted")> _
        SalesItemInserted = 97
        <EnumDescription("Sales Item Updated")> _
        SalesItemUpdated = 98
#End Region

#Region "Generic Cost"
        <EnumDescription("Generic Cost Updated")> _
        GenericCostUpdated = 99
#End Region

#Region "Inventory"
        ''' <summary>
        ''' This is a second Inventory region. Visual Basic allows a region name to repeat, and
        ''' neither occurrence has any effect on the members inside it.
        ''' </summary>
        <EnumDescription("Closing Stock Generated")> _
        ClosingStockGenerated = 102

        <EnumDescription("Closing Stock Generation Error")> _
        ClosingStockGeneratedError = 103

        <EnumDescription("Process Shipping Note")> _
        ProcessShippingNote = 104

        <EnumDescription("Simple Order Receive")> _
        SimpleOrderReceive = 105

        <EnumDescription("Scheduled Order Receiving Date Extended")> _
        OrderScheduledReceiveDateExtended = 106
#End Region

#Region "LiveLink"
        ''' <summary>
        ''' These two events, 112 and 113, have two related members, 229 and 230, in a later region
        ''' with the same name.
        ''' </summary>
        <EnumDescription("LiveLink Activation Information")> _
        LiveLinkActivationInformation = 112
        <EnumDescription("LiveLink Activation Error")> _
        LiveLinkActivationError = 113
#End Region
#Region "Dashboard"
        <EnumDescription("Dashboard Deleted")> _
        DashboardDeleted = 120
        <EnumDescription("Dashboard Created")> _
        DashboardCreated = 121
#End Region

#Region "Configuration Manager"
        ''' <summary>
        ''' The configuration events take 125 to 130, and Configuration_SettingDefaultValueChanged
        ''' follows later at 173, between the System Rule values 172 and 174.
        ''' </summary>
        <EnumDescription("Template Added")> _
        Configuration_TemplateAdded = 125
        <EnumDescription("Setting Added to Template")> _
        Configuration_SettingAddedToTemplate = 126
        <EnumDescription("Setting Removed from Template")> _
        Configuration_SettingRemovedFromTemplate = 127
        <EnumDescription("Setting Value Changed")> _
        Configuration_SettingValueChanged = 128
        <EnumDescription("Setting Template Assigned to Store")> _
        Configuration_SettingTemplateAssignedToStore = 129
        <EnumDescription("Setting Template Removed from Store")> _
        Configuration_SettingTemplateRemovedFromStore = 130
        <EnumDescription("Setting Default Value Changed")> _
        Configuration_SettingDefaultValueChanged = 173
#End Region


#Region "System"
        ''' <summary>
        ''' The unused-item events come in two pairs, 110 and 111, then 131 and 132, all inside the
        ''' outer System Administration region.
        ''' </summary>
        <EnumDescription("Remove Unused Items Task")> _
        RemoveUnusedItems = 110
        <EnumDescription("Remove Unused Items Task Error")> _
        RemoveUnusedItemsError = 111
        <EnumDescription("Remove Unused Items - Item Inactive ")> _
        RemoveUnusedItems_ItemInactive = 131
        <EnumDescription("Remove Unused Items - VendorCode Discontinued ")> _
        RemoveUnusedItems_VendorCodeDiscontinued = 132
#End Region

#End Region

#Region "Ordering"
        ''' <summary>
        ''' The Ordering events here take 133 to 143 without gaps. This Ordering region is separate
        ''' from the earlier one that holds 60, 66, 94, 95, 115 and 405.
        ''' </summary>
        <EnumDescription("Item Added To Invoiced Order")> _
        Ordering_ItemAddedToInvoicedOrder = 133
        <EnumDescription("Purchase Order Created")> _
        Ordering_PurchaseOrderCreated = 134
        <EnumDescription("Purchase Order Authorised")> _
        Ordering_PurchaseOrderAuthorised = 135
        <EnumDescription("Purchase Order Cancelled")> _
        Ordering_PurchaseOrderCancelled = 136
        <EnumDescription("Purchase Order Add New Item Update")> _
        Ordering_PurchaseOrderAddNewItemUpdate = 137
        <EnumDescription("Purchase Order Change The Apply Date")> _
        Ordering_PurchaseOrderChangeTheApplyDate = 138
        <EnumDescription("Purchase Order Return")> _
        Ordering_PurchaseOrderReturn = 139
        <EnumDescription("Purchase Order Received")> _
        Ordering_PurchaseOrderReceived = 140
        <EnumDescription("Purchase Order EMailed To Vendor")> _
        Ordering_PurchaseOrderEMailedToVendor = 141
        <EnumDescription("Purchase Order Electronically Transmitted To Vendor")> _
        Ordering_PurchaseOrderElectronicallyTransmittedToVendor = 142
        <EnumDescription("Purchase Order Correct Receive For Invoiced Order")> _
        Ordering_CorrectReceiveForInvoicedOrder = 143
        <EnumDescription("Purchase Order Cancelled")> _
        Ordering_PurchaseOrderCreatedFailure = 144
        ''' <summary>
        ''' SyncOnOrderQty is 189 and has no Ordering_ prefix in its name, though it sits in this
        ''' region.
        ''' </summary>
        <EnumDescription("Purchase Order Sync On Order Quantity")> _
        SyncOnOrderQty = 189
        <EnumDescription("Purchase Order Detail Created")> _
        Ordering_PurchaseOrderDetailCreated = 270
        <EnumDescription("Purchase Order Detail Received Update")> _
        Ordering_PurchaseOrderDetailUpdateReceived = 271
        <EnumDescription("Purchase Order Detail Updated")> _
        Ordering_PurchaseOrderDetailUpdated = 272
        <EnumDescription("Purchase Order Detail Deleted")> _
        Ordering_PurchaseOrderDetailDeleted = 273
        <EnumDescription("Purchase Order Credit Note Reverse")> _
        Ordering_PurchaseOrderCreditNoteReverse = 283
        <EnumDescription("Order Publish Export Event")> _
        Ordering_PublishExportEvent = 320
        ''' <summary>
        ''' Worked example: an item with AuditCategoryID 8 and AuditEventID 503 has
        ''' AuditCategoryType cast 8 to Ordering and AuditEventType cast 503 to this member,
        ''' Ordering_ItemAllocationStopped.
        ''' </summary>
        <EnumDescription("Order Allocation Stopped")> _
        Ordering_ItemAllocationStopped = 503
        ''' <summary>
        ''' The allocation events run 503, 532 and 533. The values between them, 504 to 531, are
        ''' used by the Period Close section events.
        ''' </summary>
        <EnumDescription("Order Allocation Deleted")> _
        Ordering_ItemAllocationDeleted = 532
        <EnumDescription("Order Allocation Updated")> _
        Ordering_ItemAllocationUpdated = 533
#End Region

#Region "Workflow"
        <EnumDescription("Workflow Started")> _
        Workflow_WorkflowStarted = 144
        ''' <summary>
        ''' The workflow task events take 145 to 151 without gaps, from Workflow_TaskStarted to
        ''' Workflow_TaskError.
        ''' </summary>
        <EnumDescription("Task Started")> _
        Workflow_TaskStarted = 145
        <EnumDescription("Task Completed")> _
        Workflow_TaskCompleted = 146
        <EnumDescription("Workflow Completed")> _
        Workflow_WorkflowCompleted = 147
        <EnumDescription("Task Override")> _
        Workflow_TaskOverride = 148
        <EnumDescription("Task Rollback")> _
        Workflow_TaskRollback = 149
        <EnumDescription("Task Mark As Complete")> _
        Workflow_TaskMarkAsComplete = 150
        <EnumDescription("Task Error")> _
        Workflow_TaskError = 151
        ''' <summary>
        ''' Workflow_Rollback is 69, a different member from Workflow_TaskRollback at 149. One
        ''' covers the workflow and the other a single task.
        ''' </summary>
        <EnumDescription("Workflow Rollback")> _
        Workflow_Rollback = 69
        ''' <summary>
        ''' The budget maintenance events, 155 to 157, sit in the Workflow region, but their names
        ''' carry their own BudgetMaintenance_ prefix.
        ''' </summary>
        <EnumDescription("Delete Budget")> _
        BudgetMaintenance_DeleteBudget = 155
        <EnumDescription("import Budget")> _
        BudgetMaintenance_ImportBudget = 156
        <EnumDescription("Transfer Budget")> _
        BudgetMaintenance_TransferBudget = 157
#End Region

#Region "Loyalty"
        ''' <summary>
        ''' The Loyalty events are scattered between 67 and 324. Code that needs every loyalty event
        ''' has to list the members rather than a numeric range.
        ''' </summary>
        <EnumDescription("Adjust Loyalty Points")> _
        Loyalty_AdjustLoyaltyPoints = 167
        <EnumDescription("Add Loyalty Benefits")> _
        Loyalty_AddLoyaltyBenefits = 190
        <EnumDescription("Batch Cards Activations")> _
        Loyalty_BatchCardsActivations = 195
        <EnumDescription("Loyalty Benefit Redemption")> _
        Loyalty_BenefitRedemption = 210
        <EnumDescription("Loyalty Process Stored Value")> _
        Loyalty_ProcessStoredValue = 227
        <EnumDescription("Loyalty Benefits Refunded")> _
        Loyalty_BenefitsRefunded = 236
        <EnumDescription("Customer store changed")> _
        CustomerStoreChanged = 237
        <EnumDescription("Loyalty Moved Card")> _
        Loyalty_MovedCard = 238
        ''' <summary>
        ''' Loyalty_ManualAdjustPendingCounter at 67 and Loyalty_SchemeBenefitUpdated at 68 sit in
        ''' the low range, among the Ordering and Workflow values 66 and 69.
        ''' </summary>
        <EnumDescription("Loyalty Manually Adjust Pending Counter")> _
        Loyalty_ManualAdjustPendingCounter = 67
        <EnumDescription("Loyalty Card Reactivated")> _
        Loyalty_CardReactivated = 240
        <EnumDescription("Loyalty Rewards Benefit Deleted")> _
        Loyalty_RewardsBenefitsDeleted = 245
        <EnumDescription("Loyalty Campaign Rule Update")> _
        Loyalty_CampaignRuleUpdate = 284
        <EnumDescription("Loyalty Benefit Allocation Applied")> _
        Loyalty_BenefitAllocationApplied = 285
        <EnumDescription("Loyalty Benefit Allocation Scheduled")> _
        Loyalty_BenefitAllocationScheduled = 310
        <EnumDescription("Loyalty Benefit Allocation Created")> _
        Loyalty_BenefitAllocationCreated = 312
        <EnumDescription("Loyalty Benefit Allocation Deleted")> _
        Loyalty_BenefitAllocationDeleted = 313
        <EnumDescription("Loyalty Benefit Allocation Type Update")> _
        Loyalty_UpdateBenefitAllocationType = 314
        <EnumDescription("Loyalty Benefit Reward Offer Updated")> _
        Loyalty_UpdateBenefitRewardOfferId = 315
        <EnumDescription("Loyalty Card Status Changed")> _
        Loyalty_CardStatusChanged = 294
        <EnumDescription("Customer Referral Added")> _
        Loyalty_CustomerRefrerralAdded = 299
        <EnumDescription("Customer Referral Deleted")> _
        Loyalty_CustomerRefrerralDeleted = 300
        <EnumDescription("Campaign Updated")> _
        Loyalty_RewardOfferUpdated = 303
        <EnumDescription("Scheme Benefit Updated")> _
        Loyalty_SchemeBenefitUpdated = 68
        <EnumDescription("Loyalty Benefit Transfer Initialised")> _
        Loyalty_BenefitTransferInitialised = 321
        <EnumDescription("Loyalty Benefit Transferred")> _
        Loyalty_BenefitTransferAccepted = 322
        <EnumDescription("Loyalty Benefit Transferred")> _
        Loyalty_BenefitTransferRevoked = 323
        <EnumDescription("Loyalty Benefit Transferred")> _
        Loyalty_BenefitTransferRejected = 324
#End Region

#Region "Period Close"
        ''' <summary>
        ''' The Period Close events are 168 to 170, 228, 316, 317 and 251, with PeriodCloseCompleted
        ''' at 114 in the System Admin region.
        ''' </summary>
        <EnumDescription("Period Close Event")> _
        PeriodCloseEvent = 168
        <EnumDescription("Period Close Error")> _
        PeriodCloseError = 169
        <EnumDescription("Period Close Warning")> _
        PeriodCloseWarning = 170
        <EnumDescription("Period Close Validation Status Updated")> _
        PeriodCloseValidationStatusUpdated = 228
        <EnumDescription("Period Close Unlock")> _
        PeriodCloseUnlock = 316
        <EnumDescription("Period Close Lock")> _
        PeriodCloseLock = 317
        <EnumDescription("Data Assurance Period Override")> _
        DataAssurancePeriodOverride = 251

        ''' <summary>
        ''' The section events run from 504 to 531 without gaps. Each name is Section, then an
        ''' action such as Completed, Modified, Requested or SentTo, then an underscore and the
        ''' section.
        ''' </summary>
        <EnumDescription("Giveaways Completed")> _
        SectionCompleted_Giveaways = 504
        <EnumDescription("Supplier Invoices Completed")> _
        SectionCompleted_SupplierInvoices = 505
        <EnumDescription("Expenses To Be Transferred Modified")> _
        SectionModified_ExpenseTransfer = 506
        <EnumDescription("Expenses To Be Transferred Completed")> _
        SectionCompleted_ExpenseTransfer = 507
        <EnumDescription("Expenses To Be Transferred Sent To QUAREBEX")> _
        SectionSentToQUAREBEX_ExpenseTransfer = 508
        <EnumDescription("Unpaid Expenses Modified")> _
        SectionModified_ExpenseUnpaid = 509
        <EnumDescription("Unpaid Expenses Completed")> _
        SectionCompleted_ExpenseUnpaid = 510
        <EnumDescription("Unpaid Expenses Sent To QUAREBEX")> _
        SectionSentToQUAREBEX_ExpenseUnpaid = 511
        <EnumDescription("Utility Payments Modified")> _
        SectionModified_UtilityPayment = 512
        <EnumDescription("Utility Payments Completed")> _
        SectionCompleted_UtilityPayment = 513
        <EnumDescription("Comments Modified")> _
        SectionModified_Comments = 514
        <EnumDescription("Comments Completed")> _
        SectionCompleted_Comments = 515
        <EnumDescription("Comments Sent To QUAREBEX")> _
        SectionSentToQUAREBEX_Comments = 516
        <EnumDescription("Wage Accrual Modified")> _
        SectionModified_WageAccrual = 517
        <EnumDescription("Wage Accrual Completed")> _
        SectionCompleted_WageAccrual = 518
        <EnumDescription("Wage Accrual Sent To QUAREBEX")> _
        SectionSentToQUAREBEX_WageAccrual = 519
        <EnumDescription("Refills Modified")> _
        SectionModified_Refills = 520
        <EnumDescription("Refills Completed")> _
        SectionCompleted_Refills = 521
        <EnumDescription("Refills Sent to QUAREBEX")> _
        SectionSentToQUAREBEX_Refills = 522
        <EnumDescription("Accruals And Reversals Modified")> _
        SectionModified_AccrualsReversals = 523
        <EnumDescription("Accruals And Reversals Completed")> _
        SectionCompleted_AccrualsReversals = 524
        <EnumDescription("Accruals And Reversals Sent To QUAREBEX")> _
        SectionSentToQUAREBEX_AccrualsReversals = 525
        <EnumDescription("Reports Completed")> _
        SectionCompleted_Reports = 526
        <EnumDescription("Utility Payments Requested from QUAREBEX")> _
        SectionRequested_UtilityPayment = 527
        <EnumDescription("Supplier Invoices Requested from QUAREBEX")> _
        SectionRequested_SupplierInvoices = 528
        <EnumDescription("Utility Payments Sent To QUAREBEX")> _
        SectionSentToQUAREBEX_UtilityPayment = 529
        <EnumDescription("Error Sending End Of Month data To QUAREBEX")> _
        SectionSentToQUAREBEX_Error = 530
        <EnumDescription("Error Requesting End Of Month data From QUAREBEX")> _
        SectionRequestedFromQUAREBEX_Error = 531
        ''' <summary>
        ''' DataRequestedFromQUAREBEX_SalesExclusions is 537, after 532 and 533, which the Ordering
        ''' allocation events use.
        ''' </summary>
        <EnumDescription("Requested Sales Exclusions Data from QUAREBEX")> _
        DataRequestedFromQUAREBEX_SalesExclusions = 537
#End Region

#Region "System Rule"
        ''' <summary>
        ''' The rule events are 171 and 172, and the labour plan ruleset link events take 252 to 257
        ''' in insert, update and delete order, entity first and then employee.
        ''' </summary>
        <EnumDescription("Rule Created")> _
        SystemRule_RuleCreated = 171
        <EnumDescription("Rule Updated")> _
        SystemRule_RuleUpdated = 172
        <EnumDescription("Labour Plan Entity Ruleset Link Inserted")> _
        LabourPlanEntityRuleSetLinkInserted = 252
        <EnumDescription("Labour Plan Entity Ruleset Link Updated")> _
        LabourPlanEntityRuleSetLinkUpdated = 253
        <EnumDescription("Labour Plan Entity Ruleset Link Deleted")> _
        LabourPlanEntityRuleSetLinkDeleted = 254
        <EnumDescription("Labour Plan Employee Ruleset Link Inserted")> _
        LabourPlanEmployeeRuleSetLinkInserted = 255
        <EnumDescription("Labour Plan Employee Ruleset Link Updated")> _
        LabourPlanEmployeeRuleSetLinkUpdated = 256
        <EnumDescription("Labour Plan Employee Ruleset Link Deleted")> _
        LabourPlanEmployeeRuleSetLinkDeleted = 257
#End Region

#Region "Sales Adjustment"
        ''' <summary>
        ''' The sales adjustment events take 174 to 176. The other events in this region are 250,
        ''' 280, 281 and 296.
        ''' </summary>
        <EnumDescription("Adjustment Added")> _
        SalesAdjustmentCreated = 174
        <EnumDescription("Adjustment Updated")> _
        SalesAdjustmentUpdated = 175
        <EnumDescription("Adjustment Deleted")> _
        SalesAdjustmentDeleted = 176
        <EnumDescription("Sales Injected")> _
        SalesInjected = 250
        <EnumDescription("Sales Summary Authorised")> _
        SalesSummaryAuthorised = 280
        <EnumDescription("Sales Summary Unauthorised")> _
        SalesSummaryUnauthorised = 281
        <EnumDescription("Non polled sales updated")> _
        NonPolledSalesUpdated = 296
#End Region

#Region "Fuel Management"
        ''' <summary>
        ''' The fuel events take 177 to 186 without gaps: events and configuration with Added,
        ''' Updated and Deleted, then tank and meter reconciliation with Authorized and
        ''' Un-Authorized.
        ''' </summary>
        <EnumDescription("Fuel Event Added")> _
        FuelEventAdded = 177
        <EnumDescription("Fuel Event Updated")> _
        FuelEventUpdated = 178
        <EnumDescription("Fuel Event Deleted")> _
        FuelEventDeleted = 179
        <EnumDescription("Fuel Config Added")> _
        FuelConfigAdded = 180
        <EnumDescription("Fuel Cofnig Updated")> _
        FuelConfigUpdated = 181
        <EnumDescription("Fuel Config Deleted")> _
        FuelConfigDeleted = 182
        <EnumDescription("Fuel Tank Recon Authorized")> _
        FuelTankReconAuthorized = 183
        <EnumDescription("Fuel Tank Recon Un-Authorized")> _
        FuelTankReconUnAuthorized = 184
        <EnumDescription("Fuel Meter Recon Authorized")> _
        FuelMeterReconAuthorized = 185
        <EnumDescription("Fuel Meter Recon Un-Authorized")> _
        FuelMeterReconUnAuthorized = 186
#End Region

#Region "Web Service Call"
        ''' <summary>
        ''' WebServiceCalled is the only event in its region and matches the WebServiceCalls
        ''' category, 23.
        ''' </summary>
        <EnumDescription("Web Service Called")> _
        WebServiceCalled = 191
#End Region

#Region "Forecast Adjustment"
        ''' <summary>
        ''' The forecast adjustment events begin at 192. Later forecast events sit at 295, 306 to
        ''' 308, 337 to 339 and 355 to 360.
        ''' </summary>
        <EnumDescription("Forecast Adjustment Created")> _
        ForecastAdjustmentCreated = 192
        <EnumDescription("Forecast Adjustment Updated")> _
        ForecastAdjustmentUpdated = 193
        <EnumDescription("Forecast Adjustment Deleted")> _
        ForecastAdjustmentDeleted = 194
        <EnumDescription("Forecast Cache Updated")> _
        ForecastCacheUpdated = 295
        <EnumDescription("Forecast Adjustment Process Started")> _
        ForecastAdjustmentProcessStarted = 306
        <EnumDescription("Forecast Adjustment Process Completed")> _
        ForecastAdjustmentProcessCompleted = 307
        <EnumDescription("Forecast Adjustment Process Canceled")> _
        ForecastAdjustmentProcessCanceled = 308
        <EnumDescription("Forecast Generation Complete")> _
        ForecastGenerationComplete = 337
        <EnumDescription("Forecast Generation Error")> _
        ForecastGenerationError = 338
        <EnumDescription("Forecast Status Message Queued")> _
        ForecastStatusMessageQueued = 339
        <EnumDescription("Forecast Status Message Skipped")> _
        ForecastStatusMessageSkipped = 360
        <EnumDescription("Forecast Promotion Created")> _
        ForecastPromotionCreated = 355
        <EnumDescription("Forecast Promotion Updated")> _
        ForecastPromotionUpdated = 356
        <EnumDescription("Forecast Promotion Deleted")> _
        ForecastPromotionDeleted = 357
        <EnumDescription("Forecast ReadOnlyFlag Updated")> _
        ForecastReadOnlyFlagUpdated = 358
        <EnumDescription("Forecast Import")> _
        ForecastImport = 359
#End Region

#Region "Calendar"
        ''' <summary>
        ''' The calendar events take 197 to 199 and match the Calendar category, 25.
        ''' </summary>
        <EnumDescription("Calendar Item Inserted")> _
        CalendarItemInserted = 197
        <EnumDescription("Calendar Item Edited")> _
        CalendarItemEdited = 198
        <EnumDescription("Calendar Item Deleted")> _
        CalendarItemDeleted = 199
#End Region

#Region "Invoice Reconciliation"
        ''' <summary>
        ''' The invoice reconciliation events take 202 to 204 and match the InvoiceReconciliation
        ''' category, 26.
        ''' </summary>
        <EnumDescription("Invoice Reconciliation Inserted")> _
        InvoiceReconciliationInserted = 202
        <EnumDescription("Invoice Reconciliation Updated")> _
        InvoiceReconciliationUpdated = 203
        <EnumDescription("Invoice Reconciliation Deleted")> _
        InvoiceReconciliationDeleted = 204
#End Region

#Region "Credit Memo"
        ''' <summary>
        ''' The credit memo events take 211 to 222 without gaps, in four groups of Inserted, Updated
        ''' and Deleted: memo, detail, communication and type.
        ''' </summary>
        <EnumDescription("Credit Memo Inserted")> _
        CreditMemoInserted = 211
        <EnumDescription("Credit Memo Updated")> _
        CreditMemoUpdated = 212
        <EnumDescription("Credit Memo Deleted")> _
        CreditMemoDeleted = 213
        <EnumDescription("Credit Memo Detail Inserted")> _
        CreditMemoDetailInserted = 214
        <EnumDescription("Credit Memo Detail Updated")> _
        CreditMemoDetailUpdated = 215
        <EnumDescription("Credit Memo Detail Deleted")> _
        CreditMemoDetailDeleted = 216
        <EnumDescription("Credit Memo Communication Inserted")> _
        CreditMemoCommunicationInserted = 217
        <EnumDescription("Credit Memo Communication Updated")> _
        CreditMemoCommunicationUpdated = 218
        <EnumDescription("Credit Memo Communication Deleted")> _
        CreditMemoCommunicationDeleted = 219
        <EnumDescription("Credit Memo Type Inserted")> _
        CreditMemoTypeInserted = 220
        <EnumDescription("Credit Memo Type Updated")> _
        CreditMemoTypeUpdated = 221
        <EnumDescription("Credit Memo Type Deleted")> _
        CreditMemoTypeDeleted = 222
#End Region

#Region "Entity Sales Item"
        ''' <summary>
        ''' EntitySalesItemCloned at 224 is the only member in its region. It sits between
        ''' InventoryEntityItemCreated at 223 and InventoryEntityItemCloned at 225.
        ''' </summary>
        <EnumDescription("Entity Sales Item Cloned")> _
        EntitySalesItemCloned = 224
#End Region

#Region "Vendor"
        ''' <summary>
        ''' VendorEntityCloned at 226 is the only member in its region, matching the Vendor
        ''' category, 29.
        ''' </summary>
        <EnumDescription("Vendor Entity Cloned")> _
        VendorEntityCloned = 226
#End Region

#Region "LiveLink"
        ''' <summary>
        ''' The connection events are 229 and 230, the later pair for the region name used earlier
        ''' by 112 and 113.
        ''' </summary>
        <EnumDescription("LiveLink Connection Available")> _
        LiveLinkConnectionAvailable = 229
        <EnumDescription("LiveLink Connection Unavailable")> _
        LiveLinkConnectionUnavailable = 230
#End Region

#Region "OfflineClient"
        ''' <summary>
        ''' The offline cash manager events take 231 to 235 without gaps and match the OfflineClient
        ''' category, 30.
        ''' </summary>
        <EnumDescription("Offline Cash Manager Launched")> _
        OfflineCashManagerLaunched = 231
        <EnumDescription("Offline Cash Manager Forced Offline")> _
        OfflineCashManagerForcedOffline = 232
        <EnumDescription("Offline Cash Manager Offline Session Extended")> _
        OfflineCashManagerOfflineSessionExtended = 233
        <EnumDescription("Offline Cash Manager Available")> _
        OfflineCashManagerAvailable = 234
        <EnumDescription("Offline Cash Manager Unavailable")> _
        OfflineCashManagerUnavailable = 235
#End Region

#Region "Daily Stock Balance"
        ''' <summary>
        ''' The daily stock balance events are 241 and 249, separated by the employee and user
        ''' events from 242 to 248.
        ''' </summary>
        <EnumDescription("Reset Daily Stock Balance")> _
        ResetDailyStockBalance = 241
        <EnumDescription("Block Daily Stock Balance")> _
        BlockDailyStockBalance = 249
#End Region

#Region "Transfer"
        ''' <summary>
        ''' The other Transfer events use 600 to 603, well away from this one at 258, which shows
        ''' that a category's numbers need not be contiguous.
        ''' </summary>
        <EnumDescription("Delete open transfer automatically")> _
        DeleteOpenTransferAutomatic = 258
        <EnumDescription("Transfer Partially Declined")> _
        Transfer_Partially_Declined = 600
        <EnumDescription("Transfer Partially Received")> _
        Transfer_Partially_Received = 601
        <EnumDescription("Transfer Fully Received")> _
        Transfer_Full_Receive = 602
        <EnumDescription("Transfer Fully Declined")> _
        Transfer_Full_Decline = 603
#End Region

#Region "Gift Card"
        ''' <summary>
        ''' The gift card events take 274 to 279. AuditCategory has no gift card member, so this
        ''' enum does not fix which category number is stored with them.
        ''' </summary>
        <EnumDescription("Add Gift Card")> _
        GiftCardAdd = 274
        <EnumDescription("Edit Gift Card")> _
        GiftCardUpdate = 275
        <EnumDescription("Gift Card Error No Scheme For Entity")> _
        GiftCardNoSchemeForEntity = 276
        <EnumDescription("Gift Card Error Wrong Scheme")> _
        GiftCardWrongScheme = 277
        <EnumDescription("Gift Card Error Already Exists")> _
        GiftCardAlreadyExists = 278
        <EnumDescription("Gift Card Error Failed")> _
        GiftCardFailed = 279
#End Region

        ''' <summary>
        ''' This is a separate member from AuditCategory.ARTSExport (32). The two enums are distinct
        ''' types, so the shared name does not clash.
        ''' </summary>
        <EnumDescription("ARTSExport Log")> _
        ARTSExport = 282

#Region "Recipe"
        ''' <summary>
        ''' The recipe events take 288 to 290, and AuditCategory.Recipes is 33.
        ''' </summary>
        <EnumDescription("Recipe Additions")> _
        RecipeAdditions = 288
        <EnumDescription("Recipe Deletions")> _
        RecipeDeletions = 289
        <EnumDescription("Recipe Changes")> _
        RecipeChanges = 290
#End Region

#Region "Cash Management"
        ''' <summary>
        ''' This is the second Cash Management region, 291 to 293. The repeated region name has no
        ''' effect on these values.
        ''' </summary>
        <EnumDescription("Banking Deposit Adjustment")> _
        BankingDepositAdjustment = 291
        <EnumDescription("Change Receive Adjustment")> _
        ChangeReceiveAdjustment = 292
        <EnumDescription("Cashier Settlement")> _
        CashierSettlement = 293
#End Region

#Region "ExportsGeneral"
        ''' <summary>
        ''' The export events are 297, 298, 340, 371 to 373, 400 to 402 and 404. They are not one
        ''' contiguous range.
        ''' </summary>
        <EnumDescription("ExportSucceeded")> _
        ExportSucceeded = 297
        <EnumDescription("ExportFailed")> _
        ExportFailed = 298
        <EnumDescription("ExportHighWatermarkUpdated")> _
        ExportHighWatermarkUpdated = 340
        <EnumDescription("ExportSkipped")> _
        ExportSkipped = 371
        <EnumDescription("ExportOverwritten")> _
        ExportOverwritten = 372
        <EnumDescription("ExportMovedToReadyFolder")> _
        ExportMovedToReadyFolder = 373
        <EnumDescription("ExportArchived")> _
        ExportArchived = 400
        <EnumDescription("ExportArchiveSkipped")> _
        ExportArchiveSkipped = 401
        <EnumDescription("ExportArchiveFailed")> _
        ExportArchiveFailed = 402
        ''' <summary>
        ''' RaiseQueueEventFailed is 404. It sits between ExportArchiveFailed at 402 and
        ''' ScheduledOrderNotCreated at 405, with BankingDropFailed at 403.
        ''' </summary>
        <EnumDescription("RaiseQueueEventFailed")> _
        RaiseQueueEventFailed = 404

#End Region

#Region "Absence Reason"
        ''' <summary>
        ''' The absence reason events are 301 and 302. AuditCategory has no absence member.
        ''' </summary>
        <EnumDescription("Absence Reason Created")> _
        AbsenceReasonCreated = 301
        <EnumDescription("Absence Reason Updated")> _
        AbsenceReasonUpdated = 302
#End Region

#Region "Customer Sales"
        ''' <summary>
        ''' The customer sales events are 311, 319, 391, 392, 395 and 396.
        ''' AuditCategory.CustomerSales is 36.
        ''' </summary>
        <EnumDescription("Customer Sales Partially Refunded")> _
        CustomerSalesPartialRefund = 311
        <EnumDescription("Customer Sales Refund Error")> _
        CustomerSalesRefundError = 319
        <EnumDescription("Customer Sales Generic Error")> _
        CustomerSalesGenericError = 391
        <EnumDescription("Customer Sales Saved")> _
        CustomerSalesSaved = 392
        <EnumDescription("Customer Sales Invoice(s) Saved")> _
        CustomerSalesInvoicesSaved = 395
        <EnumDescription("Customer Sales Allocation Reversed")> _
        CustomerSalesAllocationReversed = 396
#End Region

#Region "Customer Configuration"
        ''' <summary>
        ''' The customer configuration events take 410 to 417 without gaps: customers first, then
        ''' offsite sales locations.
        ''' </summary>
        <EnumDescription("Customer Added")> _
        CustomerAdded = 410
        <EnumDescription("Customer Updated")> _
        CustomerUpdated = 411
        <EnumDescription("Customer Status Change")> _
        CustomerStatusChanged = 412
        <EnumDescription("Customer Sale Uncollectible")> _
        CustomerSaleUncollectible = 413
        <EnumDescription("Customer Credit Added")> _
        CustomerCreditAdded = 414
        <EnumDescription("Offsite Sales Location Added")> _
        OffsiteSalesLocationAdded = 415
        <EnumDescription("Offsite Sales Location Updated")> _
        OffsiteSalesLocationUpdated = 416
        <EnumDescription("Offsite Sales Location Status Change")> _
        OffsiteSalesLocationStatusChanged = 417
#End Region

#Region "List Option"
        ''' <summary>
        ''' The list option events take 500 to 502, just below the allocation and section events
        ''' that start at 503.
        ''' </summary>
        <EnumDescription("List Option Created")> _
        ConfigurableListOptionCreated = 500
        <EnumDescription("List Option Activated")> _
        ConfigurableListOptionActivated = 501
        <EnumDescription("List Option DeActivated")> _
        ConfigurableListOptionDeActivated = 502
#End Region


        ''' <summary>
        ''' RESTServiceError at 350 sits outside any region. Regions do not affect members, so it
        ''' behaves like every other member.
        ''' </summary>
        <EnumDescription("REST Service Error")> _
        RESTServiceError = 350

#Region "System Admin"
        ''' <summary>
        ''' These two events, 361 and 362, sit in a second System Admin region, apart from the first
        ''' one near the top of the enum.
        ''' </summary>
        <EnumDescription("Redis is not available")> _
        SystemAdmin_RedisIsNotAvailable = 361
        <EnumDescription("Table Partition Maintenance")> _
        TablePartitionMaintenance = 362
#End Region

    End Enum

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create the object, and Empty also
    ''' builds its instance through it.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' This constructor sets the fields directly, so no setter runs and _items stays Nothing until
    ''' Items is first read. The arguments follow the same order as _fieldInfo.
    ''' </summary>
    Public Sub New(ByVal auditID As Int64, _
                   ByVal auditDateTime As System.DateTime, _
                   ByVal auditCategoryID As Int16, _
                   ByVal auditEventID As Int16, _
                   ByVal auditTitle As String, _
                   ByVal auditDetails As String, _
                   ByVal userName As String, _
                   ByVal fullName As String, _
                   ByVal userEntityID As Integer, _
                   ByVal userEntity As String, _
                   ByVal eventEntityID As Integer, _
                   ByVal eventEntity As String, _
                   ByVal eventEntityLocalDateTime As DateTime, _
                   ByVal sourceIP As String, _
                   ByVal hasChildren As Boolean)

        ' No checks run on the arguments. MinValue markers, Nothing strings and numbers with no
        ' enum member are stored exactly as passed, so this constructor can build an item that
        ' matches Empty field for field.
        _auditID = auditID
        _auditDateTime = auditDateTime
        ' The category and event are stored separately. For example, passing 8 and 134 gives an
        ' item whose AuditCategoryType converts 8 to Ordering and whose AuditEventType converts
        ' 134 to Ordering_PurchaseOrderCreated.
        _auditCategoryID = auditCategoryID
        _auditEventID = auditEventID
        _auditTitle = auditTitle
        _auditDetails = auditDetails
        ' A Nothing userName or fullName stays Nothing here. This constructor does not replace
        ' Nothing with String.Empty the way the dictionary constructor's fallbacks do.
        _userName = userName
        _fullName = fullName
        _userEntityID = userEntityID
        _userEntity = userEntity
        _eventEntityID = eventEntityID
        _eventEntity = eventEntity
        ' eventEntityLocalDateTime is the thirteenth argument, right after eventEntity, matching
        ' the thirteenth _fieldInfo entry and the thirteenth key added in Items.
        _eventEntityLocalDateTime = eventEntityLocalDateTime
        _sourceIP = sourceIP
        ' hasChildren comes last, as in _fieldInfo. Because these assignments bypass the setters,
        ' the first read of Items builds the dictionary from exactly these values.
        _hasChildren = hasChildren
    End Sub

    ''' <summary>
    ''' Create a new audit item from a data reader.
    ''' </summary>
    ''' <param name="reader">Reader containing the audit item data.</param>
    ''' <param name="closeAfterRead">Optional parameter allowing the reader to be closed after reading from it - default is true.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Fields are assigned directly rather than through the properties, so building the item
        ' never touches _items. The MinValue fallbacks are the same markers Empty uses for an
        ' absent value, so a row without AuditID yields the same AuditID as Empty.
        _auditID = MxDataUtility.TryGetValueFromReader(reader, "AuditID", Int64.MinValue)
        ' MxConstants.DATETIME_NULL is the no-date marker shared with Empty and the dictionary
        ' constructor. Test an unset date against that constant.
        _auditDateTime = MxDataUtility.TryGetValueFromReader(reader, "AuditDateTime", MxConstants.DATETIME_NULL)
        ' This constructor never calls reader.Read, so the caller must already have moved the
        ' reader onto the row. Every value comes from that current row only.
        _auditCategoryID = MxDataUtility.TryGetValueFromReader(reader, "AuditCategoryID", Int16.MinValue)
        ' A row without an AuditEventID column gives -32768, which no AuditEvent member uses, so
        ' AuditEventType converts an undefined value for such an item.
        _auditEventID = MxDataUtility.TryGetValueFromReader(reader, "AuditEventID", Int16.MinValue)
        ' Nothing is cast to String so the call is resolved with a String fallback; a bare Nothing
        ' would not fix the fallback's type. For string columns this constructor falls back to
        ' Nothing, while the dictionary constructor and Empty use String.Empty. A reader-built
        ' item can therefore hold Nothing where a dictionary-built one holds an empty string.
        _auditTitle = MxDataUtility.TryGetValueFromReader(reader, "AuditTitle", DirectCast(Nothing, String))
        _auditDetails = MxDataUtility.TryGetValueFromReader(reader, "AuditDetails", DirectCast(Nothing, String))
        _userName = MxDataUtility.TryGetValueFromReader(reader, "UserName", DirectCast(Nothing, String))
        _fullName = MxDataUtility.TryGetValueFromReader(reader, "FullName", DirectCast(Nothing, String))
        ' Each fallback has the type of the field it fills: Int64, DateTime, Int16, String,
        ' Integer or Boolean. So the numeric fallbacks use the matching MinValue rather than a
        ' bare literal.
        _userEntityID = MxDataUtility.TryGetValueFromReader(reader, "UserEntityID", Integer.MinValue)
        _userEntity = MxDataUtility.TryGetValueFromReader(reader, "UserEntity", DirectCast(Nothing, String))
        ' EventEntityID uses the same Integer.MinValue fallback as UserEntityID, so an absent
        ' entity reads the same in both pairs of fields.
        _eventEntityID = MxDataUtility.TryGetValueFromReader(reader, "EventEntityID", Integer.MinValue)
        _eventEntity = MxDataUtility.TryGetValueFromReader(reader, "EventEntity", DirectCast(Nothing, String))
        ' The local event time uses the same DATETIME_NULL fallback as AuditDateTime, so a row
        ' missing both dates holds the same marker in both fields.
        _eventEntityLocalDateTime = MxDataUtility.TryGetValueFromReader(reader, "EventEntityLocalDateTime", MxConstants.DATETIME_NULL)
        ' SourceIP is read as text with a Nothing fallback. No parsing happens here, so a
        ' malformed address is stored as it appears in the row.
        _sourceIP = MxDataUtility.TryGetValueFromReader(reader, "SourceIP", DirectCast(Nothing, String))
        ' The False fallback matches Empty.HasChildren, so a missing column reads as having no
        ' children.
        _hasChildren = MxDataUtility.TryGetValueFromReader(reader, "HasChildren", False)

        ' With the default of True the reader is closed after this one row, which ends any further
        ' Read calls on it. Pass False when building several items from the same reader in a loop.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Create a new audit item from a generic dictionary.
    ''' </summary>
    ''' <param name="dictionary">Dictionary containing the audit item data.</param>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' The dictionary keys are the same names as the reader columns and the _fieldInfo entries.
        ' Unlike the reader constructor, missing strings fall back to String.Empty here.
        _auditID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AuditID", Int64.MinValue)
        ' The date fallbacks use the same DATETIME_NULL constant as the reader constructor, so a
        ' missing date looks the same whichever constructor built the item.
        _auditDateTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "AuditDateTime", MxConstants.DATETIME_NULL)
        ' The numeric, date and Boolean fallbacks here match the reader constructor one for one.
        ' The two constructors differ only in their string fallbacks and in the reader's optional
        ' close.
        _auditCategoryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AuditCategoryID", Int16.MinValue)
        _auditEventID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AuditEventID", Int16.MinValue)
        _auditTitle = MxDataUtility.TryGetValueFromDictionary(dictionary, "AuditTitle", String.Empty)
        _auditDetails = MxDataUtility.TryGetValueFromDictionary(dictionary, "AuditDetails", String.Empty)
        _userName = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserName", String.Empty)
        _fullName = MxDataUtility.TryGetValueFromDictionary(dictionary, "FullName", String.Empty)
        ' Integer.MinValue marks a missing UserEntityID key, the same marker Empty assigns, so a
        ' test against Integer.MinValue works for items from either source.
        _userEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserEntityID", Integer.MinValue)
        _userEntity = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserEntity", String.Empty)
        _eventEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EventEntityID", Integer.MinValue)
        _eventEntity = MxDataUtility.TryGetValueFromDictionary(dictionary, "EventEntity", String.Empty)
        _eventEntityLocalDateTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "EventEntityLocalDateTime", MxConstants.DATETIME_NULL)
        _sourceIP = MxDataUtility.TryGetValueFromDictionary(dictionary, "SourceIP", String.Empty)
        ' Unlike the reader constructor, this one has nothing to close afterwards, and it writes
        ' nothing back into the dictionary it is given.
        _hasChildren = MxDataUtility.TryGetValueFromDictionary(dictionary, "HasChildren", False)
    End Sub


    ''' <summary>
    ''' Items is kept out of XML serialization because it only mirrors the fields and is rebuilt
    ''' from them on demand.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Items is built once and then reused until a setter sets _items back to Nothing. The
            ' caller gets the cached instance itself, so edits made to it are not written back to
            ' the fields and are dropped the next time any property is set.
            If _items Is Nothing Then
                ' A new dictionary is created on each rebuild. A reference obtained before a
                ' setter ran keeps the old values and is no longer the instance Items returns.
                _items = New Dictionary(Of String, Object)
                ' Dictionary.Add throws on a repeated key, so each name appears once. The keys
                ' must match the _fieldInfo names.
                _items.Add("AuditID", _auditID)
                ' Value-type fields such as this DateTime are boxed into Object. Callers unboxing
                ' with DirectCast must name the exact type from _fieldInfo, for example Int16 for
                ' AuditCategoryID; CType can also convert to a wider type.
                _items.Add("AuditDateTime", _auditDateTime)
                _items.Add("AuditCategoryID", _auditCategoryID)
                _items.Add("AuditEventID", _auditEventID)
                ' String entries can hold Nothing or String.Empty depending on the constructor
                ' used, so a lookup by key finds the key either way but may return Nothing.
                _items.Add("AuditTitle", _auditTitle)
                _items.Add("AuditDetails", _auditDetails)
                _items.Add("UserName", _userName)
                _items.Add("FullName", _fullName)
                _items.Add("UserEntityID", _userEntityID)
                _items.Add("UserEntity", _userEntity)
                _items.Add("EventEntityID", _eventEntityID)
                _items.Add("EventEntity", _eventEntity)
                _items.Add("EventEntityLocalDateTime", _eventEntityLocalDateTime)
                _items.Add("SourceIP", _sourceIP)
                ' The Add calls follow the _fieldInfo order. Dictionary does not promise
                ' enumeration order, so callers that need the fields in order should walk
                ' FieldInfo and look each name up.
                _items.Add("HasChildren", _hasChildren)
            End If
            ' Between setter calls every read returns the same instance, so two reads compare
            ' equal by reference, and building happens at most once per change.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Is Empty is true only for this single shared instance. An item built by a constructor with
    ''' the same marker values is a different object and fails that reference test.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AuditItem
        Get
            ' Empty is created on first use, and every later caller gets the same instance. Its
            ' properties are settable, so a change made through one reference is seen by every
            ' later caller of Empty.
            If _empty Is Nothing Then
                ' The parameterless constructor leaves the fields at their CLR defaults: 0,
                ' Nothing, DateTime.MinValue and False. The With block below overwrites all
                ' fifteen.
                Dim emptyInstance As New AuditItem()
                ' These are the same no-value markers the dictionary constructor falls back to. An
                ' item built from a dictionary with none of the keys therefore matches Empty field
                ' for field. Each assignment goes through a setter and clears _items, which has
                ' not been built yet at this point.
                With emptyInstance
                    ' Int64.MinValue is -9223372036854775808. The reader and dictionary
                    ' constructors use the same value when AuditID is missing.
                    .AuditID = Int64.MinValue
                    .AuditDateTime = MxConstants.DATETIME_NULL
                    .AuditCategoryID = Int16.MinValue
                    .AuditEventID = Int16.MinValue
                    ' Empty uses String.Empty rather than Nothing for all six string fields, so
                    ' its string properties can be used without a Nothing check.
                    .AuditTitle = String.Empty
                    .AuditDetails = String.Empty
                    .UserName = String.Empty
                    .FullName = String.Empty
                    .UserEntityID = Integer.MinValue
                    .UserEntity = String.Empty
                    .EventEntityID = Integer.MinValue
                    .EventEntity = String.Empty
                    .EventEntityLocalDateTime = MxConstants.DATETIME_NULL
                    .SourceIP = String.Empty
                    ' False is already the CLR default, so this assignment changes no value; like
                    ' the others, it goes through the setter and clears _items.
                    .HasChildren = False
                End With
                ' _empty is assigned only after the With block, so the shared field never refers
                ' to an instance whose fields still hold CLR defaults.
                _empty = emptyInstance
            End If
            ' Later reads skip the build and return the stored instance, including any changes
            ' callers made through its setters.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' This returns the shared array itself, not a copy, so a caller that replaces an element
    ''' changes it for every other caller.
    ''' </summary>
    Public Shared ReadOnly Property FieldInfo() As FieldInformation()
        Get
            ' Entry i here names the same field as entry i in PropertyInformation and the i-th key
            ' added by Items; for example, index 2 is AuditCategoryID in all three.
            Return _fieldInfo
        End Get
    End Property

    ''' <summary>
    ''' Properties are looked up by name string, so renaming a property still compiles. GetProperty
    ''' then returns Nothing for the old name, and a Nothing entry is added to the collection. Keep
    ''' the names and order in step with _fieldInfo. A new collection is built on each call.
    ''' </summary>
    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on each call, so a caller may change the returned collection
        ' without affecting later calls.
        Dim props As New PropertyInfoCollection()
        ' GetProperty(String) searches public properties by exact, case-sensitive name, and it
        ' throws AmbiguousMatchException if more than one public property has that name.
        With GetType(AuditItem)
            ' Entries are added in _fieldInfo order, so the collection's positions line up with
            ' FieldInfo and with the arguments of the fifteen-argument constructor.
            props.Add(.GetProperty("AuditID"))
            props.Add(.GetProperty("AuditDateTime"))
            props.Add(.GetProperty("AuditCategoryID"))
            props.Add(.GetProperty("AuditEventID"))
            props.Add(.GetProperty("AuditTitle"))
            props.Add(.GetProperty("AuditDetails"))
            props.Add(.GetProperty("UserName"))
            props.Add(.GetProperty("FullName"))
            props.Add(.GetProperty("UserEntityID"))
            props.Add(.GetProperty("UserEntity"))
            props.Add(.GetProperty("EventEntityID"))
            props.Add(.GetProperty("EventEntity"))
            props.Add(.GetProperty("EventEntityLocalDateTime"))
            props.Add(.GetProperty("SourceIP"))
            ' The collection holds fifteen entries. AuditEventType, AuditCategoryType and Items
            ' are not included, so only stored fields are described, not derived labels.
            props.Add(.GetProperty("HasChildren"))
        End With
        ' The caller receives the collection built in this call; it holds no reference back to any
        ' AuditItem instance.
        Return props
    End Function


#End Region

End Class
