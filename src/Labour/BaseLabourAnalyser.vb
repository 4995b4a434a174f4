Imports System.Collections.Generic
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.BusinessObjects.Labour
Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel

Namespace Labour
''' <summary>
''' Spreads attendance shifts and leave across LabourPay trading days, using the CommonRuleGroup in
''' Ruleset for rounding, trading day linking and the daily leave cap.
''' </summary>
Public Class BaseLabourAnalyser

    Implements ILabourAnalyser

    Dim _payCategories() As LabourPayCategory
    Private _ruleSet As LabourRulesetBase

    Private _employeeJobs As EmployeeJobInfoList
    Private _hoursAccrued As Dictionary(Of Type, Double)
    Private _rangeToFill As New LabourPayCollection
    Private _payCycleRange As DateRange
    Private _invalidShifts As New AttendShiftList

#Region "ILabourAnalyser Implementations"

    Public Overridable Sub CalculateLabourPay(ByVal payRange As DateRange, ByVal rangeToFill As LabourPayCollection, ByVal shiftsAndBreaks As AttendShiftList) Implements ILabourAnalyser.CalculateLabourPay
        Validate()

        ' The accumulator is created lazily by EnsureHoursAccrued, so it may still be Nothing
        ' here; clearing it stops totals carrying over from an earlier run.
        If Not _hoursAccrued Is Nothing Then
            _hoursAccrued.Clear()
        End If

        ' save the range used when calculating labour
        _payCycleRange = payRange
        _rangeToFill = rangeToFill

        ' Both pre-processing and apportioning walk shifts in this order, so each employee's
        ' shifts are allocated in pay start time order.
        shiftsAndBreaks.Sort(New Comparison(Of AttendShift)(AddressOf AttendShift.CompareByEntityIDEmployeeIDPayStartTime))
        ' This must run before apportioning: it sets UnpaidBreakHours, which shortens the pay
        ' range, and records invalid shifts, which ShouldIncludeLabourTimeSpan skips.
        PreProcessShifts(shiftsAndBreaks)

        ' Every labour pay is tested against every shift of the same job, so the work is pays
        ' times shifts.
        For Each lp As LabourPay In rangeToFill
            For Each s As AttendShift In shiftsAndBreaks
                If s.JobID = lp.JobId Then
                    ApportionShiftIntoTradingDay(lp, s)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' rangeToFill must hold at least one pay, because the employee is taken from its first entry.
    ''' </summary>
    Public Overridable Sub CalculateLeave(ByVal rangeToFill As LabourPayCollection, ByVal leave As EmployeeAbsenceList) Implements ILabourAnalyser.CalculateLeave

        'Is there a primary job, then its a primary job entry. 
        Dim ejInfo As EmployeeJobInfo = EmployeeJobs.FindPrimary(rangeToFill(0).EmployeeId)
        ' When the employee has a primary job, leave goes only to that job's pays; otherwise it
        ' can go to every job in the range.
        If Not ejInfo Is Nothing Then
            rangeToFill = rangeToFill.FindByJob(CInt(ejInfo.JobID))
        End If

        ' This changes the list in place: end dates, net hours, and whole entries replaced by
        ' per-day entries.
        PrepareLeave(leave)
        Dim intersect As DateRange

        For Each lp As LabourPay In rangeToFill
            For Each ea As EmployeeAbsence In leave
                ' GetIntersect can give Nothing when there is no overlap, and
                ' ShouldIncludeLabourTimeSpan rejects that case.
                intersect = lp.TradingDayRange.GetIntersect(ea.PayRange)
                ApportionLeave(lp, ea, intersect)
            Next
            ' Before leave apportioment, a JobPayRate may not have been set, if the 'lp' in this 
            ' method has a payrate of zero set the rate based on the employee details.
            If lp.JobPayRate <= 0.0 Then
                ' work out what the pay rate should be in lieu of a timecard (employee record details)
                lp.JobPayRate = GetPayRate(lp.EmployeeId, lp.JobId, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prepares an EmployeeAbsenceList for leave apportionment. Will adjust zero day durations to 1 day and ensures that
    ''' each EmployeeAbsence has a valid payrange and net pay hours set.
    ''' </summary>
    ''' <param name="leave">EmployeeAbsenceList</param>
    Friend Sub PrepareLeave(ByVal leave As EmployeeAbsenceList)
        For Each ea As EmployeeAbsence In leave
            If ea.AbsenceRange.Start = ea.AbsenceRange.End Then
                ea.EndDate = ea.EndDate.AddDays(1)
            End If
            ' Without UseHours the whole calendar span is paid, so a two-day absence gives 48
            ' hours.
            ea.NetPayHours = If(ea.UseHours, ea.Hours, ea.AbsenceRange.Difference().TotalHours)
        Next
        ' A cap of zero or less turns daily splitting off.
        If CommonRules.MaxLeaveHoursPerDay > 0 Then
            SplitLeaveIntoDays(leave)
        End If
    End Sub

    ''' <summary>
    ''' Splits an EmployeeAbsence into seperate days for rulesets that contain a MaxHoursPerDay.
    ''' </summary>
    Friend Sub SplitLeaveIntoDays(ByVal leave As EmployeeAbsenceList)
        ' Entries are collected first because adding to or removing from the list inside its own
        ' For Each throws.
        Dim splitLeave As New ArrayList
        Dim diff As TimeSpan

        For Each eab As EmployeeAbsence In leave
            diff = eab.PayRange.Difference
            ' The test uses the PayRange length, not NetPayHours; with a cap of 8, a 24-hour
            ' absence is split.
            If diff.TotalHours > CommonRules.MaxLeaveHoursPerDay Then
                splitLeave.Add(eab)
            End If
        Next

        ' IDs for generated entries count up from -1 across all absences split in this call.
        Dim absenceID As Integer = -1
        For Each eab As EmployeeAbsence In splitLeave
            Dim additionStart As DateTime = eab.StartDate
            ' Hour-based leave keeps producing days past EndDate until HoursRemaining reaches
            ' zero. Each day takes at most the cap.
            Do While eab.EndDate > additionStart Or (eab.UseHours And eab.HoursRemaining > 0)
                Dim dayHours As Double
                dayHours = Math.Min(CommonRules.MaxLeaveHoursPerDay, eab.HoursRemaining)

                Dim marginalEAB As EmployeeAbsence
                marginalEAB = New EmployeeAbsence(absenceID, eab.EmployeeID, eab.EntityID, eab.AbsenceReasonID, eab.EmployeeName, _
                    additionStart, additionStart.AddDays(1), dayHours, Decimal.Zero, Decimal.Zero, DateTime.UtcNow, DateTime.UtcNow)
                absenceID += 1

                marginalEAB.NetPayHours = dayHours  ' The NetPayHours is null at this point, therefore we need to set it here.
                leave.Add(marginalEAB)
                eab.HoursAllocated += dayHours

                ' Days are back-to-back 24-hour blocks starting at the original StartDate.
                additionStart = marginalEAB.EndDate
            Loop
            ' The original is removed so its hours are not apportioned again alongside its daily
            ' parts.
            leave.Remove(eab)
        Next
    End Sub

    Friend Overridable Sub ApportionLeave(ByVal lp As LabourPay, ByVal ea As EmployeeAbsence, ByVal intersect As DateRange)
        If ShouldIncludeLabourTimeSpan(lp, ea, intersect) Then
            Dim hours As Double = ea.NetPayHours
            ' Total hours in a labour pay is used for calculating penalty rate; the unit will generally be the shift and therefore there
            ' will be only one shift on a particular day. In some cases you'll have a trading day that contains an amount of leave
            ' that must be summed to calculate the penalty rate.
            If Not IncludeWholeShiftInTradingDay(intersect, ea.PayRange) Then

                ' The Intersect may only be a part of the ea, calculate penalty rate with
                ' a part of the ea.
                hours = intersect.Difference.TotalHours

            End If

            AddHoursToLabourPay(lp, LabourPayCategory.Leave, ea, hours, intersect.Start)
        End If
    End Sub

    ''' <summary>
    ''' Validate requires this to be set before any calculation.
    ''' </summary>
    Public Property AbsenceReasons() As AbsenceReasonCollection Implements ILabourAnalyser.AbsenceReasons

    Friend Overridable Sub ApportionShiftIntoTradingDay(ByVal tap As LabourPay, ByVal shift As AttendShift)

        ' Assume shift.IsValid
        ' Shifts starting before the start of a trading day must have shift.IsOvernight = True.

        Dim shiftPayRange As DateRange
        Dim intersectingTradingDay As DateRange

        ' The unpaid break is taken off the end of the range, so 09:00-17:00 with a 0.5-hour break
        ' becomes 09:00-16:30.
        shiftPayRange = New DateRange(shift.PayRange.Start, shift.PayRange.End.AddHours(-shift.UnpaidBreakHours))

        intersectingTradingDay = tap.TradingDayRange.GetIntersect(shiftPayRange)
        If Not ShouldIncludeLabourTimeSpan(tap, shift, intersectingTradingDay) Then Return

        ' The whole-shift test compares the intersect of the shortened range with the full
        ' PayRange.
        If IncludeWholeShiftInTradingDay(intersectingTradingDay, shift.PayRange) Then
            ' A linked shift puts its entire paid range into this day, including any part outside
            ' the trading day.
            intersectingTradingDay = shiftPayRange
        End If

        ApportionMinutes(tap, shift, intersectingTradingDay)

        ' This runs only for included shifts, so JobPayRate ends up with the rate of the last
        ' shift included.
        AssignPayRates(tap, shift)

    End Sub

#End Region

#Region "Shift Modifiers"

    Public Overridable Sub AdjustShift(ByVal shift As AttendShift) Implements ILabourAnalyser.AdjustShift
        Validate()

        ' An interval of zero or less turns rounding off. Times equal to DATETIME_NULL are never
        ' rounded.
        If CommonRules.PayRoundingInterval > 0 Then
            If Not shift.PayStartTime = MxConstants.DATETIME_NULL Then
                shift.PayStartTime = DateHelper.RoundTimeToNearestMinute(shift.PayStartTime, CommonRules.PayRoundingInterval, CommonRules.PayRoundingLimit)
            End If
            If Not shift.PayEndTime = MxConstants.DATETIME_NULL Then
                shift.PayEndTime = DateHelper.RoundTimeToNearestMinute(shift.PayEndTime, CommonRules.PayRoundingInterval, CommonRules.PayRoundingLimit)
            End If
        End If
    End Sub

    Public Overridable Sub PreProcessShifts(ByVal shifts As AttendShiftList) Implements ILabourAnalyser.PreProcessShifts
        Validate()
        ' Validate still runs first, so a missing ruleset throws even when the list is Nothing.
        If shifts Is Nothing Then Exit Sub
        shifts.ForEach(New Action(Of AttendShift)(AddressOf PreProcessShift))
    End Sub

    Friend Overridable Sub PreProcessShift(ByVal shift As AttendShift)

        ' Invalid shifts get no hours calculated; recording them keeps ShouldIncludeLabourTimeSpan
        ' from apportioning them.
        If Not IsShiftValid(shift) Then
            ' Invalid shifts are not converted
            InvalidShifts.Add(shift)
            Exit Sub
        End If

        Dim employeeJob As EmployeeJobInfo

        employeeJob = EmployeeJobs.FindByEmployeeIdJobId(shift.EmployeeID, shift.JobID)

        ' When all breaks are paid, UnpaidBreakHours keeps whatever value it already had.
        If employeeJob Is Nothing OrElse Not AllBreaksPaid(employeeJob, shift) Then
            If shift.CalculateUnpaidMinutes > 0 Then
                ' For example, 30 unpaid minutes give 0.5 hours.
                shift.UnpaidBreakHours = shift.CalculateUnpaidMinutes / 60
            End If
        End If

        ' Clamped at zero; an 8-hour range with a 0.5-hour unpaid break gives 7.5.
        shift.NetPayHours = Math.Max(0.0, shift.PayRange.Difference.TotalHours - shift.UnpaidBreakHours)
        ' This counts every break, paid or unpaid.
        shift.TotalBreakHours = shift.Breaks.Sum(Function(b) b.BreakPayRange.Difference.TotalHours)
    End Sub

    ''' <summary>
    ''' True only when PayAllBreaks is set and PayAllBreaksFrom is unset or falls on or before the
    ''' shift StartTime.
    ''' </summary>
    Protected Function AllBreaksPaid(ByVal employeeJob As EmployeeJobInfo, ByVal shift As AttendShift) As Boolean
        Dim boolValue As Boolean

        'If Employee is paid for all breaks
        If employeeJob.PayAllBreaks Then

            'Have the PayAllBreaks been set? or Is the PayAllbreakFrom date less than or equal to shift
            If Not employeeJob.PayAllBreaksFrom.HasValue OrElse (employeeJob.PayAllBreaksFrom.HasValue AndAlso employeeJob.PayAllBreaksFrom.Value <= shift.StartTime) Then

                boolValue = True
            Else
                boolValue = False
            End If
        Else
            boolValue = False
        End If

        Return boolValue

    End Function

    Public Overridable Function ShiftCost(ByVal shift As AttendShift, ByVal processedLabourPays As LabourPayCollection) As Double Implements ILabourAnalyser.ShiftCost
        ' Uses the shift's own rate when set, otherwise the job or primary job rate.
        Return shift.CalculateCost(GetPayRate(shift))
    End Function

#End Region

#Region "Properties"

    Public Property Ruleset() As LabourRulesetBase Implements ILabourAnalyser.Ruleset
        Get
            Return _ruleSet
        End Get
        Set(ByVal value As LabourRulesetBase)
            _ruleSet = value
        End Set
    End Property

    ''' <summary>
    ''' Immutable collection of EmployeeJobInfo's that represents job information associated with
    ''' a a corresponding collection of AttendShift's.
    ''' </summary>
    Public Property EmployeeJobs() As EmployeeJobInfoList Implements ILabourAnalyser.EmployeeJobs
        Get
            Return _employeeJobs
        End Get
        Set(ByVal value As EmployeeJobInfoList)
            _employeeJobs = value
        End Set
    End Property

    Public Overridable Function GetPayRate(ByVal shift As AttendShift) As Decimal Implements ILabourAnalyser.GetPayRate
        ' Shift pay rates of '-1' signify that the shift pay rate is not set and hence needs to be over ridden.
        '   if the pay rate is anything other than -1 then it is deemed to be set and therefore should be used. 
        ' Pay roll rates are not designed to produce a labour cost of zero on the premise that these can be modified to be
        ' examined for legitimacy.
        ' If the rate is Nothing then this should tell the rest of the code to not assign labour costs. 
        ' The payroll may ultimately differ from the calculated shift due to overrides, late arrivals, rounding etc.
        ' It is however none the less useful to estimate payroll.

        ' Additionally, as of WAP 1-1707, pay rates should not have '0.00' set but be rather 'Nothing' eg:
        '      $ WCF-11255, WAP 1-1707, regression - Milestone-Dev: Payroll not being saved from Topaz 
        '                       * Shift pay rates: set to '--' when <= 0
        '                       * Payroll pay rates: set to '--' when <= 0
        '                       * CRUD now ensures that save does not work on payrolls under 0 pay rate - however 0 = 0 and therefore 
        '                         does not reliably state that the value really does not exist.
        '                       * See: WAP1-1707 - it was agreed that the logic should be '0' = '--'

        ' Note: This means that, employee payroll analysis can not set a '0' rate in replacement of '--' and is also true of overridden shifts

        Dim newRate As Nullable(Of Decimal)

        ' This is hacky and wants fixing but so are the existing database schemas.
        If shift.PayRate <> -1D Then
            newRate = shift.PayRate
        Else
            newRate = Nothing
        End If

        Return GetPayRate(shift.EmployeeID, shift.JobID, newRate)
    End Function

    ''' <summary>
    ''' This method resolves what the rate of pay should be for a given shift
    ''' </summary>
    ''' <param name="employeeId">The employee for which the shift occurred</param>
    ''' <param name="jobId">The Id of the job with which the shift percentage is associated</param>
    ''' <param name="shiftRate">The rate set on the shift or Null if not specified. </param>
    ''' <returns>the rate of pay that should be used for the shift calculation</returns>
    Friend Overridable Function GetPayRate(ByVal employeeId As Long, ByVal jobId As Long?, ByVal shiftRate As Nullable(Of Decimal)) As Decimal

        ' If ShiftRate has a value then it is used over the default job/primary rate.

        Dim rate As Decimal = Decimal.Zero

        ' A shift rate is used as given, even when it is zero or negative.
        If shiftRate.HasValue Then
            rate = shiftRate.Value
        Else
            ' - Locate the relevant emp record for the shift or give the primary job for the employee if no shift was provided.
            Dim ejInfo As EmployeeJobInfo = Nothing

            ' The matching job record is tried first, and the primary job only when there is no
            ' match.
            If jobId.HasValue Then
                ejInfo = EmployeeJobs.FindByEmployeeIdJobId(employeeId, jobId.Value)
            End If

            If ejInfo Is Nothing Then
                ejInfo = EmployeeJobs.FindPrimary(employeeId)
            End If

            ' With no record the result is zero after a logged warning, so callers such as
            ' CalculateLeave can end up with a zero rate.
            If ejInfo Is Nothing Then
                '  - In the absence of a historical-matching or primary record, place a warning in the log and exit
                Dim errorMessage As String = "Could not find payrate during execution of BaseLabourAnalyser.GetPayRate. EmployeeId: {0}, JobId {1}"
                MxLogger.LogWarning(MxLogger.LogCategory.General, MxLogger.EventId.MissingData, 1, "Missing payrate warning.", Nothing, errorMessage, _
                    employeeId, If(jobId.HasValue, jobId.Value.ToString(), "Null"))
            Else
                ' Overwrite the shift rate with the one from the JobInfo, if found. 
                If ejInfo.PayRate.HasValue Then
                    rate = ejInfo.PayRate.Value
                End If
            End If
        End If
        Return rate
    End Function

    Friend Overridable Sub Validate()
        ' Order matters: later checks read Ruleset, and CommonRules searches its rule groups.
        If Ruleset Is Nothing Then Throw New InvalidOperationException("Ruleset is null.")
        If EmployeeJobs Is Nothing Then Throw New InvalidOperationException("EmployeeJobs is null.")
        If Ruleset.RuleGroups.Count <= 0 Then Throw New InvalidOperationException("No rule groups exist in the provided ruleset.")
        ' CommonRules is Nothing when the ruleset has no CommonRuleGroup.
        If CommonRules Is Nothing Then Throw New InvalidOperationException("Expected rule group of type Brinofen.BusinessObjects.Labour.CommonRuleGroup.")
        If AbsenceReasons Is Nothing Then Throw New InvalidOperationException("Absence reasons is null.")
    End Sub

    Protected Overridable Function IsShiftValid(ByVal shift As AttendShift) As Boolean
        Return shift.IsValid
    End Function

    Public Property PayCycleRange() As DateRange
        Get
            Return _payCycleRange
        End Get
        Friend Set(ByVal value As DateRange)
            _payCycleRange = value
        End Set
    End Property

    Protected ReadOnly Property InvalidShifts() As AttendShiftList
        Get
            Return _invalidShifts
        End Get
    End Property

    ''' <summary>
    ''' Each shift type gets an entry holding zero on first access, so reading never fails on a
    ''' missing key.
    ''' </summary>
    Friend Property HoursAccrued(ByVal shiftType As Type) As Double
        Get
            EnsureHoursAccrued(shiftType)
            Return _hoursAccrued(shiftType)
        End Get
        Set(ByVal value As Double)
            EnsureHoursAccrued(shiftType)
            _hoursAccrued(shiftType) = value
        End Set
    End Property

    Private Sub EnsureHoursAccrued(ByVal shiftType As Type)
        If _hoursAccrued Is Nothing Then _hoursAccrued = New Dictionary(Of Type, Double)
        If Not _hoursAccrued.ContainsKey(shiftType) Then _hoursAccrued.Add(shiftType, 0)
    End Sub

    Public ReadOnly Property RangeToFill() As LabourPayCollection
        Get
            Return _rangeToFill
        End Get
    End Property

#End Region

#Region "Leave Calculations"

    Friend ReadOnly Property CommonRules() As CommonRuleGroup
        Get
            ' This is looked up on every access and never cached.
            Return CType(Ruleset.RuleGroups.FindByType(GetType(CommonRuleGroup)), CommonRuleGroup)
        End Get
    End Property

#End Region

#Region "Shift Calculations"
    Protected Function PercentageOfIntersectInShift(ByVal tradingShiftIntersect As DateRange, ByVal shiftRange As DateRange) As Double
        ' For example, a 6-hour intersect of an 8-hour shift gives 75. A zero-length shift gives
        ' NaN or Infinity instead of throwing.
        Return tradingShiftIntersect.Difference().TotalMinutes / shiftRange.Difference().TotalMinutes * 100
    End Function

    Friend Overridable Function IncludeWholeShiftInTradingDay(ByVal tradingShiftIntersect As DateRange, ByVal shiftRange As DateRange) As Boolean
        Select Case CommonRules.TradingDayLinking

            Case TradingDayLinkMethod.UseThreshold
                ' With a threshold of 20, a shift with at least 20 percent inside the day is
                ' linked whole. A threshold of zero or less never links whole.
                Return (PercentageOfIntersectInShift(tradingShiftIntersect, shiftRange) >= CommonRules.TradingDayShiftThreshold _
                        AndAlso CommonRules.TradingDayShiftThreshold > 0)

            Case TradingDayLinkMethod.UseStartTime
                Return Not tradingShiftIntersect Is Nothing
        End Select

        ' For any other linking method this converts to False.
        Return Nothing
    End Function


    Friend Overridable Sub ApportionMinutes(ByVal tap As LabourPay, ByVal shift As AttendShift, ByVal tradingDayShiftIntersect As DateRange)

        ' Insert the shift into the trading period for the total time period that it fits into
        AddHoursToLabourPay(tap, LabourPayCategory.Regular, shift, tradingDayShiftIntersect.Difference.TotalHours, tradingDayShiftIntersect.Start)

        ' This will check to make sure that the allocation method applied allocates all the hours for the shift.
        If (shift.HoursAllocated < tradingDayShiftIntersect.Difference.TotalHours) Then
            Throw New ShiftHoursAllocatedException(String.Format("Not all shift hours have been accounted for. Remaining hours: {0}, Shift Id: {1}, TradingDay: {2:g}",
                             shift.NetPayHours - shift.HoursAllocated, shift.AttendShiftID, tap.TradingDay))
        End If
    End Sub

#End Region

#Region "Labour Pay Methods"

    Protected Sub AddHoursToLabourPay(ByVal lp As LabourPay, ByVal category As LabourPayCategory, ByVal labourTimeSpan As LabourTimeSpan, ByVal hours As Double, ByVal startTime As DateTime)

        MxLogger.LogInformationToTrace(MxLogger.LogPriority.BusinessProcessDebugging, "BaseLabourAnalyser.AddHoursToLabourPay: labourPay: {3} hours: {0}, category: {1}, labourTimeSpan: {2}", _
               hours, category, labourTimeSpan, lp)
        ' The key always uses the Leave category and the trading day, whatever category is passed,
        ' so it only detects an existing leave allocation.
        Dim key As New PayAllocation(lp.TradingDay, lp.EntityId, lp.EmployeeId, lp.JobId, LabourPayCategory.Leave, False, lp.TradingDay, 0.0, 0D, 0, 0D, 0D, Nothing)
        If lp.PayAllocations.Contains(key.Key) Then
            Dim ea As EmployeeAbsence = TryCast(labourTimeSpan, EmployeeAbsence)
            ' Only a second absence on the same day is dropped, with a trace warning; shifts are
            ' still added.
            If Not ea Is Nothing Then
                MxLogger.LogWarningToTrace(MxLogger.LogPriority.MissingData, "Attempt was made to add two types of absences on the same day which would result in a duplicate key. {0} The following absence was not processed: {1}.", _
                                              lp.ToString, ea.ToString)
                Return
            End If
        End If

        lp.AddHours(category, labourTimeSpan, hours, GetPenaltyRate(labourTimeSpan, category), startTime)
    End Sub

    Protected Overridable Sub AssignPayRates(ByVal tap As LabourPay, ByVal shift As AttendShift)
        ' Pay rates are determined per shift - the labour pay is for a period of time that is typically a day.
        ' Backup provided if rate can not be located.
        ' Overridden by subclasses to provide specific standard and bonus rates.
        tap.JobPayRate = GetPayRate(shift)
    End Sub

    Protected Overridable Function GetPenaltyRate(ByVal labourTimeSpan As LabourTimeSpan, ByVal category As LabourPayCategory) As Decimal
        ' Regular time counts at 1, leave at 1 when paid or 0 when unpaid, and anything else at 0.
        Select Case category
            Case LabourPayCategory.Regular
                Return 1
            Case LabourPayCategory.Leave
                Return If(IsPaidLeave(labourTimeSpan), 1, 0)
            Case Else
                Return 0
        End Select
    End Function

    Protected Function IsPaidLeave(ByVal labourTimeSpan As LabourTimeSpan) As Boolean
        Dim ea As EmployeeAbsence = TryCast(labourTimeSpan, EmployeeAbsence)
        ' An absence reason missing from AbsenceReasons is treated as unpaid.
        If TypeOf labourTimeSpan Is EmployeeAbsence AndAlso AbsenceReasons.Contains(ea.AbsenceReasonID) Then
            Return AbsenceReasons.Item(ea.AbsenceReasonID).IsPaid
        Else
            Return False
        End If
    End Function
#End Region

    Friend Overridable Function ShouldIncludeLabourTimeSpan(ByVal lp As LabourPay, ByVal lts As LabourTimeSpan, ByVal tradingShiftIntersect As DateRange) As Boolean

        ' For leave TryCast gives Nothing, so the invalid-shift check does not match it.
        If tradingShiftIntersect Is Nothing OrElse InvalidShifts.Contains(TryCast(lts, AttendShift)) OrElse lts.AllAllocated Then
            Return False
        End If

        Select Case CommonRules.TradingDayLinking

            Case TradingDayLinkMethod.UseThreshold
                ' Normal shifts fit into the shift >= 80% of the time in the shift (if threshold property =20).

                Dim includeLabourTimeSpan As Boolean = True

                ' Apriori Shift that does not exceed 80%- begone!
                If PercentageOfIntersectInShift(tradingShiftIntersect, lts.PayRange) <= 100 - CommonRules.TradingDayShiftThreshold _
                    AndAlso CommonRules.TradingDayShiftThreshold > 0 Then

                    includeLabourTimeSpan = False
                End If

                Return includeLabourTimeSpan

            Case TradingDayLinkMethod.UseStartTime
                ' Only the trading day holding the span's pay start includes it.
                Return lp.TradingDayRange.IsInRange(lts.PayRange.Start, False)
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Does nothing here, so any absence passes unless a subclass overrides this.
    ''' </summary>
    Public Overridable Sub ValidateAbsence(ByVal employeeAbsence As EmployeeAbsence) Implements ILabourAnalyser.ValidateAbsence
    End Sub

End Class
End Namespace
