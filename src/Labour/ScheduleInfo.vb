' Holds one schedule time bar record: its start and end, position, employee, pay values and four
' clock tolerances in minutes. It can be filled from a data reader, a dictionary, explicit values
' or another instance. Every constructor ends in a NewExtended overload that runs ZeroOutNulls, so
' tolerances left at the Integer.MinValue sentinel become zero. The tolerances widen the scheduled
' start and end into allowed and expected windows, and the punch functions test a
' SimpleTimePunch's time against those windows. Each property setter clears a cached Items
' dictionary, which is rebuilt from the fields on the next read, and Empty supplies one shared
' instance filled with sentinel values.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Diagnostics

Imports System 

Namespace Labour

    ''' <summary>
    ''' Serializable lets instances be serialized as a whole. The class takes its Items contract
    ''' from MxBusinessObject and overrides it below.
    ''' </summary>
    <Serializable()>
    Public Class ScheduleInfo
        Inherits MxBusinessObject

        ''' <summary>
        ''' Every backing field is hidden from the debugger, so a debugger view of an instance shows
        ''' the public properties rather than each value twice.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _scheduleTimeBarID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _schedulePositionID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _employeeID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _overridePayRate As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _scheduleTimeBarStartDateTime As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _scheduleTimeBarEndDateTime As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _scheduleTimeBarNotes As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _attendShiftID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _salary As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _scheduleTemplateID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _scheduleID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _jobID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _name As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _isSalesRelated As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _postionPayRate As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _priority As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _calculatePayroll As Boolean
        ''' <summary>
        ''' The four clock tolerances are minute counts, because the range properties pass them to
        ''' DateTime.AddMinutes. Integer.MinValue is the fallback the reader and dictionary
        ''' constructors supply, and ZeroOutNulls replaces it with 0 during construction.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _earlyClockIn As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _earlyClockOut As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lateClockIn As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lateClockOut As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _labourAgeCategoryId As Integer
        ''' <summary>
        ''' This is the lazily created shared instance returned by Empty. It is built on first
        ''' access and reused after that.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As ScheduleInfo
        ''' <summary>
        ''' This is the cached name-to-value map behind Items. Nothing means it is stale and must be
        ''' rebuilt, and every property setter sets it back to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Runs from every construction path through NewExtended. It turns an Integer.MinValue
        ''' tolerance into 0, so the range arithmetic below shifts by zero minutes instead of a huge
        ''' offset. It writes through the property setters, so it also clears the Items cache.
        ''' </summary>
        Private Sub ZeroOutNulls()
            ' Example: a row with no EarlyClockIn value is read as Integer.MinValue and becomes 0,
            ' so AllowedStartRange then begins exactly at ScheduleTimeBarStartDateTime.
            If EarlyClockIn = Int32.MinValue Then EarlyClockIn = 0
            If EarlyClockOut = Int32.MinValue Then EarlyClockOut = 0
            If LateClockIn = Int32.MinValue Then LateClockIn = 0
            If LateClockOut = Int32.MinValue Then LateClockOut = 0
        End Sub

        ''' <summary>
        ''' This spans the whole shift with its tolerances: the start moved earlier by EarlyClockIn
        ''' and the end moved later by LateClockOut. Example: a 09:00 to 17:00 bar with EarlyClockIn
        ''' 10 and LateClockOut 20 gives 08:50 to 17:20.
        ''' </summary>
        Public ReadOnly Property AllowedOuterRange() As Range(Of DateTime)
            Get
                Return New Range(Of DateTime)(ScheduleTimeBarStartDateTime.AddMinutes(-EarlyClockIn), ScheduleTimeBarEndDateTime.AddMinutes(LateClockOut))
            End Get
        End Property
        ''' <summary>
        ''' This is the window around the scheduled start in which a clock-in counts as on time:
        ''' EarlyClockIn minutes before it to LateClockIn minutes after it. Example: start 09:00,
        ''' EarlyClockIn 10, LateClockIn 5 gives 08:50 to 09:05.
        ''' </summary>
        Public ReadOnly Property AllowedStartRange() As Range(Of DateTime)
            Get
                Return New Range(Of DateTime)(ScheduleTimeBarStartDateTime.AddMinutes(-EarlyClockIn), ScheduleTimeBarStartDateTime.AddMinutes(LateClockIn))
            End Get
        End Property
        ''' <summary>
        ''' This is the window around the scheduled end in which a clock-out counts as on time:
        ''' EarlyClockOut minutes before it to LateClockOut minutes after it. Example: end 17:00,
        ''' EarlyClockOut 15, LateClockOut 20 gives 16:45 to 17:20.
        ''' </summary>
        Public ReadOnly Property AllowedEndRange() As Range(Of DateTime)
            Get
                Return New Range(Of DateTime)(ScheduleTimeBarEndDateTime.AddMinutes(-EarlyClockOut), ScheduleTimeBarEndDateTime.AddMinutes(LateClockOut))
            End Get
        End Property
        ''' <summary>
        ''' This is AllowedOuterRange widened by outerLimitWindow more minutes on each side. It
        ''' bounds how far from the shift a punch may fall and still be judged early or late against
        ''' this schedule. Example: 08:50 to 17:20 with a window of 30 gives 08:20 to 17:50.
        ''' </summary>
        Public Function ExpectedOuterRange(ByVal outerLimitWindow As Integer) As Range(Of DateTime)
            Return New Range(Of DateTime)(ScheduleTimeBarStartDateTime.AddMinutes(-EarlyClockIn).AddMinutes(-outerLimitWindow), ScheduleTimeBarEndDateTime.AddMinutes(LateClockOut).AddMinutes(outerLimitWindow))
        End Function

        ''' <summary>
        ''' A clock-in is early when it falls between the expected outer start and the start of the
        ''' allowed start window. With the example values that is 08:20 to 08:50. Endpoint handling
        ''' is decided by Range.IsInRange with the True flag.
        ''' </summary>
        Public Function StartShiftTimePunchIsEarly(ByVal timePunch As SimpleTimePunch, ByVal outerLimitWindow As Integer) As Boolean
            Return New Range(Of DateTime)(ExpectedOuterRange(outerLimitWindow).Start, AllowedStartRange.Start).IsInRange(timePunch.Time, True)
        End Function
        ''' <summary>
        ''' A clock-out is early when it falls anywhere from the expected outer start up to the
        ''' start of the allowed end window. With the example values that is 08:20 to 16:45, so it
        ''' covers the scheduled shift itself as well as the early lead-in.
        ''' </summary>
        Public Function EndShiftTimePunchIsEarly(ByVal timePunch As SimpleTimePunch, ByVal outerLimitWindow As Integer) As Boolean
            Return New Range(Of DateTime)(ExpectedOuterRange(outerLimitWindow).Start, AllowedEndRange.Start).IsInRange(timePunch.Time, True)
        End Function
        ''' <summary>
        ''' A clock-in is late when it falls after the allowed start window closes and before the
        ''' allowed end window opens. With the example values that is 09:05 to 16:45. Only the
        ''' allowed ranges bound it.
        ''' </summary>
        Public Function StartShiftTimePunchIsLate(ByVal timePunch As SimpleTimePunch, ByVal outerLimitWindow As Integer) As Boolean
            Return New Range(Of DateTime)(AllowedStartRange.End, AllowedEndRange.Start).IsInRange(timePunch.Time, True)
        End Function
        ''' <summary>
        ''' A clock-out is late when it falls after the allowed end window closes and within the
        ''' expected outer end. With the example values that is 17:20 to 17:50.
        ''' </summary>
        Public Function EndShiftTimePunchIsLate(ByVal timePunch As SimpleTimePunch, ByVal outerLimitWindow As Integer) As Boolean
            Return New Range(Of DateTime)(AllowedEndRange.End, ExpectedOuterRange(outerLimitWindow).End).IsInRange(timePunch.Time, True)
        End Function

        Public Overridable Property ScheduleTimeBarID() As Long
            Get
                Return _scheduleTimeBarID
            End Get
            Set(ByVal value As Long)
                _scheduleTimeBarID = value
                ' Clearing the cache here and in every other setter keeps Items consistent with
                ' the fields. The next Items read rebuilds the whole map.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SchedulePositionID() As Long
            Get
                Return _schedulePositionID
            End Get
            Set(ByVal value As Long)
                _schedulePositionID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property EmployeeID() As Long
            Get
                Return _employeeID
            End Get
            Set(ByVal value As Long)
                _employeeID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property OverridePayRate() As Decimal
            Get
                Return _overridePayRate
            End Get
            Set(ByVal value As Decimal)
                _overridePayRate = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' The start and end times feed every range property and punch function, so changing either
        ''' one moves all the windows derived from it.
        ''' </summary>
        Public Overridable Property ScheduleTimeBarStartDateTime() As DateTime
            Get
                Return _scheduleTimeBarStartDateTime
            End Get
            Set(ByVal value As DateTime)
                _scheduleTimeBarStartDateTime = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ScheduleTimeBarEndDateTime() As DateTime
            Get
                Return _scheduleTimeBarEndDateTime
            End Get
            Set(ByVal value As DateTime)
                _scheduleTimeBarEndDateTime = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ScheduleTimeBarNotes() As String
            Get
                Return _scheduleTimeBarNotes
            End Get
            Set(ByVal value As String)
                _scheduleTimeBarNotes = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AttendShiftID() As Long
            Get
                Return _attendShiftID
            End Get
            Set(ByVal value As Long)
                _attendShiftID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Salary() As Decimal
            Get
                Return _salary
            End Get
            Set(ByVal value As Decimal)
                _salary = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ScheduleTemplateID() As Long
            Get
                Return _scheduleTemplateID
            End Get
            Set(ByVal value As Long)
                _scheduleTemplateID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ScheduleID() As Long
            Get
                Return _scheduleID
            End Get
            Set(ByVal value As Long)
                _scheduleID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property JobID() As Long
            Get
                Return _jobID
            End Get
            Set(ByVal value As Long)
                _jobID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property IsSalesRelated() As Boolean
            Get
                Return _isSalesRelated
            End Get
            Set(ByVal value As Boolean)
                _isSalesRelated = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property PostionPayRate() As Decimal
            Get
                Return _postionPayRate
            End Get
            Set(ByVal value As Decimal)
                _postionPayRate = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Priority() As Integer
            Get
                Return _priority
            End Get
            Set(ByVal value As Integer)
                _priority = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CalculatePayroll() As Boolean
            Get
                Return _calculatePayroll
            End Get
            Set(ByVal value As Boolean)
                _calculatePayroll = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' A larger EarlyClockIn moves the start of AllowedStartRange, AllowedOuterRange and
        ''' ExpectedOuterRange earlier by the same number of minutes.
        ''' </summary>
        Public Overridable Property EarlyClockIn() As Integer
            Get
                Return _earlyClockIn
            End Get
            Set(ByVal value As Integer)
                _earlyClockIn = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property EarlyClockOut() As Integer
            Get
                Return _earlyClockOut
            End Get
            Set(ByVal value As Integer)
                _earlyClockOut = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property LateClockIn() As Integer
            Get
                Return _lateClockIn
            End Get
            Set(ByVal value As Integer)
                _lateClockIn = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' LateClockOut extends both AllowedEndRange and the end of the outer ranges.
        ''' </summary>
        Public Overridable Property LateClockOut() As Integer
            Get
                Return _lateClockOut
            End Get
            Set(ByVal value As Integer)
                _lateClockOut = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property LabourAgeCategoryId() As Integer
            Get
                Return _labourAgeCategoryId
            End Get
            Set(ByVal value As Integer)
                _labourAgeCategoryId = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' A blank instance has zeroed fields. NewExtended still runs here, so this constructor
        ''' goes through the same normalisation as the others.
        ''' </summary>
        Public Sub New()
            NewExtended()
        End Sub

        ''' <summary>
        ''' Assigns the backing fields directly, so no setter runs and _items stays Nothing until
        ''' Items is first read. ZeroOutNulls then runs through NewExtended, so an explicit
        ''' Integer.MinValue tolerance argument is stored as 0.
        ''' </summary>
        Public Sub New(ByVal scheduleTimeBarID As Long, ByVal schedulePositionID As Long, ByVal employeeID As Long, ByVal overridePayRate As Decimal, ByVal scheduleTimeBarStartDateTime As DateTime, ByVal scheduleTimeBarEndDateTime As DateTime, ByVal scheduleTimeBarNotes As String, ByVal attendShiftID As Long, ByVal salary As Decimal, ByVal scheduleTemplateID As Long, ByVal scheduleID As Long, ByVal jobID As Long, ByVal name As String, ByVal isSalesRelated As Boolean, ByVal postionPayRate As Decimal, ByVal priority As Integer, ByVal calculatePayroll As Boolean, ByVal earlyClockIn As Integer, ByVal earlyClockOut As Integer, ByVal lateClockIn As Integer, ByVal lateClockOut As Integer, ByVal labourAgeCategoryId As Integer)
            _scheduleTimeBarID = scheduleTimeBarID
            _schedulePositionID = schedulePositionID
            _employeeID = employeeID
            _overridePayRate = overridePayRate
            _scheduleTimeBarStartDateTime = scheduleTimeBarStartDateTime
            _scheduleTimeBarEndDateTime = scheduleTimeBarEndDateTime
            _scheduleTimeBarNotes = scheduleTimeBarNotes
            _attendShiftID = attendShiftID
            _salary = salary
            _scheduleTemplateID = scheduleTemplateID
            _scheduleID = scheduleID
            _jobID = jobID
            _name = name
            _isSalesRelated = isSalesRelated
            _postionPayRate = postionPayRate
            _priority = priority
            _calculatePayroll = calculatePayroll
            _earlyClockIn = earlyClockIn
            _earlyClockOut = earlyClockOut
            _lateClockIn = lateClockIn
            _lateClockOut = lateClockOut
            _labourAgeCategoryId = labourAgeCategoryId
            NewExtended(scheduleTimeBarID, schedulePositionID, employeeID, overridePayRate, scheduleTimeBarStartDateTime, scheduleTimeBarEndDateTime, scheduleTimeBarNotes, attendShiftID, salary, scheduleTemplateID, scheduleID, jobID, name, isSalesRelated, postionPayRate, priority, calculatePayroll, earlyClockIn, earlyClockOut, lateClockIn, lateClockOut, labourAgeCategoryId)
        End Sub

        ''' <summary>
        ''' Each column is fetched by name, with a MinValue, DATETIME_NULL, Nothing or False value
        ''' as the fallback for that type. String columns fall back to Nothing here, whereas the
        ''' dictionary constructor uses String.Empty.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            _scheduleTimeBarID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ScheduleTimeBarID", Long.MinValue)
            _schedulePositionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SchedulePositionID", Long.MinValue)
            _employeeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue)
            _overridePayRate = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OverridePayRate", Decimal.MinValue)
            _scheduleTimeBarStartDateTime = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ScheduleTimeBarStartDateTime", MxConstants.DATETIME_NULL)
            _scheduleTimeBarEndDateTime = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ScheduleTimeBarEndDateTime", MxConstants.DATETIME_NULL)
            _scheduleTimeBarNotes = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ScheduleTimeBarNotes", Nothing)
            _attendShiftID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AttendShiftID", Long.MinValue)
            _salary = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Salary", Decimal.MinValue)
            _scheduleTemplateID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ScheduleTemplateID", Long.MinValue)
            _scheduleID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ScheduleID", Long.MinValue)
            _jobID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "JobID", Long.MinValue)
            _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
            _isSalesRelated = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsSalesRelated", False)
            _postionPayRate = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PostionPayRate", Decimal.MinValue)
            _priority = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Priority", Integer.MinValue)
            _calculatePayroll = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "CalculatePayroll", False)
            _earlyClockIn = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EarlyClockIn", Integer.MinValue)
            _earlyClockOut = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EarlyClockOut", Integer.MinValue)
            _lateClockIn = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "LateClockIn", Integer.MinValue)
            _lateClockOut = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "LateClockOut", Integer.MinValue)
            _labourAgeCategoryId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "LabourAgeCategoryId", Integer.MinValue)
            ' Normalisation runs before the reader is closed. By default the reader is closed once
            ' this single record is built; passing closeAfterRead as False leaves it open for the
            ' caller.
            NewExtended(reader)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Mirrors the reader constructor key for key. The one difference is that Name and
        ''' ScheduleTimeBarNotes fall back to String.Empty instead of Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _scheduleTimeBarID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ScheduleTimeBarID", Long.MinValue)
            _schedulePositionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SchedulePositionID", Long.MinValue)
            _employeeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeID", Long.MinValue)
            _overridePayRate = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OverridePayRate", Decimal.MinValue)
            _scheduleTimeBarStartDateTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ScheduleTimeBarStartDateTime", MxConstants.DATETIME_NULL)
            _scheduleTimeBarEndDateTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ScheduleTimeBarEndDateTime", MxConstants.DATETIME_NULL)
            _scheduleTimeBarNotes = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ScheduleTimeBarNotes", String.Empty)
            _attendShiftID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AttendShiftID", Long.MinValue)
            _salary = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Salary", Decimal.MinValue)
            _scheduleTemplateID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ScheduleTemplateID", Long.MinValue)
            _scheduleID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ScheduleID", Long.MinValue)
            _jobID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "JobID", Long.MinValue)
            _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
            _isSalesRelated = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSalesRelated", False)
            _postionPayRate = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PostionPayRate", Decimal.MinValue)
            _priority = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Priority", Integer.MinValue)
            _calculatePayroll = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "CalculatePayroll", False)
            _earlyClockIn = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EarlyClockIn", Integer.MinValue)
            _earlyClockOut = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EarlyClockOut", Integer.MinValue)
            _lateClockIn = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "LateClockIn", Integer.MinValue)
            _lateClockOut = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "LateClockOut", Integer.MinValue)
            _labourAgeCategoryId = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "LabourAgeCategoryId", Integer.MinValue)
            NewExtended(dictionary)
        End Sub

        ''' <summary>
        ''' Copies through the property setters rather than the fields, so any overridden getters on
        ''' source and setters on this instance take part. Each assignment clears _items.
        ''' </summary>
        Public Sub New(ByVal source As ScheduleInfo)
            ScheduleTimeBarID = source.ScheduleTimeBarID
            SchedulePositionID = source.SchedulePositionID
            EmployeeID = source.EmployeeID
            OverridePayRate = source.OverridePayRate
            ScheduleTimeBarStartDateTime = source.ScheduleTimeBarStartDateTime
            ScheduleTimeBarEndDateTime = source.ScheduleTimeBarEndDateTime
            ScheduleTimeBarNotes = source.ScheduleTimeBarNotes
            AttendShiftID = source.AttendShiftID
            Salary = source.Salary
            ScheduleTemplateID = source.ScheduleTemplateID
            ScheduleID = source.ScheduleID
            JobID = source.JobID
            Name = source.Name
            IsSalesRelated = source.IsSalesRelated
            PostionPayRate = source.PostionPayRate
            Priority = source.Priority
            CalculatePayroll = source.CalculatePayroll
            EarlyClockIn = source.EarlyClockIn
            EarlyClockOut = source.EarlyClockOut
            LateClockIn = source.LateClockIn
            LateClockOut = source.LateClockOut
            LabourAgeCategoryId = source.LabourAgeCategoryId
            ' ZeroOutNulls runs after the copy as well, so a source holding Integer.MinValue
            ' tolerances yields a copy holding 0.
            NewExtended(source)
        End Sub

        ''' <summary>
        ''' XmlIgnore keeps this computed map out of XML serialization, so only the individual
        ''' properties are written.
        ''' </summary>
        <XmlIgnore()>
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The map is built only when the cache is Nothing, which happens at first read or
                ' after any setter ran. Until a setter runs again, repeated reads return the same
                ' dictionary object.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    ' Values come from the backing fields, not the Overridable properties. An
                    ' override in a derived class is therefore not reflected here, and the keys
                    ' use the same names and order as PropertyInformation.
                    _items.Add("ScheduleTimeBarID", _scheduleTimeBarID)
                    _items.Add("SchedulePositionID", _schedulePositionID)
                    _items.Add("EmployeeID", _employeeID)
                    _items.Add("OverridePayRate", _overridePayRate)
                    _items.Add("ScheduleTimeBarStartDateTime", _scheduleTimeBarStartDateTime)
                    _items.Add("ScheduleTimeBarEndDateTime", _scheduleTimeBarEndDateTime)
                    _items.Add("ScheduleTimeBarNotes", _scheduleTimeBarNotes)
                    _items.Add("AttendShiftID", _attendShiftID)
                    _items.Add("Salary", _salary)
                    _items.Add("ScheduleTemplateID", _scheduleTemplateID)
                    _items.Add("ScheduleID", _scheduleID)
                    _items.Add("JobID", _jobID)
                    _items.Add("Name", _name)
                    _items.Add("IsSalesRelated", _isSalesRelated)
                    _items.Add("PostionPayRate", _postionPayRate)
                    _items.Add("Priority", _priority)
                    _items.Add("CalculatePayroll", _calculatePayroll)
                    _items.Add("EarlyClockIn", _earlyClockIn)
                    _items.Add("EarlyClockOut", _earlyClockOut)
                    _items.Add("LateClockIn", _lateClockIn)
                    _items.Add("LateClockOut", _lateClockOut)
                    _items.Add("LabourAgeCategoryId", _labourAgeCategoryId)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' This is a single shared instance that is created once and then reused. Its values are
        ''' set through the setters after construction has finished, so ZeroOutNulls never sees them
        ''' and the tolerances here stay at Integer.MinValue, unlike instances from the
        ''' constructors.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ScheduleInfo
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New ScheduleInfo()
                    With emptyInstance
                        .ScheduleTimeBarID = Long.MinValue
                        .SchedulePositionID = Long.MinValue
                        .EmployeeID = Long.MinValue
                        .OverridePayRate = Decimal.MinValue
                        ' The date fields use the MxConstants.DATETIME_NULL sentinel, matching the
                        ' fallback the reader and dictionary constructors use for these fields.
                        .ScheduleTimeBarStartDateTime = MxConstants.DATETIME_NULL
                        .ScheduleTimeBarEndDateTime = MxConstants.DATETIME_NULL
                        .ScheduleTimeBarNotes = String.Empty
                        .AttendShiftID = Long.MinValue
                        .Salary = Decimal.MinValue
                        .ScheduleTemplateID = Long.MinValue
                        .ScheduleID = Long.MinValue
                        .JobID = Long.MinValue
                        .Name = String.Empty
                        .IsSalesRelated = False
                        .PostionPayRate = Decimal.MinValue
                        .Priority = Integer.MinValue
                        .CalculatePayroll = False
                        .EarlyClockIn = Integer.MinValue
                        .EarlyClockOut = Integer.MinValue
                        .LateClockIn = Integer.MinValue
                        .LateClockOut = Integer.MinValue
                        .LabourAgeCategoryId = Integer.MinValue
                    End With
                    ' The instance is stored only after every field has been set, so a later read
                    ' of Empty returns the fully populated object.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Each NewExtended overload runs ZeroOutNulls whatever arguments it receives. This gives
        ''' all five constructors the same final normalisation step.
        ''' </summary>
        Private Sub NewExtended()
            ZeroOutNulls()
        End Sub

        Private Sub NewExtended(ByVal scheduleTimeBarID As Long, ByVal schedulePositionID As Long, ByVal employeeID As Long, ByVal overridePayRate As Decimal, ByVal scheduleTimeBarStartDateTime As DateTime, ByVal scheduleTimeBarEndDateTime As DateTime, ByVal scheduleTimeBarNotes As String, ByVal attendShiftID As Long, ByVal salary As Decimal, ByVal scheduleTemplateID As Long, ByVal scheduleID As Long, ByVal jobID As Long, ByVal name As String, ByVal isSalesRelated As Boolean, ByVal postionPayRate As Decimal, ByVal priority As Integer, ByVal calculatePayroll As Boolean, ByVal earlyClockIn As Integer, ByVal earlyClockOut As Integer, ByVal lateClockIn As Integer, ByVal lateClockOut As Integer, ByVal labourAgeCategoryId As Integer)
            ZeroOutNulls()
        End Sub

        Private Sub NewExtended(ByVal reader As IDataReader)
            ZeroOutNulls()
        End Sub

        Private Sub NewExtended(ByVal dictionary As IDictionary)
            ZeroOutNulls()
        End Sub

        Private Sub NewExtended(ByVal source As ScheduleInfo)
            ZeroOutNulls()
        End Sub

        ''' <summary>
        ''' Returns a fresh reflected property list on each call, in the same order as the Items
        ''' keys. The strings must match the property names exactly, because Type.GetProperty finds
        ''' a property only by its name.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection()
            Dim infoType As Type = GetType(ScheduleInfo)
            properties.Add(infoType.GetProperty("ScheduleTimeBarID"))
            properties.Add(infoType.GetProperty("SchedulePositionID"))
            properties.Add(infoType.GetProperty("EmployeeID"))
            properties.Add(infoType.GetProperty("OverridePayRate"))
            properties.Add(infoType.GetProperty("ScheduleTimeBarStartDateTime"))
            properties.Add(infoType.GetProperty("ScheduleTimeBarEndDateTime"))
            properties.Add(infoType.GetProperty("ScheduleTimeBarNotes"))
            properties.Add(infoType.GetProperty("AttendShiftID"))
            properties.Add(infoType.GetProperty("Salary"))
            properties.Add(infoType.GetProperty("ScheduleTemplateID"))
            properties.Add(infoType.GetProperty("ScheduleID"))
            properties.Add(infoType.GetProperty("JobID"))
            properties.Add(infoType.GetProperty("Name"))
            properties.Add(infoType.GetProperty("IsSalesRelated"))
            properties.Add(infoType.GetProperty("PostionPayRate"))
            properties.Add(infoType.GetProperty("Priority"))
            properties.Add(infoType.GetProperty("CalculatePayroll"))
            properties.Add(infoType.GetProperty("EarlyClockIn"))
            properties.Add(infoType.GetProperty("EarlyClockOut"))
            properties.Add(infoType.GetProperty("LateClockIn"))
            properties.Add(infoType.GetProperty("LateClockOut"))
            properties.Add(infoType.GetProperty("LabourAgeCategoryId"))
            Return properties
        End Function

        ''' <summary>
        ''' Reader-based mapping uses exactly the same property set as PropertyInformation, which
        ''' lines up with the column names the reader constructor reads.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

        ''' <summary>
        ''' ScheduleTimeBarID serves as the identity of this object. It goes through the Overridable
        ''' property, so a derived override changes the key too.
        ''' </summary>
        Public ReadOnly Property Key() As Long
            Get
                Return ScheduleTimeBarID
            End Get
        End Property

    End Class

End Namespace
