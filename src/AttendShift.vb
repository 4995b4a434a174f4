Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' An attendance shift: rostered, punched and paid times of one employee on one job. Its pay
''' range is PayStartTime to PayEndTime, less UnpaidBreakHours once the analyser has processed it.
''' </summary>
Public Class AttendShift
    Inherits Labour.LabourTimeSpan

    Public Property AttendShiftID As Long
    Public Property EmployeeID As Long
    Public Property EmployeeName As String
    ''' <summary>
    ''' StartTime and EndTime are the punched times. MxConstants.DATETIME_NULL marks a time not yet
    ''' punched, which is how FindActiveShift finds an open shift.
    ''' </summary>
    Public Property StartTime As Date
    Public Property EndTime As Date
    Public Property Active As Integer
    Public Property Source As String
    Public Property SourceID As String
    Public Property RostStartTime As Date
    Public Property RostEndTime As Date
    ''' <summary>
    ''' PayStartTime and PayEndTime back the PayRange override. PayStartTime is also the last key of
    ''' CompareByEntityIDEmployeeIDPayStartTime.
    ''' </summary>
    Public Property PayStartTime As Date
    Public Property PayEndTime As Date
    Public Property Authorised As Integer
    Public Property JobID As Long
    ''' <summary>
    ''' -1 means the shift carries no rate of its own (see BaseLabourAnalyser.GetPayRate).
    ''' </summary>
    Public Property PayRate As Decimal = -1D
    ''' <summary>
    ''' EntityID is the first key that CompareByEntityIDEmployeeIDPayStartTime sorts on.
    ''' </summary>
    Public Property EntityID As Long
    Public Property IsSalesRelated As Boolean
    Public Property Salary As Decimal
    Public Property LastConfirmed As Date
    Public Property Updated As Integer
    Public Property Logged As Integer
    Public Property Info As String
    Public Property CalculatePayroll As Boolean
    Public Property EditedPunchReasonID As Integer
    Public Property UnpaidBreakHours As Double
    Public Property TotalBreakHours As Double
    ''' <summary>
    ''' Each shift gets its own empty list, and neither constructor fills it. CalculateUnpaidMinutes
    ''' therefore gives 0 until breaks are added to it.
    ''' </summary>
    Public Property Breaks As New AttendShiftBreakList

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies every argument into its property. The payRate passed here replaces the -1 default, so
    ''' a caller that wants the shift to carry no rate of its own must pass -1.
    ''' </summary>
    Public Sub New(ByVal attendShiftID As Long, ByVal employeeID As Long, ByVal employeeName As String, ByVal startTime As Date, ByVal endTime As Date, ByVal active As Integer, ByVal source As String, ByVal sourceID As String, ByVal rostStartTime As Date, ByVal rostEndTime As Date,
                   ByVal payStartTime As Date, ByVal payEndTime As Date, ByVal authorised As Integer, ByVal jobID As Long, ByVal payRate As Decimal, ByVal entityID As Long, ByVal isSalesRelated As Boolean, ByVal salary As Decimal, ByVal lastConfirmed As Date, ByVal updated As Integer, ByVal logged As Integer, ByVal info As String, ByVal calculatePayroll As Boolean, ByVal editedPunchReasonID As Integer)
        MyBase.New()
        Me.AttendShiftID = attendShiftID
        Me.EmployeeID = employeeID
        Me.EmployeeName = employeeName
        Me.StartTime = startTime
        Me.EndTime = endTime
        Me.Active = active
        Me.Source = source
        Me.SourceID = sourceID
        Me.RostStartTime = rostStartTime
        Me.RostEndTime = rostEndTime
        Me.PayStartTime = payStartTime
        Me.PayEndTime = payEndTime
        Me.Authorised = authorised
        Me.JobID = jobID
        Me.PayRate = payRate
        Me.EntityID = entityID
        Me.IsSalesRelated = isSalesRelated
        Me.Salary = salary
        Me.LastConfirmed = lastConfirmed
        Me.Updated = updated
        Me.Logged = logged
        Me.Info = info
        Me.CalculatePayroll = calculatePayroll
        Me.EditedPunchReasonID = editedPunchReasonID
    End Sub

    ''' <summary>
    ''' Reads the current row only; pass closeAfterRead False while more rows follow.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads the row the reader is already on, since this constructor never calls Read. Each
        ' column is found by a case-insensitive name match. A missing column, a DBNull or a value
        ' that does not convert gives the default shown: IDs become Long.MinValue, times become
        ' DATETIME_NULL, PayRate becomes -1 (the same as the property's own default), and flags
        ' become 0 or False.
        Me.New(DataHelper.TryGetValueFromReader(Of Long)(reader, "AttendShiftID", Long.MinValue),
               DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue),
               DataHelper.TryGetValueFromReader(Of String)(reader, "EmployeeName", Nothing),
               DataHelper.TryGetValueFromReader(Of Date)(reader, "StartTime", MxConstants.DATETIME_NULL),
               DataHelper.TryGetValueFromReader(Of Date)(reader, "EndTime", MxConstants.DATETIME_NULL),
               DataHelper.TryGetValueFromReader(Of Integer)(reader, "Active", 0),
               DataHelper.TryGetValueFromReader(Of String)(reader, "Source", Nothing),
               DataHelper.TryGetValueFromReader(Of String)(reader, "SourceID", Nothing),
               DataHelper.TryGetValueFromReader(Of Date)(reader, "RostStartTime", MxConstants.DATETIME_NULL),
               DataHelper.TryGetValueFromReader(Of Date)(reader, "RostEndTime", MxConstants.DATETIME_NULL),
               DataHelper.TryGetValueFromReader(Of Date)(reader, "PayStartTime", MxConstants.DATETIME_NULL),
               DataHelper.TryGetValueFromReader(Of Date)(reader, "PayEndTime", MxConstants.DATETIME_NULL),
               DataHelper.TryGetValueFromReader(Of Integer)(reader, "Authorised", 0),
               DataHelper.TryGetValueFromReader(Of Long)(reader, "JobID", Long.MinValue),
               DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PayRate", -1D),
               DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue),
               DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsSalesRelated", False),
               DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Salary", 0D),
               DataHelper.TryGetValueFromReader(Of Date)(reader, "LastConfirmed", MxConstants.DATETIME_NULL),
               DataHelper.TryGetValueFromReader(Of Integer)(reader, "Updated", 0),
               DataHelper.TryGetValueFromReader(Of Integer)(reader, "Logged", 0),
               DataHelper.TryGetValueFromReader(Of String)(reader, "Info", Nothing),
               DataHelper.TryGetValueFromReader(Of Boolean)(reader, "CalculatePayroll", False),
               DataHelper.TryGetValueFromReader(Of Integer)(reader, "EditedPunchReasonID", 0))
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' The paid times. Setting it moves PayStartTime and PayEndTime.
    ''' </summary>
    Public Overrides Property PayRange() As DateRange
        Get
            ' Builds a fresh range on each read, so changing the returned object does not move the
            ' shift. To move it, assign a range back through the setter.
            Return New DateRange(Me.PayStartTime, Me.PayEndTime)
        End Get
        Set(ByVal value As DateRange)
            ' Only the two pay times change. StartTime, EndTime and the rostered times stay as
            ' they were.
            PayStartTime = value.Start
            PayEndTime = value.End
        End Set
    End Property

    ''' <summary>
    ''' Minutes of the shift's breaks that are not paid.
    ''' </summary>
    Public Function CalculateUnpaidMinutes() As Double
        ' Sums the length in minutes of every break whose IsPaid is False. Paid breaks and an
        ' empty list add nothing. Example: an unpaid 12:00–12:30 break and a paid 15:00–15:10
        ' break give 30.
        Return Breaks.Where(Function(b) Not b.IsPaid).Sum(Function(b) b.BreakPayRange.Difference.TotalMinutes)
    End Function

    ''' <summary>
    ''' Multiplies the base class's NetPayHours by the rate passed in, not by the PayRate property,
    ''' so the caller must settle the -1 value first. Example: 7.5 net hours at a rate of 20 cost
    ''' 150.
    ''' </summary>
    Public Function CalculateCost(ByVal payRate As Decimal) As Double
        Return NetPayHours * payRate
    End Function

    ''' <summary>
    ''' Orders ascending by EntityID, then EmployeeID, then PayStartTime, each tie falling to the
    ''' next key. Its signature fits List.Sort's Comparison. Example: two shifts of the same entity
    ''' and employee starting at 09:00 and 14:00 sort with 09:00 first.
    ''' </summary>
    Public Shared Function CompareByEntityIDEmployeeIDPayStartTime(ByVal x As AttendShift, ByVal y As AttendShift) As Integer
        Dim result As Integer = x.EntityID.CompareTo(y.EntityID)
        If result = 0 Then result = x.EmployeeID.CompareTo(y.EmployeeID)
        If result = 0 Then result = x.PayStartTime.CompareTo(y.PayStartTime)
        Return result
    End Function

End Class

''' <summary>
''' A serializable list of shifts whose search returns the first match in list order.
''' </summary>
<Serializable()> _
Public Class AttendShiftList
    Inherits List(Of AttendShift)

    ''' <summary>
    ''' The first shift clocked in and not yet clocked out, or Nothing.
    ''' </summary>
    Public Function FindActiveShift() As AttendShift
        ' A shift whose StartTime is also DATETIME_NULL is never counted. When several shifts are
        ' open, the one earliest in the list wins, so the list's current order decides which is
        ' returned.
        Return Find(Function(s) s.StartTime <> MxConstants.DATETIME_NULL AndAlso s.EndTime = MxConstants.DATETIME_NULL)
    End Function

End Class

''' <summary>
''' A break taken within an attendance shift.
''' </summary>
<Serializable()> _
Public Class AttendShiftBreak
    Inherits Brinofen.Common.Domain.EntityBase

    ''' <summary>
    ''' Links the break to its shift; FindActiveBreak matches on this value rather than on object
    ''' identity.
    ''' </summary>
    Public Property AttendShiftID As Long
    Public Property StartTime As Date
    Public Property EndTime As Date
    ''' <summary>
    ''' Breaks with IsPaid True are left out of CalculateUnpaidMinutes.
    ''' </summary>
    Public Property IsPaid As Boolean

    ''' <summary>
    ''' Built anew from StartTime and EndTime on each read, as AttendShift.PayRange is.
    ''' </summary>
    Public ReadOnly Property BreakPayRange As DateRange
        Get
            Return New DateRange(StartTime, EndTime)
        End Get
    End Property

End Class

<Serializable()> _
Public Class AttendShiftBreakList
    Inherits List(Of AttendShiftBreak)

    ''' <summary>
    ''' The first break of the given shift that has started and not yet ended, or Nothing.
    ''' </summary>
    Public Function FindActiveBreak(ByVal shift As AttendShift) As AttendShiftBreak
        ' Matches on the shift's AttendShiftID, so one list may hold breaks of several shifts.
        ' Unlike FindActiveShift, it does not require StartTime to be set.
        Return Find(Function(b) b.AttendShiftID = shift.AttendShiftID AndAlso b.EndTime = MxConstants.DATETIME_NULL)
    End Function

End Class
