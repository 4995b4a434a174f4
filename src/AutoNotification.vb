Imports Brinofen.Common.Text
Imports System.Data.SqlClient
Imports System.Xml
Imports Brinofen.Common.Data
Imports System.Exception
Imports Brinofen.Common.MultiStore
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Collections.Generic
#Region " AutoNotification "

''' <summary>
''' This object represents the properties and methods of a AutoNotification.
''' </summary>
<Serializable()> _
Public Class AutoNotification
    Inherits Common.Domain.EntityBase

    ''' <summary>
    ''' DebuggerBrowsable Never hides the backing fields from debugger variable windows, so only
    ''' the properties show there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoNotificationID As Long
    ''' <summary>
    ''' Text fields like this one have no single unset value. The reader constructor leaves a
    ''' missing column as Nothing, while the dictionary constructor and Empty use String.Empty. Code
    ''' that tests for a missing notice should accept both, for example with String.IsNullOrEmpty,
    ''' because a plain Is Nothing test misses the String.Empty case and a Length test throws on
    ''' Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notice As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _noticeType As String
    ''' <summary>
    ''' This field is an Integer, not a Boolean. Any non-zero number, including the Integer.MinValue
    ''' that both loading constructors use for a missing value, differs from 0. A test written as =
    ''' 1 and a test written as &lt;&gt; 0 therefore give different answers for an entity loaded
    ''' without this column.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _noticeActive As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _logAuditEntry As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyWho As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyWhoEmail As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyWhoCC As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyWhoBCC As String
    ''' <summary>
    ''' _copyToSender and _copyToMaster are Integers, while the later switches such as _sendSMS are
    ''' Booleans. The two groups fall back differently when loaded: Integer.MinValue here, False for
    ''' the Booleans. Moving a field from one group to the other changes what a missing column turns
    ''' into.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _copyToSender As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _copyToMaster As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyReplyTo As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyReplyToEmail As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyWhen As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifySchedule As String
    ''' <summary>
    ''' _scheduleEach, _scheduleDOM and _scheduleDOW are kept as free text. Nothing in this class
    ''' parses or range-checks them, so whatever the source holds is stored and returned unchanged,
    ''' and invalid text is only caught where it is read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduleEach As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduleDOM As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduleDOW As String
    ''' <summary>
    ''' _subject, _subjectSpecify, _message and _messageSpecify are stored independently. The class
    ''' never derives one from another, so the code that sets them must keep them consistent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _subject As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _subjectSpecify As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _message As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _messageSpecify As String
    ''' <summary>
    ''' Date is a value type and cannot be Nothing. After loading, or in Empty, no date is held as
    ''' MxConstants.DATETIME_NULL. An instance from the parameterless constructor holds
    ''' Date.MinValue instead until something is assigned, so the two unset forms can differ.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastTriggerDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _nextTriggerDate As Date
    ''' <summary>
    ''' _authorisationRequired and _authorised are Integers with the same Integer.MinValue loading
    ''' fallback as _noticeActive. A value of 0, 1 or the sentinel are three distinct states as far
    ''' as this class is concerned.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorisationRequired As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorised As Integer
    ''' <summary>
    ''' _vendorID uses Long.MinValue as its missing value when loaded and in Empty, the same
    ''' sentinel as _autoNotificationID. An instance from the parameterless constructor holds 0
    ''' until VendorID is set, so 0 and Long.MinValue both occur as unset values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _noticeGroup As String
    ''' <summary>
    ''' _taskNameID and _contactTypeID are Integers, loaded with an Integer.MinValue fallback like
    ''' the other Integer fields and set to Integer.MinValue in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskNameID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _contactTypeID As Integer
    ''' <summary>
    ''' For the Boolean fields, False is the CLR default, the fallback of both loading constructors
    ''' and the value in Empty. On these fields a new instance, Empty, a stored False and a missing
    ''' column therefore look exactly alike.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sendSMS As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _popupAlert As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sendEmail As Boolean
    ''' <summary>
    ''' _notifyWhoMobile is text placed among the Boolean switches. It loads as Nothing from a
    ''' reader and as String.Empty from a dictionary, the same split as the other strings.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _notifyWhoMobile As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dashboardMessage As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isAllStores As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userOverride As Boolean
    ''' <summary>
    ''' _alertType falls back to 0 in both loading constructors and is 0 in Empty. The other numeric
    ''' fields use MinValue sentinels instead. Here 0 stands both for not supplied and for a real
    ''' stored 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _alertType As Short

    ''' <summary>
    ''' Field initializers run in whichever constructor calls the base constructor, before the rest
    ''' of that constructor's body, so this False is in place before any assignment below. False is
    ''' already the CLR default for Boolean, so the field holds the same value without it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _attachFailedRecordsToEmail As Boolean = False

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isEmailHTML As Boolean = False

    ''' <summary>
    ''' _xsltTransform only holds text; nothing in this class compiles or applies it. The
    ''' SupportsXSLTTransformation attribute on some AutoNotificationType members is a separate
    ''' marker, and this field is never checked against it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _xsltTransform As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isSmartNotification As Boolean
    ''' <summary>
    ''' This Short has a missing value that depends on how the entity was built. It is
    ''' Int16.MinValue (-32768) from the reader constructor and in Empty, and 0 from the dictionary
    ''' constructor and the parameterless constructor. A test for an unset batch time has to allow
    ''' for both numbers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _smartNotificationBatchTime As Short
    ''' <summary>
    ''' This is the only nullable field. Only an instance from the parameterless constructor, or one
    ''' whose CultureId was later set to Nothing, has no value here. Every loading path and Empty
    ''' store Long.MinValue instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cultureId As Long?
    ''' <summary>
    ''' Because this field is Shared there is one instance per application domain, and it is not
    ''' part of the serialized state.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As AutoNotification
    ''' <summary>
    ''' This is the cache behind Items; Nothing means it must be rebuilt. Every setter resets it
    ''' to Nothing, but only when the value actually changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Initializes a new instance of the AutoNotification class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the AutoNotification class.
    ''' </summary>
    Public Sub New(autoNotificationID As Long, notice As String, noticeType As String, noticeActive As Integer, logAuditEntry As Integer, notifyWho As String, notifyWhoEmail As String, notifyWhoCC As String, notifyWhoBCC As String, copyToSender As Integer, copyToMaster As Integer, notifyReplyTo As String, notifyReplyToEmail As String, notifyWhen As String, notifySchedule As String, scheduleEach As String, scheduleDOM As String, scheduleDOW As String, subject As String, subjectSpecify As String, message As String, messageSpecify As String, lastTriggerDate As Date, nextTriggerDate As Date, authorisationRequired As Integer, authorised As Integer, vendorID As Long, noticeGroup As String, taskNameID As Integer, contactTypeID As Integer, sendSMS As Boolean, popupAlert As Boolean, sendEmail As Boolean, notifyWhoMobile As String, dashboardMessage As Boolean, isAllStores As Boolean, userOverride As Boolean, alertType As System.Int16, attachFailedRecordsToEmail As Boolean, isEmailHTML As Boolean, xsltTransform As String, IsSmartNotification As Boolean, SmartNotificationBatchTime As Int16, CultureId As Long)
        ' Fields are assigned directly, so no PropertyChanged is raised, and _items stays
        ' Nothing until Items is first read.
        Me._autoNotificationID = autoNotificationID
        ' Nothing is checked or converted here. Nothing strings stay Nothing and sentinel numbers
        ' such as Integer.MinValue are stored exactly as given, so the caller decides how missing
        ' values look on the resulting entity.
        Me._notice = notice
        Me._noticeType = noticeType
        Me._noticeActive = noticeActive
        Me._logAuditEntry = logAuditEntry
        Me._notifyWho = notifyWho
        Me._notifyWhoEmail = notifyWhoEmail
        Me._notifyWhoCC = notifyWhoCC
        Me._notifyWhoBCC = notifyWhoBCC
        Me._copyToSender = copyToSender
        Me._copyToMaster = copyToMaster
        Me._notifyReplyTo = notifyReplyTo
        Me._notifyReplyToEmail = notifyReplyToEmail
        Me._notifyWhen = notifyWhen
        Me._notifySchedule = notifySchedule
        Me._scheduleEach = scheduleEach
        Me._scheduleDOM = scheduleDOM
        Me._scheduleDOW = scheduleDOW
        Me._subject = subject
        Me._subjectSpecify = subjectSpecify
        Me._message = message
        Me._messageSpecify = messageSpecify
        ' Dates are stored exactly as passed, including their Kind. A caller that wants the
        ' no-date form used by the loaders and Empty must pass MxConstants.DATETIME_NULL itself.
        Me._lastTriggerDate = lastTriggerDate
        Me._nextTriggerDate = nextTriggerDate
        Me._authorisationRequired = authorisationRequired
        Me._authorised = authorised
        Me._vendorID = vendorID
        Me._noticeGroup = noticeGroup
        Me._taskNameID = taskNameID
        Me._contactTypeID = contactTypeID
        ' Parameters follow the field declaration order and none are optional. Adding a field
        ' means adding a parameter at the matching position and updating every call site, or the
        ' positional arguments shift into the wrong fields.
        Me._sendSMS = sendSMS
        Me._popupAlert = popupAlert
        Me._sendEmail = sendEmail
        Me._notifyWhoMobile = notifyWhoMobile
        Me._dashboardMessage = dashboardMessage
        Me._isAllStores = isAllStores
        Me._userOverride = userOverride
        ' System.Int16 and Short are the same type, so alertType and SmartNotificationBatchTime
        ' are assigned without any conversion.
        Me._alertType = alertType
        Me._attachFailedRecordsToEmail = attachFailedRecordsToEmail
        Me._isEmailHTML = isEmailHTML
        Me._xsltTransform = xsltTransform
        Me._isSmartNotification = IsSmartNotification
        Me._smartNotificationBatchTime = SmartNotificationBatchTime
        ' The parameter is a plain Long, so this constructor always gives CultureId a value.
        ' Nothing can only be set through the CultureId property.
        Me._cultureId = CultureId
    End Sub

    ''' <summary>
    ''' Creates a new instance of the AutoNotification class.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        ' This overload closes the reader after one row. To build several entities from one
        ' result set, use the overload with closeAfterRead False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new instance of the AutoNotification class.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        ' Values come from the reader's current row, so the caller positions the reader on a
        ' row before constructing. The column names are plain strings the compiler does not
        ' check. A missing ID gives Long.MinValue, the same ID that Empty carries.
        Me._autoNotificationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "AutoNotificationID", Long.MinValue)
        ' vbNullString is Nothing, so a missing text column leaves the field Nothing here. The
        ' dictionary constructor falls back to String.Empty instead, so an Is Nothing test on
        ' these strings gives different results depending on which constructor loaded the
        ' entity.
        Me._notice = DataHelper.TryGetValueFromReader(Of String)(reader, "Notice", vbNullString)
        Me._noticeType = DataHelper.TryGetValueFromReader(Of String)(reader, "NoticeType", vbNullString)
        ' Integer fields fall back to Integer.MinValue rather than 0 when the column is
        ' missing. For example, NoticeActive <> 0 is True for a missing column.
        Me._noticeActive = DataHelper.TryGetValueFromReader(Of Integer)(reader, "NoticeActive", Integer.MinValue)
        Me._logAuditEntry = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LogAuditEntry", Integer.MinValue)
        Me._notifyWho = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifyWho", vbNullString)
        Me._notifyWhoEmail = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifyWhoEmail", vbNullString)
        Me._notifyWhoCC = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifyWhoCC", vbNullString)
        Me._notifyWhoBCC = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifyWhoBCC", vbNullString)
        ' For example, a result set that lacks CopyToSender gives _copyToSender = -2147483648. The
        ' CopyToSender property then returns that number, not 0, and a non-zero test treats it as
        ' set.
        Me._copyToSender = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CopyToSender", Integer.MinValue)
        Me._copyToMaster = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CopyToMaster", Integer.MinValue)
        Me._notifyReplyTo = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifyReplyTo", vbNullString)
        Me._notifyReplyToEmail = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifyReplyToEmail", vbNullString)
        Me._notifyWhen = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifyWhen", vbNullString)
        Me._notifySchedule = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifySchedule", vbNullString)
        Me._scheduleEach = DataHelper.TryGetValueFromReader(Of String)(reader, "ScheduleEach", vbNullString)
        Me._scheduleDOM = DataHelper.TryGetValueFromReader(Of String)(reader, "ScheduleDOM", vbNullString)
        Me._scheduleDOW = DataHelper.TryGetValueFromReader(Of String)(reader, "ScheduleDOW", vbNullString)
        Me._subject = DataHelper.TryGetValueFromReader(Of String)(reader, "Subject", vbNullString)
        Me._subjectSpecify = DataHelper.TryGetValueFromReader(Of String)(reader, "SubjectSpecify", vbNullString)
        Me._message = DataHelper.TryGetValueFromReader(Of String)(reader, "Message", vbNullString)
        Me._messageSpecify = DataHelper.TryGetValueFromReader(Of String)(reader, "MessageSpecify", vbNullString)
        ' A missing date falls back to MxConstants.DATETIME_NULL, the same value Empty
        ' assigns. Tests for "no date" compare against that constant.
        Me._lastTriggerDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "LastTriggerDate", MxConstants.DATETIME_NULL)
        Me._nextTriggerDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "NextTriggerDate", MxConstants.DATETIME_NULL)
        Me._authorisationRequired = DataHelper.TryGetValueFromReader(Of Integer)(reader, "AuthorisationRequired", Integer.MinValue)
        Me._authorised = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Authorised", Integer.MinValue)
        ' VendorID and AutoNotificationID share Long.MinValue, -9223372036854775808, as their
        ' fallback. A comparison of VendorID with Empty.VendorID therefore cannot tell a missing
        ' column from Empty.
        Me._vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        Me._noticeGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "NoticeGroup", vbNullString)
        ' TaskNameID and ContactTypeID use the same Integer.MinValue fallback as the other Integer
        ' columns, so a missing column and a stored 0 stay distinguishable.
        Me._taskNameID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TaskNameID", Integer.MinValue)
        Me._contactTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ContactTypeID", Integer.MinValue)
        ' Boolean fields fall back to False, so a missing SendSMS, PopupAlert or SendEmail
        ' column reads the same as a stored False.
        Me._sendSMS = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "SendSMS", False)
        Me._popupAlert = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "PopupAlert", False)
        Me._sendEmail = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "SendEmail", False)
        ' NotifyWhoMobile sits among the Boolean reads but is text, so it takes the vbNullString
        ' fallback like the other strings and is Nothing when the column is absent.
        Me._notifyWhoMobile = DataHelper.TryGetValueFromReader(Of String)(reader, "NotifyWhoMobile", vbNullString)
        Me._dashboardMessage = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DashboardMessage", False)
        Me._isAllStores = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsAllStores", False)
        Me._userOverride = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UserOverride", False)
        ' AlertType's fallback is written as CType(0, System.Int16), so the default argument
        ' already has the Int16 type named in the type argument. A missing column gives 0, the
        ' same value Empty holds.
        Me._alertType = DataHelper.TryGetValueFromReader(Of System.Int16)(reader, "AlertType", CType(0, System.Int16))
        Me._attachFailedRecordsToEmail = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AttachFailedRecordsToEmail", False)
        Me._isEmailHTML = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsEmailHTML", False)
        ' A missing XsltTransform column leaves the field Nothing here but String.Empty from the
        ' dictionary constructor, so any later use of its text should allow for both.
        Me._xsltTransform = DataHelper.TryGetValueFromReader(Of String)(reader, "XsltTransform", vbNullString)
        Me._isSmartNotification = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsSmartNotification", False)
        ' A missing batch time gives Int16.MinValue, matching Empty. The dictionary
        ' constructor falls back to 0.
        Me._smartNotificationBatchTime = DataHelper.TryGetValueFromReader(Of Int16)(reader, "SmartNotificationBatchTime", Int16.MinValue)
        ' TryGetValueFromReader(Of Long) returns a plain Long, which widens into the Long?
        ' field. After this constructor CultureId therefore always has a value, and a missing
        ' column gives Long.MinValue, not Nothing. A "no culture" test has to check for
        ' Long.MinValue as well as HasValue.
        Me._cultureId = DataHelper.TryGetValueFromReader(Of Long)(reader, "CultureId", Long.MinValue)

        ' Once closed, the reader cannot be advanced, so a caller passing True can build only
        ' one entity from it.
        If closeAfterRead Then
            ' The reader is closed only after every field above has been read and there is no
            ' Try/Finally. If a read throws, the exception leaves the constructor before this
            ' point and the reader stays open even when closeAfterRead is True.
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the AutoNotification class'
    ''' </summary>
    Public Sub New(dictionary As IDictionary)
        ' Dictionary(Of String, Object) implements IDictionary, and the Items keys use the
        ' same names, so an Items dictionary can feed this constructor. A key added to Items
        ' is only picked up here if it is also read below.
        Me._autoNotificationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "AutoNotificationID", Long.MinValue)
        ' Text fallbacks here are String.Empty, which matches Empty but not the reader
        ' constructor, where missing text stays Nothing.
        Me._notice = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Notice", String.Empty)
        ' For example, a dictionary with no NoticeType key gives NoticeType = String.Empty, so
        ' NoticeType.Length is 0. The reader constructor would leave it Nothing, and .Length would
        ' throw NullReferenceException.
        Me._noticeType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NoticeType", String.Empty)
        ' Integer keys fall back to Integer.MinValue, as in the reader constructor. Only the text
        ' fields and SmartNotificationBatchTime load differently between the two constructors;
        ' dates, Booleans, Longs, AlertType and CultureId match.
        Me._noticeActive = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "NoticeActive", Integer.MinValue)
        Me._logAuditEntry = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LogAuditEntry", Integer.MinValue)
        Me._notifyWho = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifyWho", String.Empty)
        Me._notifyWhoEmail = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifyWhoEmail", String.Empty)
        Me._notifyWhoCC = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifyWhoCC", String.Empty)
        Me._notifyWhoBCC = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifyWhoBCC", String.Empty)
        Me._copyToSender = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CopyToSender", Integer.MinValue)
        Me._copyToMaster = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CopyToMaster", Integer.MinValue)
        Me._notifyReplyTo = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifyReplyTo", String.Empty)
        Me._notifyReplyToEmail = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifyReplyToEmail", String.Empty)
        Me._notifyWhen = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifyWhen", String.Empty)
        Me._notifySchedule = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifySchedule", String.Empty)
        Me._scheduleEach = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ScheduleEach", String.Empty)
        Me._scheduleDOM = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ScheduleDOM", String.Empty)
        Me._scheduleDOW = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ScheduleDOW", String.Empty)
        Me._subject = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Subject", String.Empty)
        Me._subjectSpecify = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SubjectSpecify", String.Empty)
        Me._message = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Message", String.Empty)
        Me._messageSpecify = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MessageSpecify", String.Empty)
        ' Both dates fall back to MxConstants.DATETIME_NULL here, as in the reader constructor, so
        ' a no-date check against that constant works for both loaders.
        Me._lastTriggerDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "LastTriggerDate", MxConstants.DATETIME_NULL)
        Me._nextTriggerDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "NextTriggerDate", MxConstants.DATETIME_NULL)
        Me._authorisationRequired = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "AuthorisationRequired", Integer.MinValue)
        Me._authorised = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Authorised", Integer.MinValue)
        Me._vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        Me._noticeGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NoticeGroup", String.Empty)
        Me._taskNameID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TaskNameID", Integer.MinValue)
        Me._contactTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ContactTypeID", Integer.MinValue)
        ' Boolean keys fall back to False, so an absent key and a stored False give the same
        ' entity.
        Me._sendSMS = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "SendSMS", False)
        Me._popupAlert = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PopupAlert", False)
        Me._sendEmail = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "SendEmail", False)
        Me._notifyWhoMobile = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NotifyWhoMobile", String.Empty)
        Me._dashboardMessage = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DashboardMessage", False)
        Me._isAllStores = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsAllStores", False)
        Me._userOverride = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UserOverride", False)
        ' AlertType falls back to 0 here as in the reader constructor. An Items dictionary always
        ' carries AlertType as a boxed Short, so a round trip through Items keeps the value.
        Me._alertType = DataHelper.TryGetValueFromDictionary(Of System.Int16)(dictionary, "AlertType", CType(0, System.Int16))
        Me._attachFailedRecordsToEmail = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AttachFailedRecordsToEmail", False)
        Me._isEmailHTML = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsEmailHTML", False)
        ' XsltTransform becomes String.Empty when the key is absent, not Nothing as from a reader.
        Me._xsltTransform = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "XsltTransform", String.Empty)
        Me._isSmartNotification = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSmartNotification", False)
        ' A missing batch time becomes 0 here, not the Int16.MinValue used by the reader
        ' constructor and Empty. A check for "not supplied" against Int16.MinValue misses
        ' entities loaded from a dictionary.
        Me._smartNotificationBatchTime = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "SmartNotificationBatchTime", 0)
        ' The Long result widens into the Long? field here as well, so CultureId holds
        ' Long.MinValue, not Nothing, when the key is absent.
        Me._cultureId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CultureId", Long.MinValue)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the AutoNotification class.
    ''' </summary>
    Public Sub New(source As AutoNotification)
        ' The copy goes through the property setters rather than the fields. Each value that
        ' differs from a new instance's CLR defaults (0, Nothing, False) calls
        ' OnPropertyChanged and clears _items. The properties are Overridable, so a derived
        ' override runs here before the derived constructor body. A Nothing source throws
        ' NullReferenceException on this first line. Strings are shared by reference, which is
        ' harmless because String is immutable.
        Me.AutoNotificationID = source.AutoNotificationID
        ' Worked example: a new instance has _notice = Nothing. Copying a source Notice of
        ' String.Empty therefore raises PropertyChanged for Notice. Copying Nothing raises nothing
        ' and leaves the field Nothing.
        Me.Notice = source.Notice
        Me.NoticeType = source.NoticeType
        ' Integer copies are compared with the new instance's 0. A source NoticeActive of 0 leaves
        ' the field alone with no event, while Integer.MinValue from a loaded entity is written
        ' and raises NoticeActive.
        Me.NoticeActive = source.NoticeActive
        Me.LogAuditEntry = source.LogAuditEntry
        Me.NotifyWho = source.NotifyWho
        Me.NotifyWhoEmail = source.NotifyWhoEmail
        Me.NotifyWhoCC = source.NotifyWhoCC
        Me.NotifyWhoBCC = source.NotifyWhoBCC
        Me.CopyToSender = source.CopyToSender
        Me.CopyToMaster = source.CopyToMaster
        Me.NotifyReplyTo = source.NotifyReplyTo
        Me.NotifyReplyToEmail = source.NotifyReplyToEmail
        Me.NotifyWhen = source.NotifyWhen
        Me.NotifySchedule = source.NotifySchedule
        Me.ScheduleEach = source.ScheduleEach
        Me.ScheduleDOM = source.ScheduleDOM
        Me.ScheduleDOW = source.ScheduleDOW
        Me.Subject = source.Subject
        Me.SubjectSpecify = source.SubjectSpecify
        Me.Message = source.Message
        Me.MessageSpecify = source.MessageSpecify
        ' The new instance starts at Date.MinValue. A source LastTriggerDate with zero ticks is
        ' skipped without an event, and any other date, including MxConstants.DATETIME_NULL if it
        ' differs from Date.MinValue, is written and raises one.
        Me.LastTriggerDate = source.LastTriggerDate
        Me.NextTriggerDate = source.NextTriggerDate
        Me.AuthorisationRequired = source.AuthorisationRequired
        Me.Authorised = source.Authorised
        ' The source's _items cache is not copied. This instance builds its own Items from its own
        ' fields on first read, so the copy never shares a dictionary with the source.
        Me.VendorID = source.VendorID
        Me.NoticeGroup = source.NoticeGroup
        Me.TaskNameID = source.TaskNameID
        Me.ContactTypeID = source.ContactTypeID
        ' Only True Boolean values are written through, because a new instance already holds
        ' False. A copied False passes the setter check as unchanged and raises no event.
        Me.SendSMS = source.SendSMS
        Me.PopupAlert = source.PopupAlert
        Me.SendEmail = source.SendEmail
        Me.NotifyWhoMobile = source.NotifyWhoMobile
        Me.DashboardMessage = source.DashboardMessage
        Me.IsAllStores = source.IsAllStores
        Me.UserOverride = source.UserOverride
        ' AlertType of 0 is skipped as unchanged, so copying Empty or a loaded entity without
        ' AlertType raises no AlertType event.
        Me.AlertType = source.AlertType
        Me.AttachFailedRecordsToEmail = source.AttachFailedRecordsToEmail
        Me.IsEmailHTML = source.IsEmailHTML
        Me.XsltTransform = source.XsltTransform
        Me.IsSmartNotification = source.IsSmartNotification
        ' A source batch time of -32768, as from a reader or Empty, differs from the new
        ' instance's 0 and is written with an event. A source value of 0, as from a dictionary, is
        ' skipped.
        Me.SmartNotificationBatchTime = source.SmartNotificationBatchTime
        ' A source CultureId of Nothing leaves this field Nothing with no event. Long.MinValue,
        ' which loaded entities and Empty carry, is a value, so it is copied and raises CultureId.
        Me.CultureId = source.CultureId
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Every property is Overridable. A derived class that overrides a setter also has that
    ''' override called by the copy constructor, but not while Empty is built, because Empty always
    ''' creates the base type.
    ''' </summary>
    Public Overridable Property AutoNotificationID() As Long
        Get
            Return _autoNotificationID
        End Get
        Set(value As Long)
            ' For a non-nullable value type, CObj always boxes to an object that is not
            ' Nothing. The Is Nothing tests are therefore always False here, and the check
            ' reduces to Not _autoNotificationID.Equals(value). The same holds for every
            ' Integer, Long, Boolean, Short and Date setter in this region.
            If CObj(_autoNotificationID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _autoNotificationID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_autoNotificationID) IsNot Nothing) Then
                _autoNotificationID = value
                ' The field is written before OnPropertyChanged, so a handler sees the new
                ' value. _items is cleared before the call too, so a handler that reads Items
                ' during the event also sees the new value.
                _items = Nothing
                ' The name passed is a string literal that must equal the property name for
                ' listeners that match on it. The compiler does not check the literal, so renaming
                ' the property without changing it breaks those listeners silently.
                OnPropertyChanged("AutoNotificationID")
            End If
        End Set
    End Property

    Public Overridable Property Notice() As String
        Get
            Return _notice
        End Get
        Set(value As String)
            ' AndAlso binds tighter than OrElse, so _notice.Equals is reached only when
            ' _notice is not Nothing. A change from Nothing to text, from text to Nothing, or
            ' between two different strings counts as a change. Nothing to Nothing, or an
            ' equal string, does nothing. String.Equals is ordinal and case-sensitive, so
            ' changing only the letter case also raises the event.
            If _notice Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notice.Equals(value) OrElse value Is Nothing AndAlso _notice IsNot Nothing) Then
                _notice = value
                _items = Nothing
                OnPropertyChanged("Notice")
            End If
        End Set
    End Property

    Public Overridable Property NoticeType() As String
        Get
            Return _noticeType
        End Get
        Set(value As String)
            ' String.Empty and Nothing are not equal here. Setting "" on a field that is Nothing
            ' takes the first branch and raises the event, and setting Nothing back takes the last
            ' branch and raises it again.
            If _noticeType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _noticeType.Equals(value) OrElse value Is Nothing AndAlso _noticeType IsNot Nothing) Then
                _noticeType = value
                _items = Nothing
                OnPropertyChanged("NoticeType")
            End If
        End Set
    End Property

    Public Overridable Property NoticeActive() As Integer
        Get
            Return _noticeActive
        End Get
        Set(value As Integer)
            ' For example, with _noticeActive = 1, assigning 1 makes Equals True and does nothing.
            ' Assigning 0 writes 0, clears _items and raises NoticeActive.
            If CObj(_noticeActive) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _noticeActive.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_noticeActive) IsNot Nothing) Then
                _noticeActive = value
                _items = Nothing
                OnPropertyChanged("NoticeActive")
            End If
        End Set
    End Property

    Public Overridable Property LogAuditEntry() As Integer
        Get
            Return _logAuditEntry
        End Get
        Set(value As Integer)
            ' Integer.MinValue is an ordinary number to this check. Assigning it over any other
            ' value counts as a change, so resetting a field to its loading sentinel still
            ' notifies listeners.
            If CObj(_logAuditEntry) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _logAuditEntry.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_logAuditEntry) IsNot Nothing) Then
                _logAuditEntry = value
                _items = Nothing
                OnPropertyChanged("LogAuditEntry")
            End If
        End Set
    End Property

    Public Overridable Property NotifyWho() As String
        Get
            Return _notifyWho
        End Get
        Set(value As String)
            If _notifyWho Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifyWho.Equals(value) OrElse value Is Nothing AndAlso _notifyWho IsNot Nothing) Then
                _notifyWho = value
                _items = Nothing
                OnPropertyChanged("NotifyWho")
            End If
        End Set
    End Property

    Public Overridable Property NotifyWhoEmail() As String
        Get
            Return _notifyWhoEmail
        End Get
        Set(value As String)
            ' No format check is made on the e-mail text. Any string, including one of only
            ' spaces, is stored and compared ordinally with the current value.
            If _notifyWhoEmail Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifyWhoEmail.Equals(value) OrElse value Is Nothing AndAlso _notifyWhoEmail IsNot Nothing) Then
                _notifyWhoEmail = value
                _items = Nothing
                OnPropertyChanged("NotifyWhoEmail")
            End If
        End Set
    End Property

    Public Overridable Property NotifyWhoCC() As String
        Get
            Return _notifyWhoCC
        End Get
        Set(value As String)
            ' The whole CC text is stored as one value; nothing here splits it into separate
            ' addresses, so adding or reordering addresses inside the text is simply a different
            ' string.
            If _notifyWhoCC Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifyWhoCC.Equals(value) OrElse value Is Nothing AndAlso _notifyWhoCC IsNot Nothing) Then
                _notifyWhoCC = value
                _items = Nothing
                OnPropertyChanged("NotifyWhoCC")
            End If
        End Set
    End Property

    Public Overridable Property NotifyWhoBCC() As String
        Get
            Return _notifyWhoBCC
        End Get
        Set(value As String)
            If _notifyWhoBCC Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifyWhoBCC.Equals(value) OrElse value Is Nothing AndAlso _notifyWhoBCC IsNot Nothing) Then
                _notifyWhoBCC = value
                _items = Nothing
                OnPropertyChanged("NotifyWhoBCC")
            End If
        End Set
    End Property

    Public Overridable Property CopyToSender() As Integer
        Get
            Return _copyToSender
        End Get
        Set(value As Integer)
            If CObj(_copyToSender) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _copyToSender.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_copyToSender) IsNot Nothing) Then
                _copyToSender = value
                _items = Nothing
                OnPropertyChanged("CopyToSender")
            End If
        End Set
    End Property

    Public Overridable Property CopyToMaster() As Integer
        Get
            Return _copyToMaster
        End Get
        Set(value As Integer)
            If CObj(_copyToMaster) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _copyToMaster.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_copyToMaster) IsNot Nothing) Then
                _copyToMaster = value
                _items = Nothing
                OnPropertyChanged("CopyToMaster")
            End If
        End Set
    End Property

    Public Overridable Property NotifyReplyTo() As String
        Get
            Return _notifyReplyTo
        End Get
        Set(value As String)
            ' NotifyReplyTo is stored as text even though a NotifyReplyToType enum is declared
            ' below. No conversion between the two happens in this class.
            If _notifyReplyTo Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifyReplyTo.Equals(value) OrElse value Is Nothing AndAlso _notifyReplyTo IsNot Nothing) Then
                _notifyReplyTo = value
                _items = Nothing
                OnPropertyChanged("NotifyReplyTo")
            End If
        End Set
    End Property

    Public Overridable Property NotifyReplyToEmail() As String
        Get
            Return _notifyReplyToEmail
        End Get
        Set(value As String)
            If _notifyReplyToEmail Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifyReplyToEmail.Equals(value) OrElse value Is Nothing AndAlso _notifyReplyToEmail IsNot Nothing) Then
                _notifyReplyToEmail = value
                _items = Nothing
                OnPropertyChanged("NotifyReplyToEmail")
            End If
        End Set
    End Property

    Public Overridable Property NotifyWhen() As String
        Get
            Return _notifyWhen
        End Get
        Set(value As String)
            If _notifyWhen Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifyWhen.Equals(value) OrElse value Is Nothing AndAlso _notifyWhen IsNot Nothing) Then
                _notifyWhen = value
                _items = Nothing
                OnPropertyChanged("NotifyWhen")
            End If
        End Set
    End Property

    Public Overridable Property NotifySchedule() As String
        Get
            Return _notifySchedule
        End Get
        Set(value As String)
            If _notifySchedule Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifySchedule.Equals(value) OrElse value Is Nothing AndAlso _notifySchedule IsNot Nothing) Then
                _notifySchedule = value
                _items = Nothing
                OnPropertyChanged("NotifySchedule")
            End If
        End Set
    End Property

    Public Overridable Property ScheduleEach() As String
        Get
            Return _scheduleEach
        End Get
        Set(value As String)
            If _scheduleEach Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _scheduleEach.Equals(value) OrElse value Is Nothing AndAlso _scheduleEach IsNot Nothing) Then
                _scheduleEach = value
                _items = Nothing
                OnPropertyChanged("ScheduleEach")
            End If
        End Set
    End Property

    Public Overridable Property ScheduleDOM() As String
        Get
            Return _scheduleDOM
        End Get
        Set(value As String)
            If _scheduleDOM Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _scheduleDOM.Equals(value) OrElse value Is Nothing AndAlso _scheduleDOM IsNot Nothing) Then
                _scheduleDOM = value
                _items = Nothing
                OnPropertyChanged("ScheduleDOM")
            End If
        End Set
    End Property

    Public Overridable Property ScheduleDOW() As String
        Get
            Return _scheduleDOW
        End Get
        Set(value As String)
            If _scheduleDOW Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _scheduleDOW.Equals(value) OrElse value Is Nothing AndAlso _scheduleDOW IsNot Nothing) Then
                _scheduleDOW = value
                _items = Nothing
                OnPropertyChanged("ScheduleDOW")
            End If
        End Set
    End Property

    Public Overridable Property Subject() As String
        Get
            Return _subject
        End Get
        Set(value As String)
            ' Subject is text, and the SubjectType enum below is not consulted here. Any string is
            ' accepted and compared ordinally.
            If _subject Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _subject.Equals(value) OrElse value Is Nothing AndAlso _subject IsNot Nothing) Then
                _subject = value
                _items = Nothing
                OnPropertyChanged("Subject")
            End If
        End Set
    End Property

    Public Overridable Property SubjectSpecify() As String
        Get
            Return _subjectSpecify
        End Get
        Set(value As String)
            If _subjectSpecify Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _subjectSpecify.Equals(value) OrElse value Is Nothing AndAlso _subjectSpecify IsNot Nothing) Then
                _subjectSpecify = value
                _items = Nothing
                OnPropertyChanged("SubjectSpecify")
            End If
        End Set
    End Property

    Public Overridable Property Message() As String
        Get
            Return _message
        End Get
        Set(value As String)
            ' Message is stored as text with no link to the MessageType enum inside this class.
            ' Each different string, however long, is a change that clears _items.
            If _message Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _message.Equals(value) OrElse value Is Nothing AndAlso _message IsNot Nothing) Then
                _message = value
                _items = Nothing
                OnPropertyChanged("Message")
            End If
        End Set
    End Property

    Public Overridable Property MessageSpecify() As String
        Get
            Return _messageSpecify
        End Get
        Set(value As String)
            If _messageSpecify Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _messageSpecify.Equals(value) OrElse value Is Nothing AndAlso _messageSpecify IsNot Nothing) Then
                _messageSpecify = value
                _items = Nothing
                OnPropertyChanged("MessageSpecify")
            End If
        End Set
    End Property

    Public Overridable Property LastTriggerDate() As Date
        Get
            Return _lastTriggerDate
        End Get
        Set(value As Date)
            ' Date.Equals compares ticks only and ignores Kind, so changing only the Kind of
            ' the same instant is not treated as a change.
            If CObj(_lastTriggerDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _lastTriggerDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_lastTriggerDate) IsNot Nothing) Then
                _lastTriggerDate = value
                _items = Nothing
                OnPropertyChanged("LastTriggerDate")
            End If
        End Set
    End Property

    Public Overridable Property NextTriggerDate() As Date
        Get
            Return _nextTriggerDate
        End Get
        Set(value As Date)
            ' This uses the same tick comparison as LastTriggerDate. Assigning
            ' MxConstants.DATETIME_NULL over a real date counts as a change and raises
            ' NextTriggerDate.
            If CObj(_nextTriggerDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _nextTriggerDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_nextTriggerDate) IsNot Nothing) Then
                _nextTriggerDate = value
                _items = Nothing
                OnPropertyChanged("NextTriggerDate")
            End If
        End Set
    End Property

    Public Overridable Property AuthorisationRequired() As Integer
        Get
            Return _authorisationRequired
        End Get
        Set(value As Integer)
            If CObj(_authorisationRequired) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _authorisationRequired.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_authorisationRequired) IsNot Nothing) Then
                _authorisationRequired = value
                _items = Nothing
                OnPropertyChanged("AuthorisationRequired")
            End If
        End Set
    End Property

    Public Overridable Property Authorised() As Integer
        Get
            Return _authorised
        End Get
        Set(value As Integer)
            If CObj(_authorised) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _authorised.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_authorised) IsNot Nothing) Then
                _authorised = value
                _items = Nothing
                OnPropertyChanged("Authorised")
            End If
        End Set
    End Property

    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(value As Long)
            ' Worked example: assigning Long.MinValue to an entity whose VendorID is 12 writes the
            ' sentinel and raises VendorID, so setting the value back to missing is visible to
            ' listeners.
            If CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    Public Overridable Property NoticeGroup() As String
        Get
            Return _noticeGroup
        End Get
        Set(value As String)
            ' NoticeGroup is text compared ordinally, and the AutoNotificationGroup enum below is
            ' not consulted. A group name that differs only in case or spacing is stored as a
            ' different value.
            If _noticeGroup Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _noticeGroup.Equals(value) OrElse value Is Nothing AndAlso _noticeGroup IsNot Nothing) Then
                _noticeGroup = value
                _items = Nothing
                OnPropertyChanged("NoticeGroup")
            End If
        End Set
    End Property

    Public Overridable Property TaskNameID() As Integer
        Get
            Return _taskNameID
        End Get
        Set(value As Integer)
            If CObj(_taskNameID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _taskNameID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_taskNameID) IsNot Nothing) Then
                _taskNameID = value
                _items = Nothing
                OnPropertyChanged("TaskNameID")
            End If
        End Set
    End Property

    Public Overridable Property ContactTypeID() As Integer
        Get
            Return _contactTypeID
        End Get
        Set(value As Integer)
            If CObj(_contactTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _contactTypeID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_contactTypeID) IsNot Nothing) Then
                _contactTypeID = value
                _items = Nothing
                OnPropertyChanged("ContactTypeID")
            End If
        End Set
    End Property

    Public Overridable Property SendSMS() As Boolean
        Get
            Return _sendSMS
        End Get
        Set(value As Boolean)
            ' A Boolean has two values, so assigning the opposite value always raises the event
            ' and assigning the current value again is always ignored.
            If CObj(_sendSMS) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sendSMS.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_sendSMS) IsNot Nothing) Then
                _sendSMS = value
                _items = Nothing
                OnPropertyChanged("SendSMS")
            End If
        End Set
    End Property

    Public Overridable Property PopupAlert() As Boolean
        Get
            Return _popupAlert
        End Get
        Set(value As Boolean)
            If CObj(_popupAlert) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _popupAlert.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_popupAlert) IsNot Nothing) Then
                _popupAlert = value
                _items = Nothing
                OnPropertyChanged("PopupAlert")
            End If
        End Set
    End Property

    Public Overridable Property SendEmail() As Boolean
        Get
            Return _sendEmail
        End Get
        Set(value As Boolean)
            If CObj(_sendEmail) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sendEmail.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_sendEmail) IsNot Nothing) Then
                _sendEmail = value
                _items = Nothing
                OnPropertyChanged("SendEmail")
            End If
        End Set
    End Property

    Public Overridable Property NotifyWhoMobile() As String
        Get
            Return _notifyWhoMobile
        End Get
        Set(value As String)
            If _notifyWhoMobile Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _notifyWhoMobile.Equals(value) OrElse value Is Nothing AndAlso _notifyWhoMobile IsNot Nothing) Then
                _notifyWhoMobile = value
                _items = Nothing
                OnPropertyChanged("NotifyWhoMobile")
            End If
        End Set
    End Property

    Public Overridable Property DashboardMessage() As Boolean
        Get
            Return _dashboardMessage
        End Get
        Set(value As Boolean)
            If CObj(_dashboardMessage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _dashboardMessage.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_dashboardMessage) IsNot Nothing) Then
                _dashboardMessage = value
                _items = Nothing
                OnPropertyChanged("DashboardMessage")
            End If
        End Set
    End Property

    Public Overridable Property IsAllStores() As Boolean
        Get
            Return _isAllStores
        End Get
        Set(value As Boolean)
            If CObj(_isAllStores) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _isAllStores.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_isAllStores) IsNot Nothing) Then
                _isAllStores = value
                _items = Nothing
                OnPropertyChanged("IsAllStores")
            End If
        End Set
    End Property

    Public Overridable Property UserOverride() As Boolean
        Get
            Return _userOverride
        End Get
        Set(value As Boolean)
            If CObj(_userOverride) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _userOverride.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_userOverride) IsNot Nothing) Then
                _userOverride = value
                _items = Nothing
                OnPropertyChanged("UserOverride")
            End If
        End Set
    End Property

    Public Overridable Property AlertType() As Short
        Get
            Return _alertType
        End Get
        Set(value As Short)
            ' Short holds -32768 to 32767. A caller converting a larger Integer with CShort gets
            ' an OverflowException before this setter is reached.
            If CObj(_alertType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _alertType.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_alertType) IsNot Nothing) Then
                _alertType = value
                _items = Nothing
                OnPropertyChanged("AlertType")
            End If
        End Set
    End Property

    Public Overridable Property AttachFailedRecordsToEmail() As Boolean
        Get
            Return _attachFailedRecordsToEmail
        End Get
        Set(value As Boolean)
            If CObj(_attachFailedRecordsToEmail) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _attachFailedRecordsToEmail.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_attachFailedRecordsToEmail) IsNot Nothing) Then
                _attachFailedRecordsToEmail = value
                _items = Nothing
                OnPropertyChanged("AttachFailedRecordsToEmail")
            End If
        End Set
    End Property

    Public Overridable Property IsEmailHTML() As Boolean
        Get
            Return _isEmailHTML
        End Get
        Set(value As Boolean)
            If CObj(_isEmailHTML) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _isEmailHTML.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_isEmailHTML) IsNot Nothing) Then
                _isEmailHTML = value
                _items = Nothing
                OnPropertyChanged("IsEmailHTML")
            End If
        End Set
    End Property

    Public Overridable Property XsltTransform() As String
        Get
            Return _xsltTransform
        End Get
        Set(value As String)
            ' XsltTransform text is stored whole. A change of a single character or of whitespace
            ' counts as a change, clears _items and raises the event.
            If _xsltTransform Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _xsltTransform.Equals(value) OrElse value Is Nothing AndAlso _xsltTransform IsNot Nothing) Then
                _xsltTransform = value
                _items = Nothing
                OnPropertyChanged("XsltTransform")
            End If
        End Set
    End Property

    Public Overridable Property IsSmartNotification() As Boolean
        Get
            Return _isSmartNotification
        End Get
        Set(value As Boolean)
            If CObj(_isSmartNotification) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _isSmartNotification.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_isSmartNotification) IsNot Nothing) Then
                _isSmartNotification = value
                _items = Nothing
                OnPropertyChanged("IsSmartNotification")
            End If
        End Set
    End Property

    Public Overridable Property CultureId() As Long?
        Get
            Return _cultureId
        End Get
        Set(value As Long?)
            ' CultureId is Long?, and CObj of an empty Nullable is Nothing, so unlike the
            ' other value-type setters the null branches are live here. Moving between Nothing
            ' and a value counts as a change; Nothing to Nothing does not.
            If CObj(_cultureId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _cultureId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_cultureId) IsNot Nothing) Then
                ' This is reached, for example, when _cultureId is 5 and value is Nothing, through
                ' the last clause. With both at 5, _cultureId.Equals compares 5 with the boxed 5
                ' and returns True, so the setter does nothing.
                _cultureId = value
                _items = Nothing
                OnPropertyChanged("CultureId")
            End If
        End Set
    End Property

    Public Overridable Property SmartNotificationBatchTime() As Short
        Get
            Return _smartNotificationBatchTime
        End Get
        Set(value As Short)
            ' Assigning 0 to an entity read from a reader without this column, which holds -32768,
            ' is a change and raises the event. The same assignment on a dictionary-loaded entity,
            ' already 0, raises nothing.
            If CObj(_smartNotificationBatchTime) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _smartNotificationBatchTime.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_smartNotificationBatchTime) IsNot Nothing) Then
                _smartNotificationBatchTime = value
                _items = Nothing
                OnPropertyChanged("SmartNotificationBatchTime")
            End If
        End Set
    End Property

#End Region

#Region "Object Overrides"

    ''' <summary>
    ''' XmlSerializer cannot handle a type that implements IDictionary, so without XmlIgnore
    ''' serializing this entity would fail. The individual properties already carry the same
    ''' values.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built on first read and the same instance is returned until a
            ' setter clears _items. Values are copied in at build time, and value types go in
            ' as boxed copies. Changing an entry in the returned dictionary therefore does not
            ' change this entity.
            If _items Is Nothing Then
                ' The first read after any change allocates a new Dictionary and makes 44 Add
                ' calls, one per data field. Repeated reads without a change reuse that instance.
                _items = New Dictionary(Of String, Object)
                ' Keys must match the property names exactly. Dictionary.Add throws
                ' ArgumentException on a duplicate key, so each name may appear only once.
                _items.Add("AutoNotificationID", Me._autoNotificationID)
                ' String entries hold the field value as it is, so an entry is Nothing when the
                ' field is Nothing, as after the reader constructor with a missing column, and
                ' String.Empty after the dictionary constructor.
                _items.Add("Notice", Me._notice)
                _items.Add("NoticeType", Me._noticeType)
                _items.Add("NoticeActive", Me._noticeActive)
                _items.Add("LogAuditEntry", Me._logAuditEntry)
                _items.Add("NotifyWho", Me._notifyWho)
                _items.Add("NotifyWhoEmail", Me._notifyWhoEmail)
                _items.Add("NotifyWhoCC", Me._notifyWhoCC)
                _items.Add("NotifyWhoBCC", Me._notifyWhoBCC)
                _items.Add("CopyToSender", Me._copyToSender)
                _items.Add("CopyToMaster", Me._copyToMaster)
                _items.Add("NotifyReplyTo", Me._notifyReplyTo)
                _items.Add("NotifyReplyToEmail", Me._notifyReplyToEmail)
                _items.Add("NotifyWhen", Me._notifyWhen)
                _items.Add("NotifySchedule", Me._notifySchedule)
                _items.Add("ScheduleEach", Me._scheduleEach)
                _items.Add("ScheduleDOM", Me._scheduleDOM)
                _items.Add("ScheduleDOW", Me._scheduleDOW)
                _items.Add("Subject", Me._subject)
                _items.Add("SubjectSpecify", Me._subjectSpecify)
                _items.Add("Message", Me._message)
                _items.Add("MessageSpecify", Me._messageSpecify)
                ' Date entries are boxed Date values. The no-date entry holds
                ' MxConstants.DATETIME_NULL rather than Nothing, so a consumer testing entries for
                ' Nothing will not see missing dates.
                _items.Add("LastTriggerDate", Me._lastTriggerDate)
                _items.Add("NextTriggerDate", Me._nextTriggerDate)
                _items.Add("AuthorisationRequired", Me._authorisationRequired)
                _items.Add("Authorised", Me._authorised)
                _items.Add("VendorID", Me._vendorID)
                _items.Add("NoticeGroup", Me._noticeGroup)
                _items.Add("TaskNameID", Me._taskNameID)
                _items.Add("ContactTypeID", Me._contactTypeID)
                _items.Add("SendSMS", Me._sendSMS)
                _items.Add("PopupAlert", Me._popupAlert)
                _items.Add("SendEmail", Me._sendEmail)
                _items.Add("NotifyWhoMobile", Me._notifyWhoMobile)
                _items.Add("DashboardMessage", Me._dashboardMessage)
                _items.Add("IsAllStores", Me._isAllStores)
                _items.Add("UserOverride", Me._userOverride)
                ' AlertType and SmartNotificationBatchTime go in as boxed Short. A consumer using
                ' DirectCast to Integer on these entries gets InvalidCastException; CType or
                ' CShort converts them.
                _items.Add("AlertType", Me._alertType)
                _items.Add("AttachFailedRecordsToEmail", Me._attachFailedRecordsToEmail)
                _items.Add("IsEmailHTML", Me._isEmailHTML)
                _items.Add("XsltTransform", Me._xsltTransform)
                _items.Add("IsSmartNotification", Me._isSmartNotification)
                _items.Add("SmartNotificationBatchTime", Me._smartNotificationBatchTime)
                ' The value is boxed from Long?, so the entry is Nothing when CultureId has no
                ' value and a Long otherwise.
                _items.Add("CultureId", Me._cultureId)
            End If
            ' The caller receives the cached dictionary itself. Entries it adds or overwrites stay
            ' in the cache and are seen by later reads of Items until a setter resets _items to
            ' Nothing.
            Return _items
        End Get
    End Property

#End Region

#Region " Empty And Property Information "

    ''' <summary>
    ''' Empty.AutoNotificationID is Long.MinValue, the value both loading constructors give a
    ''' missing ID. A comparison with Empty.AutoNotificationID therefore matches Empty and any
    ''' entity loaded without an ID alike.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AutoNotification
        Get
            ' Empty is created on first read, and the same instance is returned after that.
            ' Any caller that changes its properties changes Empty for every later caller.
            ' New() leaves fields at CLR defaults (0, Nothing, False), so each sentinel below
            ' is set explicitly.
            If _empty Is Nothing Then
                ' The instance comes from the parameterless constructor, so each setter below
                ' compares against a CLR default. Notice going from Nothing to String.Empty raises
                ' PropertyChanged, while SendSMS = False matches the default and raises nothing.
                Dim emptyInstance As New AutoNotification()
                With emptyInstance
                    ' Each assignment that differs from the default also clears _items, so the
                    ' first read of Empty.Items is built from the finished sentinel values, not
                    ' from the defaults.
                    .AutoNotificationID = Long.MinValue
                    .Notice = String.Empty
                    .NoticeType = String.Empty
                    .NoticeActive = Integer.MinValue
                    .LogAuditEntry = Integer.MinValue
                    .NotifyWho = String.Empty
                    .NotifyWhoEmail = String.Empty
                    .NotifyWhoCC = String.Empty
                    .NotifyWhoBCC = String.Empty
                    .CopyToSender = Integer.MinValue
                    .CopyToMaster = Integer.MinValue
                    .NotifyReplyTo = String.Empty
                    .NotifyReplyToEmail = String.Empty
                    .NotifyWhen = String.Empty
                    .NotifySchedule = String.Empty
                    .ScheduleEach = String.Empty
                    .ScheduleDOM = String.Empty
                    .ScheduleDOW = String.Empty
                    .Subject = String.Empty
                    .SubjectSpecify = String.Empty
                    .Message = String.Empty
                    .MessageSpecify = String.Empty
                    ' Both trigger dates are set to MxConstants.DATETIME_NULL, the same fallback
                    ' the loaders use, so a no-date test against that constant also holds for
                    ' Empty.
                    .LastTriggerDate = MxConstants.DATETIME_NULL
                    .NextTriggerDate = MxConstants.DATETIME_NULL
                    .AuthorisationRequired = Integer.MinValue
                    .Authorised = Integer.MinValue
                    .VendorID = Long.MinValue
                    .NoticeGroup = String.Empty
                    .TaskNameID = Integer.MinValue
                    .ContactTypeID = Integer.MinValue
                    .SendSMS = False
                    .PopupAlert = False
                    .SendEmail = False
                    .NotifyWhoMobile = String.Empty
                    .DashboardMessage = False
                    .IsAllStores = False
                    .UserOverride = False
                    ' AlertType is set to 0, the value both loading constructors fall back to, so
                    ' a loaded entity without AlertType matches Empty on this property.
                    .AlertType = 0
                    .AttachFailedRecordsToEmail = False
                    .IsEmailHTML = False
                    .XsltTransform = String.Empty
                    .IsSmartNotification = False
                    ' Int16.MinValue matches the reader constructor. The dictionary
                    ' constructor uses 0 for a missing batch time.
                    .SmartNotificationBatchTime = Int16.MinValue
                    ' Long.MinValue, not Nothing, matching what the reader and dictionary
                    ' constructors give for a missing culture.
                    .CultureId = Long.MinValue
                End With
                ' _empty is assigned only after every property has been set. A later Is Nothing
                ' test on the same thread therefore sees either Nothing or a fully built instance,
                ' never a partly filled one.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Each name goes to Type.GetProperty, which returns Nothing unless the name is an exact,
    ''' case-sensitive match to a public property. Renaming a property without updating its
    ''' string here is not caught by the compiler. A new collection is built on every call.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Entries are listed in the same order as the field declarations, which makes it easier to
        ' check this list against the fields and Items when a property is added.
        Dim properties As New PropertyInfoCollection()
        ' GetType(AutoNotification) names this class explicitly, so a call made for a derived type
        ' still returns only the properties declared here and in base types. A derived class's
        ' extra properties are not found.
        Dim entityType As Type = GetType(AutoNotification)
        ' GetProperty with only a name searches public instance and static properties. Each name
        ' here is declared once, so no AmbiguousMatchException arises.
        properties.Add(entityType.GetProperty("AutoNotificationID"))
        properties.Add(entityType.GetProperty("Notice"))
        properties.Add(entityType.GetProperty("NoticeType"))
        properties.Add(entityType.GetProperty("NoticeActive"))
        properties.Add(entityType.GetProperty("LogAuditEntry"))
        properties.Add(entityType.GetProperty("NotifyWho"))
        properties.Add(entityType.GetProperty("NotifyWhoEmail"))
        properties.Add(entityType.GetProperty("NotifyWhoCC"))
        properties.Add(entityType.GetProperty("NotifyWhoBCC"))
        properties.Add(entityType.GetProperty("CopyToSender"))
        properties.Add(entityType.GetProperty("CopyToMaster"))
        properties.Add(entityType.GetProperty("NotifyReplyTo"))
        properties.Add(entityType.GetProperty("NotifyReplyToEmail"))
        properties.Add(entityType.GetProperty("NotifyWhen"))
        properties.Add(entityType.GetProperty("NotifySchedule"))
        properties.Add(entityType.GetProperty("ScheduleEach"))
        properties.Add(entityType.GetProperty("ScheduleDOM"))
        properties.Add(entityType.GetProperty("ScheduleDOW"))
        properties.Add(entityType.GetProperty("Subject"))
        properties.Add(entityType.GetProperty("SubjectSpecify"))
        properties.Add(entityType.GetProperty("Message"))
        properties.Add(entityType.GetProperty("MessageSpecify"))
        properties.Add(entityType.GetProperty("LastTriggerDate"))
        properties.Add(entityType.GetProperty("NextTriggerDate"))
        properties.Add(entityType.GetProperty("AuthorisationRequired"))
        properties.Add(entityType.GetProperty("Authorised"))
        properties.Add(entityType.GetProperty("VendorID"))
        properties.Add(entityType.GetProperty("NoticeGroup"))
        properties.Add(entityType.GetProperty("TaskNameID"))
        properties.Add(entityType.GetProperty("ContactTypeID"))
        properties.Add(entityType.GetProperty("SendSMS"))
        properties.Add(entityType.GetProperty("PopupAlert"))
        properties.Add(entityType.GetProperty("SendEmail"))
        properties.Add(entityType.GetProperty("NotifyWhoMobile"))
        properties.Add(entityType.GetProperty("DashboardMessage"))
        properties.Add(entityType.GetProperty("IsAllStores"))
        properties.Add(entityType.GetProperty("UserOverride"))
        properties.Add(entityType.GetProperty("AlertType"))
        properties.Add(entityType.GetProperty("AttachFailedRecordsToEmail"))
        properties.Add(entityType.GetProperty("IsEmailHTML"))
        properties.Add(entityType.GetProperty("XsltTransform"))
        ' CultureId's PropertyInfo has PropertyType Nullable(Of Long), not Long. Code that maps
        ' these properties by type needs Nullable.GetUnderlyingType to see Long.
        properties.Add(entityType.GetProperty("CultureId"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns a fresh PropertyInformation collection, so the two lists never differ.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region " Constants "

    ''' <summary>
    ''' AutoNotificationType
    ''' </summary>
    Public Enum AutoNotificationType
        ''' <summary>
        ''' Unknown is 0, the default of any AutoNotificationType variable, so an uninitialised
        ''' value reads as Unknown.
        ''' </summary>
        <EnumDescription("Unknown", "Unknown")> Unknown = 0
        ''' <summary>
        ''' Numbers are explicit, not in order, and have gaps. For example, 4, 10 and 14 are
        ''' unused, while 134, 135, 165 and 61 sit among much lower values. A new member needs a
        ''' number checked against the whole enum, not just the last line.
        ''' </summary>
        <EnumDescription("Account Export Stock Take Error", "This notification is sent when some inventory items are set to weekly stocktake but have not been counted")> AccountExportStockTakeError = 1
        ''' <summary>
        ''' Each member carries two strings. The first is a short label that usually differs from
        ''' the member name, such as "Banking Daily Variance" for BankingDailyVariance. The second
        ''' is a sentence.
        ''' </summary>
        <EnumDescription("Banking Daily Variance", "This notification is sent when there is a variance in daily banking")> BankingDailyVariance = 2
        <EnumDescription("Banking Drop Variance", "This notification is sent when there is a variance in banking drop")> BankingDropVariance = 3
        ''' <summary>
        ''' 5 follows 3 with no member for 4. Enum.IsDefined returns False for 4, and converting 4
        ''' to this enum gives an unnamed value, not an exception.
        ''' </summary>
        <EnumDescription("Banking Variance", "This notification is sent when there is a banking variance")> BankingVariance = 5
        <EnumDescription("Cash Up Variance", "This notification is sent when there is a cash up variance")> CashUpVariance = 6
        <EnumDescription("Close Week Reminder", "This notification is sent as a reminder to close week")> CloseWeekReminder = 7
        <EnumDescription("Final Close Week Reminder", "This is a final reminder to close week")> FinalCloseWeekReminder = 8
        <EnumDescription("Contract Notification", "This notification is sent when a contract is about to expire")> ContractNotification = 9
        <EnumDescription("Direct Debit Reminder", "This notification is sent as a reminder of automatic direct debit")> DirectDebitReminder = 11
        <EnumDescription("Direct Debit Notification", "This notification is sent when a direct debit occurs")> DirectDebitNotification = 12
        <EnumDescription("Elec Order Acknowledged", "This notification is sent when an order is acknowledged")> ElecOrderAcknowledged = 13
        <EnumDescription("Exception Notification", "This notification is sent when there is an exception")> ExceptionNotification = 15
        <EnumDescription("Lease Notification", "This notification is sent when a lease is about to expire")> LeaseNotification = 18
        <EnumDescription("Library Document Order", "This notification is sent when a document order is placed")> LibraryDocumentOrder = 19
        <EnumDescription("LiveLink - Awake - Warning", "This notification is sent when the live link awake signal has not been received and is under warning status")> LiveLinkAwakeWarning = 20
        <EnumDescription("LiveLink - Awake - Error", "This notification is sent when the live link awake signal has not been received and is under critical status")> LiveLinkAwakeError = 21
        <EnumDescription("Polling - Data Received - Warning", "This notification is sent when polling data has not been received and is under warning status")> PollingDataReceivedWarning = 22
        <EnumDescription("Polling - Data Received - Error", "This notification is sent when polling data has not been received and is under critical status")> PollingDataReceivedError = 23
        <EnumDescription("Polling - Data Processed - Warning", "This notification is sent when polling data has not been processed and is under warning status")> PollingDataProcessedWarning = 24
        <EnumDescription("Polling - Data Processed - Error", "This notification is sent when polling data has not been processed and is under critical status")> PollingDataProcessedError = 25
        <EnumDescription("Server Manager - Error", "This notification is sent when there is a server manager error")> ServerManagerError = 26
        <EnumDescription("Server Manager - Warning", "This notification is sent when there is a server manager warning")> ServerManagerWarning = 27
        ''' <summary>
        ''' The member name SystemMonitorHO and its first string, "System Monitor Summary", differ.
        ''' A search by member name and a search by label text look for different strings.
        ''' </summary>
        <EnumDescription("System Monitor Summary", "This notification contains the summary of all system monitor notifications which have been sent.")> SystemMonitorHO = 28
        <EnumDescription("Missing Cash Bags", "This notification is sent when a missing cash bags is detected in cash reconciliation")> MissingCashBags = 29
        <EnumDescription("Order Price Change", "This notification is sent when an item price has been changed")> OrderPriceChange = 30
        <EnumDescription("Remittance Invoice", "This notification is sent when there is a remittance invoice")> RemittanceInvoice = 31
        <EnumDescription("Remittance Notify Button Clicked", "This notification is sent when the remittance notification button is clicked")> RemittanceNotifyButtonClicked = 32
        <EnumDescription("Starting Float Variance", "This notification is sent when there is a starting float variance")> StartingFloatVariance = 34
        <EnumDescription("Supply Order Notification", "This notification is sent when a PDF supply order is created for a vendor")> SupplyOrderNotification = 36
        <EnumDescription("Electronic Supply Order Notification", "This notification is sent when an electronic supply order is created for a vendor")> ElectronicSupplyOrderNotification = 37
        <EnumDescription("Scheduled Orders Reminder", "This notification contains the scheduled orders reminder")> ScheduledOrdersReminder = 38
        ''' <summary>
        ''' 134 and 135 are declared between 38 and 39. Source order does not affect values, so
        ''' Enum.GetValues, which sorts by value, returns these two after
        ''' LoyaltyBenefitAllocationCompleted = 133.
        ''' </summary>
        <EnumDescription("Unplaced Scheduled Orders Reminder", "This notification contains the unplaced scheduled orders reminder")> UnplacedScheduledOrdersReminder = 134
        <EnumDescription("Unreceived Scheduled Orders Reminder", "This notification contains the unreceived scheduled orders reminder")> UnreceivedScheduledOrdersReminder = 135
        <EnumDescription("Scheduled Orders Report", "This notification contains the scheduled orders report")> ScheduledOrdersReport = 39
        <EnumDescription("Credit Note Notification", "This notification is sent when a credit note is created")> CreditNoteNotification = 40
        <EnumDescription("Vendor Prices Updated", "This notification is sent when a vendor price update is received")> VendorPricesUpdated = 42
        <EnumDescription("Weekly Return Submitted", "This notification is sent when weekly return is submitted")> WeeklyReturnSubmitted = 43
        <EnumDescription("Withhold Rebank Entered", "This notification is sent when a withhold rebank is entered")> WithholdRebankEntered = 44
        <EnumDescription("Work Flow Task Override", "This notification is sent when a work flow task is overriden")> WorkFlowTaskOverride = 46
        ''' <summary>
        ''' The members carrying SupportsXSLTTransformation are 47, 56, 153, 156 to 161 and 166.
        ''' The attribute is set per member, so a new member has it only if it is added there.
        ''' </summary>
        <EnumDescription("Data Import Success", "This notification is sent when a data import is successful")>
        <SupportsXSLTTransformation()>
        DataImportSuccessNotification = 47
        <EnumDescription("Data Import Failure", "This notification is sent when a data import fails")> DataImportFailureNotification = 48
        <EnumDescription("Data Import Overview", "This notification is sent when a data import is executed")> DataImportOverviewNotification = 49
        <EnumDescription("Missing Float Bag", "This notification is sent when a safe count is performed and one or more float bags are not accounted for.")> MissingFloatBagNotification = 50
        <EnumDescription("Supply Order Rejected", "This notification is sent when an internal supply order is rejected by a fulfillment centre")> SupplyOrderRejectedNotification = 51
        <EnumDescription("Offline Cash Management Transaction", "This notification is sent when an offline cash management transaction has been received from a store.")> OfflineCashTransaction = 52
        <EnumDescription("Data Export Files Generated", "This notification is to be used to transmit data exports to a designated address. It is not raised anywhere unless configured in an export task.")> DataExport = 53
        <EnumDescription("Transfer Return", "This notification is sent when a transfer is returned")> TransferReturn = 54
        ''' <summary>
        ''' TransferDecline = 61 is declared before TransferAuto = 55. Listed by value, it comes
        ''' after ElectronicSupplyOrderFailure = 60 and before PendingTransferNotification = 62.
        ''' </summary>
        <EnumDescription("Transfer Decline", "This notification is sent when a transfer is declined")> TransferDecline = 61
        <EnumDescription("Transfer Auto", "This notification is sent when a transfer is automatically received or cancelled")> TransferAuto = 55
        <EnumDescription("Transfer Sent", "This notification is sent when a transfer is sent alerting the receiving store to go and receive the transfer")>
        <SupportsXSLTTransformation()>
        TransferSent = 56
        ''' <summary>
        ''' TransferRequested = 122 sits among the transfer members of the 50s. 123 has no member,
        ''' and the next value, 124, is LabourPeriodClose further down.
        ''' </summary>
        <EnumDescription("Transfer Requested", "This notification is sent when a transfer is requested alerting the sending store to go and approve the transfer")> TransferRequested = 122
        <EnumDescription("Remove Unused Items", "This notification is sent when a list of items are set as not inuse for a store from the RemoveUnusedItemsTask")> RemoveUnusedItems = 57
        <EnumDescription("LiveLink Activation Success", "This notification is sent when a LiveLink is successfully activated")> LiveLinkActivationSuccess = 58
        <EnumDescription("LiveLink Activation Failure", "This notification is sent when a LiveLink activation fails")> LiveLinkActivationFailure = 59
        <EnumDescription("Electronic Supply Order Failure", "This notification is sent when an electronic supply order fails to transmit to a vendor")> ElectronicSupplyOrderFailure = 60
        ''' <summary>
        ''' BackupElectronicSupplyOrderOnFailure = 165 sits between 60 and 62 in the source, while
        ''' by value it falls between ForecastImportRequestFailureFromAPI = 164 and ExpenseTransfer
        ''' = 166.
        ''' </summary>
        <EnumDescription("Backup Electronic Supply Order Failure", "This notification is sent when backup electronic supply order fails to transmit to a S3")> BackupElectronicSupplyOrderOnFailure = 165
        <EnumDescription("Pending Transfer Notification", "This notification is sent when a transfer hasn't been received whitin 48 hours")> PendingTransferNotification = 62
        <EnumDescription("DataHub Communications Failure", "This notification is sent when communications with the DataHub have failed after repeated retries")> DataHubNotification = 63
        <EnumDescription("New Inventory Item", "This notification is sent when new inventory item has been added")> NewInventoryItem = 64
        <EnumDescription("Lock Period Notification", "This notification is sent when")> LockPeriodNotification = 65
        <EnumDescription("Work Order - Created", "This notification is sent when a new Asset Work Order is created")> WorkOrderCreated = 66
        <EnumDescription("Work Order - Vendor Accepted", "This notification is sent when a Vendor Accepts an Asset Work Order")> WorkOrderVendorAccepted = 67
        <EnumDescription("Work Order - Vendor Declined", "This notification is sent when a Vendor Declines an Asset Work Order")> WorkOrderVendorDeclined = 68
        <EnumDescription("Work Order - New Quote", "This notification is sent when a Vendor Creates a new Quotation")> WorkOrderNewQuotation = 69
        <EnumDescription("Work Order - Quote Accepted - Store", "This notification is sent to the Store when an Asset Work Order Quotation is accepted")> WorkOrderQuotationAcceptedStore = 70
        <EnumDescription("Work Order - Quote Declined - Store", "This notification is sent to the Store when an Asset Work Order Quotation is declined")> WorkOrderQuotationDeclinedStore = 71
        <EnumDescription("Work Order - Quote Accepted - Vendor", "This notification is sent to the Vendor when an Asset Work Order Quotation is accepted")> WorkOrderQuotationAcceptedVendor = 72
        <EnumDescription("Work Order - Quote Declined - Vendor", "This notification is sent to the Vendor when an Asset Work Order Quotation is declined")> WorkOrderQuotationDeclinedVendor = 73
        <EnumDescription("Asset Condemnation Request", "This notification is sent to the Store when an Asset Condemnation is requested by a Vendor")> AssetCondemnationRequest = 74
        <EnumDescription("Asset Condemnation Approved - Vendor", "This notification is sent to the Vendor when an Asset Condemnation request is Approved")> AssetCondemnationApprovedVendor = 75
        <EnumDescription("Asset Condemnation Declined - Vendor", "This notification is sent to the Vendor when an Asset Condemnation request is Declined")> AssetCondemnationDeclinedVendor = 76
        <EnumDescription("Asset Condemnation Approved - Store", "This notification is sent to the Store when an Asset Condemnation request is Approved")> AssetCondemnationApprovedStore = 77
        <EnumDescription("Asset Condemnation Declined - Store", "This notification is sent to the Store when an Asset Condemnation request is Declined")> AssetCondemnationDeclinedStore = 78
        <EnumDescription("Work Order - Invoiced", "This notification is sent to the Store when a Work Order Invoice is submitted")> WorkOrderInvoiced = 79
        <EnumDescription("Labor - Schedule Not Confirmed", "This notification is sent to the store when the store labor schedule is not confirmed before the deadline")> LaborScheduleNotConfirmed = 80
        <EnumDescription("Banking Deposit Bag Count Variance", "This notification is sent when there is a variance in the number of deposit bags")> BankingDepositBagCountVariance = 81
        <EnumDescription("Tank Reconciliation Variance", "This notification is sent when the Tank Reconciliation Variance is over the limit")> TankReconciliationVariance = 82
        <EnumDescription("Meter Reconciliation Variance", "This notification is sent when the Meter Reconciliation Variance is over the limit")> MeterReconciliationVariance = 83
        <EnumDescription("Work Order - Unapproved Level 1 Alert", "This notification is sent to Area Managers when work orders has been pending for a specified amount of time.")> UnApprovedWorkOrderLevel1Alert = 84
        <EnumDescription("Work Order - Unapproved Level 2 Alert", "This notification is sent to Head Office when work orders has been pending for a specified amount of time.")> UnApprovedWorkOrderLevel2Alert = 85
        <EnumDescription("Work Order - Created - Requires Approval", "This notification is sent when a new Asset Work Order is created but requires approval")> WorkOrderCreatedRequiresApproval = 86
        <EnumDescription("Work Order - Approval Declined", "This notification is sent when an Asset Work Order has been declined")> WorkOrderApprovalDeclined = 87
        <EnumDescription("Withheld Cash Bags", "This notification is sent when cash bags have been withheld during cash reconciliation")> WithheldCashBags = 88
        <EnumDescription("Lost Stolen Card", "This notification is sent when a loyalty card is lost or stolen")> LostStolenCard = 89
        <EnumDescription("Unauthorised Tanks", "This notification is sent when the fuel tank reconciliation has not been authorised for the close of business day")> UnauthorisedTanks = 90
        <EnumDescription("Unauthorised Meters", "This notification is sent when the fuel meter reconciliation has not been authorised for the close of business day")> UnauthorisedMeters = 91
        <EnumDescription("Shift Validation Mismatch", "This notification is sent when the Shift Validation was not match")> ShiftValidationMismatch = 92
        <EnumDescription("Work Order - Invoice Pending - Vendor", "This notification is sent to the Vendor when an Asset Work Order Invoice is pending payment")> WorkOrderInvoicePendingVendor = 93
        <EnumDescription("Work Order - Invoice Pending - Store", "This notification is sent to the Store when an Asset Work Order Invoice is pending payment")> WorkOrderInvoicePendingStore = 94
        <EnumDescription("Work Order - New Quotation Threshold", "This notification is sent when a Vendor Creates a new Quotation item of a specific threshold")> WorkOrderNewQuotationThreshold = 95
        <EnumDescription("Labour - Overtime Alert", "This notification is sent when an employee is approaching a specified threshold worked hours")> LabourOvertimeAlert = 96
        <EnumDescription("Labour - Compliance Alert", "This notification is sent when an employee is on the clock more than eight hours for a single day")> LabourComplianceAlert = 97
        <EnumDescription("Training scheduled today", "Training scheduled today")> TrainingScheduledToday = 98
        ''' <summary>
        ''' The strings for TrainingStarted and TrainingPassed end with a space, so an exact
        ''' comparison against these labels must include that space.
        ''' </summary>
        <EnumDescription("Training started ", "Training started ")> TrainingStarted = 99
        <EnumDescription("Training completed", "Training completed")> TrainingCompleted = 100
        <EnumDescription("Training passed ", "Training passed ")> TrainingPassed = 101
        <EnumDescription("Training failed", "Training failed")> TrainingFailed = 102
        <EnumDescription("Training missed", "Training missed")> TrainingMissed = 103
        ''' <summary>
        ''' For 104 to 108 the second string repeats the member name instead of a sentence, so text
        ''' shown from it reads as a code name, for example "TrainingLowParticipation".
        ''' </summary>
        <EnumDescription("Training low participation", "TrainingLowParticipation")> TrainingLowParticipation = 104
        <EnumDescription("Training high participation", "TrainingHighParticipation")> TrainingHighParticipation = 105
        <EnumDescription("Forecast Change Variance", "ForecastChangeVariance")> ForecastChangeVariance = 106
        <EnumDescription("Pay Change Alert", "PayChangeAlert")> PayChangeAlert = 107
        <EnumDescription("Employee Termination Alert", "EmployeeTerminationAlert")> EmployeeTerminationAlert = 108
        <EnumDescription("Day Validation Mismatch", "This notification is sent when the Day Validation resulted in a mismatch.")> DayValidationMismatch = 109
        <EnumDescription("LiveLink Process Error", "This notification is sent when LiveLink gets error during data processing.")> LiveLinkProcessError = 110
        <EnumDescription("LiveLink Process Warning", "This notification is sent when LiveLink gets warning during data processing.")> LiveLinkProcessWarning = 111
        <EnumDescription("LiveLink Process Information", "This notification is sent for LiveLink data processing infomation.")> LiveLinkProcessInformation = 112
        <EnumDescription("Redeem Customer Benefit", "This notification is sent when a customer redeems the benefit belonging to another customer.")> RedeemCustomerBenefit = 113
        <EnumDescription("Unredeemed Expiring Benefits", "This notification is sent when there are unredeemed benefits which are expiring before the current benifit which is being redeemed")> UnredeemedExpiringBenefits = 114
        <EnumDescription("Labor - All stores in zone have confirmed schedules", "This notification is sent when all stores in a zone have confirmed their schedule")> LaborSchedulesInZoneConfirmed = 115
        <EnumDescription("Data Export Failure", "This notification is sent when export gets error ")> DataExportFailureNotification = 116
        <EnumDescription("Labor - Area Manager have confirmed all schedules in zone", "This notification is sent when an area manager approved all submitted schedules in a zone")> LaborSchedulesInZoneApproved = 117
        <EnumDescription("Data Export Success", "This notification is sent when a data export is successful")> DataExportSuccessNotification = 118
        <EnumDescription("Cashier Validation Mismatch", "This notification is sent when the Cashier Validation resulted in a mismatch.")> CashierValidationMismatch = 119
        <EnumDescription("Data Validation Export Completed", "This notification is sent when the Data Validation Export is completed.")> DataValidationExportComplete = 120
        <EnumDescription("New Vendor Item Created", "This notification is sent when a new vendor item is available for ordering in store")> NewVendorEntityItem = 121
        <EnumDescription("Labour Period Close Notification", "This notification is sent when a labour period close is completed")> LabourPeriodClose = 124
        <EnumDescription("Employees - Multi store employee added", "This notification is sent when an employee is added to another store as a multi store employee")> MultiStoreEmployeeAdded = 125
        <EnumDescription("Employees - User forgot password", "This notification is sent when an employee requests a password reset due to a forgotten password")> UserForgotPassword = 126
        <EnumDescription("Employees - User Logon Disabled", "This notification is sent when a user is disabled due to too many failed login attempts")> UserLogonDisabled = 127
        <EnumDescription("Transfer Received", "This notification is sent when a transfer is received")> TransferReceived = 128
        <EnumDescription("StoredValue - StoredValueReconciliationError", "This notification is sent if any errors during the StoredValue reconciliation process.")> StoredValueReconciliationError = 129
        <EnumDescription("StoredValue - StoredValueReconciliationInformation", "This notification is sent during the StoredValue reconciliation process.")> StoredValueReconciliationInformation = 130
        <EnumDescription("Data Import Warning", "This notification is sent when a data import is successful but has some warnings that need to be checked")> DataImportWarningNotification = 131
        <EnumDescription("LoyaltyBenefitAllocation - Started", "This notification is sent when the benefit allocation process started.")> LoyaltyBenefitAllocationStarted = 132
        <EnumDescription("LoyaltyBenefitAllocation - Completed", "This notification is sent when the benefit allocation process completed.")> LoyaltyBenefitAllocationCompleted = 133
        <EnumDescription("SalesInjection - Process Status", "This notification is sent during the sales injection.")> SalesInjectionProcessStatus = 136
        <EnumDescription("Banking Close - Unfinalized Days", "This notification is sent when a store has gone at least a day without an authorized banking close record.")> BankingCloseUnfinalizedDays = 137
        <EnumDescription("Credit Memo - Submitted Claim", "This notification is sent when a claim has been submitted.")> SubmittedClaimNotificationToVendor = 138
        <EnumDescription("Scheduled Reports Failure", "This notification is sent when a scheduled report fails to generate.")> ScheduledReportFailure = 139
        <EnumDescription("Invalid Number Of Shipments", "This notification is sent when the received ASN data fails validation.")> InvalidNumberOfShipments = 140
        <EnumDescription("Invalid Shipment Information", "This notification is sent when a Shipment received as part of the ASN process contains invalid information.")> InvalidShipmentInformation = 141
        <EnumDescription("Order Publish - Missing Unit Translation", "This notification is sent when there is missing unit translation in exporting orders")> OrderPublishMissingUnitTranslation = 142
        <EnumDescription("Petty Cash - Budget Exceeded", "This notification is sent when the budget for a general ledger account is exceeded for a specific fiscal month")> PettyCashBudgetExceeded = 143
        ''' <summary>
        ''' The values with no member are 4, 10, 14, 16, 17, 33, 35, 41, 45, 123 and 145 to 152. The
        ''' highest value in use is 168, so each of these gaps and 169 upward are open when a member
        ''' is added.
        ''' </summary>
        <EnumDescription("Data Import New Item Added Successfully", "This notificaiton is sent when a data import adds a new inventory item.")> DataImportNewItem = 144
        <EnumDescription("Data Import Update", "This notification is sent when there are updates performed during the import process")>
        <SupportsXSLTTransformation()>
        DataImportUpdateNotification = 153
        <EnumDescription("Auto Assign Inventory Count Case Unit Notification", "This notification is sent when the Auto Assign Inventory Count Case Unit process has completed")> UOMAssignmentProcessCompleted = 154
        <EnumDescription("Order Confirmation Not Received", "This notification is sent when order confirmation is not received from vendor")> OrderConfirmationNotReceived = 155
        <EnumDescription("Scheduled Order Imported", "This notification is sent when a scheduled order is imported from vendor")>
        <SupportsXSLTTransformation()>
        ScheduledOrderImported = 156
        <EnumDescription("Daily Sales Report Banking Close", "This notification is sent when banking close event is triggared")>
        <SupportsXSLTTransformation()>
        DailySalesReportBankingClose = 157
        <EnumDescription("Offsite Sales Location Updated", "This notification is sent when an offsite sales location is created, deactivated, or re-activated")>
        <SupportsXSLTTransformation()>
        OffsiteSalesLocationActivated = 158
        <EnumDescription("Web Service Call Failure", "This notification is sent when a web service call fails.")>
        <SupportsXSLTTransformation()>
        WebServiceCallFailure = 159
        <EnumDescription("Monthly Count is Applied", "This notification is sent when the monthly count is applied")>
        <SupportsXSLTTransformation()>
        MonthlyCountApplied = 160
        <EnumDescription("End of Month Complete", "This notification is sent when the End of Month process completes successfully")>
        <SupportsXSLTTransformation()>
        EndOfMonthComplete = 161
        <EnumDescription("Forecasting - Manager Edits Overwritten", "This notification is sent when a new forecast request overwrote existing manager edits.")> ForecastManagerEditsOverwritten = 162
        <EnumDescription("Forecasting API - Import Request", "This notification is sent when a forecast import request is called from the API.")> ForecastImportRequestFromAPI = 163
        <EnumDescription("Forecasting API - Request Failed", "This notification is sent when a forecast import request is rejected from the API.")> ForecastImportRequestFailureFromAPI = 164
        <EnumDescription("Expense Transfer in End of Month", "This notification is for each Expense Transfer included in a completed End of Month.")>
        <SupportsXSLTTransformation()>
        ExpenseTransfer = 166
        ''' <summary>
        ''' Members 167 and 168 use an underscore in their names. Enum.ToString and Enum.Parse work
        ''' with those exact names, such as "DailySalesFinalizeDay_subject".
        ''' </summary>
        <EnumDescription("Daily Sales and Finalize Day email - subject", "This report item has the subject of the email created.")> DailySalesFinalizeDay_subject = 167
        <EnumDescription("Daily Sales and Finalize Day email - body", "This report item has the body of the email created.")> DailySalesFinalizeDay_body = 168
    End Enum

#Region "AutoSelectNoticeTypeList"
    ''' <summary>
    ''' A new list is built on every read. Callers may add or remove members without affecting
    ''' anyone else, and each access allocates a new list.
    ''' </summary>
    Public Shared ReadOnly Property SystemAutoSelectNoticeTypeList() As List(Of AutoNotificationType)
        Get
            ' The list holds 26 members in no numeric order, so Contains scans up to 26 entries.
            ' DataExportSuccessNotification and DataExportFailureNotification are not among them.
            Return New List(Of AutoNotificationType) From {
                AutoNotificationType.SupplyOrderNotification,
                AutoNotificationType.ElectronicSupplyOrderNotification,
                AutoNotificationType.CreditNoteNotification,
                AutoNotificationType.DirectDebitNotification,
                AutoNotificationType.ExceptionNotification,
                AutoNotificationType.LeaseNotification,
                AutoNotificationType.ContractNotification,
                AutoNotificationType.ScheduledOrdersReport,
                AutoNotificationType.DataImportSuccessNotification,
                AutoNotificationType.DataImportNewItem,
                AutoNotificationType.DataImportFailureNotification,
                AutoNotificationType.DataImportOverviewNotification,
                AutoNotificationType.SupplyOrderRejectedNotification,
                AutoNotificationType.TransferSent,
                AutoNotificationType.TransferRequested,
                AutoNotificationType.PendingTransferNotification,
                AutoNotificationType.WorkOrderCreated,
                AutoNotificationType.WorkOrderQuotationAcceptedVendor,
                AutoNotificationType.WorkOrderQuotationDeclinedVendor,
                AutoNotificationType.AssetCondemnationApprovedVendor,
                AutoNotificationType.AssetCondemnationDeclinedVendor,
                AutoNotificationType.WorkOrderInvoicePendingVendor,
                AutoNotificationType.SubmittedClaimNotificationToVendor,
                AutoNotificationType.ScheduledReportFailure,
                AutoNotificationType.InvalidNumberOfShipments,
                AutoNotificationType.OrderConfirmationNotReceived
            }
        End Get
    End Property

    ''' <summary>
    ''' Every member here is also in SystemAutoSelectNoticeTypeList.
    ''' </summary>
    Public Shared ReadOnly Property VendorLinkedNoticeTypeList() As List(Of AutoNotificationType)
        Get
            ' This list has five members. CreditNoteNotification is here but not in
            ' AlwaysSendSystemAutoSelectNoticeTypeList, while the other four are in both.
            Return New List(Of AutoNotificationType) From {
                AutoNotificationType.SupplyOrderNotification,
                AutoNotificationType.ElectronicSupplyOrderNotification,
                AutoNotificationType.CreditNoteNotification,
                AutoNotificationType.ScheduledOrdersReport,
                AutoNotificationType.OrderConfirmationNotReceived
            }
        End Get
    End Property

    ''' <summary>
    ''' DataImportUpdateNotification and DataImportWarningNotification are not in
    ''' SystemAutoSelectNoticeTypeList; the other four members are.
    ''' </summary>
    Public Shared ReadOnly Property DataImportNoticeTypeList() As List(Of AutoNotificationType)
        Get
            ' These are exactly the six members whose first string begins with "Data Import". A
            ' new import member is not picked up by its label and has to be added to this list by
            ' hand.
            Return New List(Of AutoNotificationType) From {
                AutoNotificationType.DataImportSuccessNotification,
                AutoNotificationType.DataImportFailureNotification,
                AutoNotificationType.DataImportNewItem,
                AutoNotificationType.DataImportOverviewNotification,
                AutoNotificationType.DataImportUpdateNotification,
                AutoNotificationType.DataImportWarningNotification
            }
        End Get
    End Property
    ''' <summary>
    ''' Two members, 116 and 118, neither of which is in SystemAutoSelectNoticeTypeList. DataExport
    ''' = 53 and DataValidationExportComplete = 120 are not included.
    ''' </summary>
    Public Shared ReadOnly Property DataExportNoticeTypeList() As List(Of AutoNotificationType)
        Get
            ' A new list is built on each read, as for the other lists, so a caller may change the
            ' result without affecting later reads.
            Return New List(Of AutoNotificationType) From {
                AutoNotificationType.DataExportSuccessNotification,
                AutoNotificationType.DataExportFailureNotification
            }
        End Get
    End Property
#End Region

#Region "AlwaysSendList"
    ''' <summary>
    ''' Every member here is also in SystemAutoSelectNoticeTypeList. That list's members left
    ''' out here are CreditNoteNotification, DirectDebitNotification, ExceptionNotification,
    ''' LeaseNotification, ContractNotification, DataImportSuccessNotification,
    ''' DataImportNewItem, DataImportFailureNotification, DataImportOverviewNotification,
    ''' SupplyOrderRejectedNotification, TransferSent, TransferRequested and
    ''' PendingTransferNotification.
    ''' </summary>
    Public Shared ReadOnly Property AlwaysSendSystemAutoSelectNoticeTypeList() As List(Of AutoNotificationType)
        Get
            ' These are 13 of the 26 members of SystemAutoSelectNoticeTypeList, kept in the same
            ' relative order as there, so the two lists can be compared side by side when either
            ' changes.
            Return New List(Of AutoNotificationType) From {
                AutoNotificationType.SupplyOrderNotification,
                AutoNotificationType.ElectronicSupplyOrderNotification,
                AutoNotificationType.ScheduledOrdersReport,
                AutoNotificationType.WorkOrderCreated,
                AutoNotificationType.WorkOrderQuotationAcceptedVendor,
                AutoNotificationType.WorkOrderQuotationDeclinedVendor,
                AutoNotificationType.AssetCondemnationApprovedVendor,
                AutoNotificationType.AssetCondemnationDeclinedVendor,
                AutoNotificationType.WorkOrderInvoicePendingVendor,
                AutoNotificationType.SubmittedClaimNotificationToVendor,
                AutoNotificationType.ScheduledReportFailure,
                AutoNotificationType.InvalidNumberOfShipments,
                AutoNotificationType.OrderConfirmationNotReceived
            }
        End Get
    End Property
#End Region

    ''' <summary>
    ''' AutoNotificationGroup
    ''' </summary>
    Public Enum AutoNotificationGroup
        ''' <summary>
        ''' Values run 0 to 14 with no gaps. EnumDescription takes a single string here, unlike the
        ''' two-string form on AutoNotificationType.
        ''' </summary>
        <EnumDescription("Unknown")> Unknown = 0
        <EnumDescription("Cash And Banking")> CashAndBanking = 1
        <EnumDescription("Employees")> Employees = 2
        <EnumDescription("Inventory")> Inventory = 3
        <EnumDescription("Ordering")> Ordering = 4
        <EnumDescription("Reminder")> Reminder = 5
        <EnumDescription("Security")> Security = 6
        <EnumDescription("System Monitor")> SystemMonitor = 7
        <EnumDescription("Work Flow")> WorkFlow = 8
        <EnumDescription("Other")> Other = 9
        <EnumDescription("Loyalty")> Loyalty = 10
        <EnumDescription("Import And Export")> ImportAndExport = 11
        <EnumDescription("Polling")> Polling = 12
        <EnumDescription("Validation")> Validation = 13
        ''' <summary>
        ''' AccountingAndFinancial = 14 is the highest value. Its label uses "&amp;" while the
        ''' member name spells out "And", so a search by name and a search by label differ.
        ''' </summary>
        <EnumDescription("Accounting & Financial")> AccountingAndFinancial = 14
    End Enum

    ''' <summary>
    ''' NotifyReplyToType
    ''' </summary>
    Public Enum NotifyReplyToType
        ''' <summary>
        ''' The values are 1, 2 and 4, with no 3. Converting 3 to this enum does not throw; it
        ''' gives a value with no name.
        ''' </summary>
        <EnumDescription("No Reply Allowed")> NoReplyAllowed = 1
        <EnumDescription("Logged On User")> LoggedOnUser = 2
        ''' <summary>
        ''' LoggedOnUser is 2 in both this enum and NotifyWhoType, but AsBelow is 4 here and 6
        ''' there. Converting between the two enums by number changes meaning for AsBelow.
        ''' </summary>
        <EnumDescription("As Below")> AsBelow = 4
    End Enum

    ''' <summary>
    ''' MessageType
    ''' </summary>
    Public Enum MessageType
        ''' <summary>
        ''' MessageType and SubjectType have the same names and values but are separate types.
        ''' Assigning one to a variable of the other needs an explicit conversion under Option
        ''' Strict On.
        ''' </summary>
        <EnumDescription("System Generated")> SystemGenerated = 1
        <EnumDescription("As Below")> AsBelow = 2
    End Enum

    ''' <summary>
    ''' SubjectType
    ''' </summary>
    Public Enum SubjectType
        ''' <summary>
        ''' Neither MessageType nor SubjectType has a member for 0. The default value of a variable
        ''' of either type is therefore an unnamed value until something is assigned.
        ''' </summary>
        <EnumDescription("System Generated")> SystemGenerated = 1
        <EnumDescription("As Below")> AsBelow = 2
    End Enum

    ''' <summary>
    ''' NotifyWhoType
    ''' </summary>
    Public Enum NotifyWhoType
        ''' <summary>
        ''' The values run 1, 2, 4, 5 and 6, with no 3, so converting 3 gives a value with no
        ''' name.
        ''' </summary>
        <EnumDescription("System Auto Select")> SystemAutoSelect = 1
        ''' <summary>
        ''' NotifyWhoType also has no member for 0, so an unassigned variable of this type holds an
        ''' unnamed value. SystemAutoSelect = 1 is the lowest named value.
        ''' </summary>
        <EnumDescription("Logged On User")> LoggedOnUser = 2
        <EnumDescription("Head Office")> HeadOffice = 4
        <EnumDescription("Store Contact")> StoreContact = 5
        ''' <summary>
        ''' AsBelow = 6 is the highest value. Adding a member at 3 would fill the existing gap, and
        ''' adding one after 6 would not change any existing value.
        ''' </summary>
        <EnumDescription("As Below")> AsBelow = 6
    End Enum

#End Region

End Class

#End Region
