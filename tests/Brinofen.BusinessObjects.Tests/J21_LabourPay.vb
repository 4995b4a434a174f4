Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.BusinessObjects.Labour
Imports RENVATEC.Utilities

''' <summary>J21: shifts and leave are apportioned into trading days as pay allocations.</summary>
Public Class J21_LabourPay

    Private Shared ReadOnly Day As New Date(2024, 3, 10)

    Private Shared Function NewAnalyser(linking As TradingDayLinkMethod, Optional rounding As Integer = 0) As BaseLabourAnalyser
        Dim ruleset As New LabourRulesetBase()
        ' The ruleset holds only a Common group. Each test picks the linking method and the
        ' rounding in minutes.
        ruleset.RuleGroups.Add(New CommonRuleGroup(rounding, 7, linking, 20D, 8D, False) With {.Name = "Common"})
        ' Employee 7 has primary job 3 at 20 and job 4 with no rate. The pay-rate and leave tests
        ' depend on this.
        Dim jobs As New EmployeeJobInfoList From {
            New EmployeeJobInfo With {.EmployeeID = 7, .JobID = 3, .PayRate = 20D, .IsPrimary = True},
            New EmployeeJobInfo With {.EmployeeID = 7, .JobID = 4, .PayRate = Nothing}}
        Dim reasons As New AbsenceReasonCollection From {New AbsenceReason(1, "Annual", "AL", True, True, Nothing, 2), New AbsenceReason(2, "Unpaid", "UL", False, True, Nothing, 2)}
        Return New BaseLabourAnalyser With {.Ruleset = ruleset, .EmployeeJobs = jobs, .AbsenceReasons = reasons}
    End Function

    ''' <summary>Trading days of job 3 that start at the given hour.</summary>
    Private Shared Function Days(startHour As Integer) As LabourPayCollection
        ' Two 24-hour trading days for employee 7, job 3 and entity 100 open at startHour on the
        ' 10th and the 11th.
        Dim result As New LabourPayCollection
        For i As Integer = 0 To 1
            Dim open As Date = Day.AddDays(i).AddHours(startHour)
            result.Add(New LabourPay(Day.AddDays(i), New DateRange(open, open.AddDays(1)), 100, 7, 3))
        Next
        Return result
    End Function

    Private Shared Function Hours(day As LabourPay, category As LabourPayCategory) As Double
        Return day.PayAllocations.Where(Function(a) a.LabourPayCategoryID = category).Sum(Function(a) a.Hours)
    End Function

    ''' <summary>A shift with an unpaid lunch, one over midnight, one early the next morning and one the wrong way round.</summary>
    Private Shared Function NewShifts() As AttendShiftList
        ' The 9–17 shift has a 30-minute unpaid break, leaving 7.5 paid hours. The overnight shift
        ' runs 22–07, 9 hours. The early shift runs 05–11, 6 hours. Shift 4 ends before it starts.
        Dim lunch = J23_ShiftsAndBusinessDays.Worked(1, Day.AddHours(9), Day.AddHours(17))
        lunch.Breaks.Add(New AttendShiftBreak With {.AttendShiftID = 1, .StartTime = Day.AddHours(12), .EndTime = Day.AddHours(12).AddMinutes(30)})
        Return New AttendShiftList From {
            J23_ShiftsAndBusinessDays.Worked(2, Day.AddHours(22), Day.AddDays(1).AddHours(7)),
            J23_ShiftsAndBusinessDays.Worked(3, Day.AddDays(1).AddHours(5), Day.AddDays(1).AddHours(11)),
            J23_ShiftsAndBusinessDays.Worked(4, Day.AddHours(18), Day.AddHours(10)), lunch}
    End Function

    <Fact>
    Public Sub J21_Shifts_go_into_the_trading_day_that_holds_most_of_them_less_unpaid_breaks()
        Dim pay = Days(6)
        Dim shifts = NewShifts()
        ' Days run 06:00 to 06:00. The overnight shift has 8 of its 9 hours in day 0, so all 9 go
        ' there. The early shift has 1 hour in day 0 and 5 in day 1, so its 6 go to day 1. Day 0
        ' gets 7.5 + 9.
        NewAnalyser(TradingDayLinkMethod.UseThreshold).CalculateLabourPay(New DateRange(Day, Day.AddDays(2)), pay, shifts)

        Dim lunch = shifts.Single(Function(s) s.AttendShiftID = 1)
        Assert.Equal(7.5, lunch.NetPayHours)
        Assert.Equal(0.5, lunch.TotalBreakHours)
        Assert.Equal(7.5 + 9, Hours(pay(0), LabourPayCategory.Regular))
        Assert.Equal(6.0, Hours(pay(1), LabourPayCategory.Regular))
        Assert.Equal(20D, pay(0).JobPayRate)
        Assert.True(shifts.Where(Function(s) s.AttendShiftID <> 4).All(Function(s) s.AllAllocated))
        ' The reversed shift is allocated nothing, so it is left out of the AllAllocated check.
        Assert.Equal(0.0, shifts.Single(Function(s) s.AttendShiftID = 4).HoursAllocated)

        ' Linked by start time, the early shift belongs to the day in which it starts.
        pay = Days(6)
        ' The early shift starts at 05:00 on the 11th, before day 1 opens at 06:00. By start time
        ' it therefore lands in day 0.
        NewAnalyser(TradingDayLinkMethod.UseStartTime).CalculateLabourPay(New DateRange(Day, Day.AddDays(2)), pay, NewShifts())
        Assert.Equal(7.5 + 9 + 6, Hours(pay(0), LabourPayCategory.Regular))
        Assert.Equal(0.0, Hours(pay(1), LabourPayCategory.Regular))
    End Sub

    <Fact>
    Public Sub J21_Leave_is_split_into_capped_days_of_the_primary_job_at_its_penalty_rate()
        ' The days are midnight-aligned. A third day for job 4 on the 10th checks that leave does
        ' not go to the non-primary job.
        Dim pay = Days(0)
        pay.Add(New LabourPay(Day, New DateRange(Day, Day.AddDays(1)), 100, 7, 4))
        ' Absence 1 is paid Annual leave from the 10th to the 12th. Absence 2 is Unpaid on the
        ' 11th.
        Dim leave As New EmployeeAbsenceList From {
            New EmployeeAbsence(1, 7, 100, 1, "Ann", Day, Day.AddDays(2), 0, 0D, 0D, Day, Day),
            New EmployeeAbsence(2, 7, 100, 2, "Ann", Day.AddDays(1), Day.AddDays(1), 0, 0D, 0D, Day, Day)}

        NewAnalyser(TradingDayLinkMethod.UseThreshold).CalculateLeave(pay, leave)

        ' Each day takes 8 leave hours at penalty rate 1 under reason 1.
        Assert.Equal(8.0, Hours(pay(0), LabourPayCategory.Leave))
        Assert.Equal(1D, pay(0).PayAllocations.Single().PenaltyRate)
        Assert.Equal(1, pay(0).PayAllocations.Single().AbsenceReasonID)
        ' The second absence on the 11th is dropped: a day holds one leave allocation.
        Assert.Equal(8.0, Hours(pay(1), LabourPayCategory.Leave))
        ' The leave day takes primary job 3's rate of 20.
        Assert.Equal(20D, pay(1).JobPayRate)
        Assert.Empty(pay(2).PayAllocations)
    End Sub

    <Fact>
    Public Sub J21_Pay_rates_come_from_the_shift_the_job_or_the_primary_job_and_times_are_rounded()
        ' Times are rounded to 15 minutes.
        Dim analyser = NewAnalyser(TradingDayLinkMethod.UseThreshold, rounding:=15)
        Dim shift = J23_ShiftsAndBusinessDays.Worked(1, Day.AddHours(9).AddMinutes(6), Day.AddHours(17).AddMinutes(8))
        ' 09:06 becomes 09:00 and 17:08 becomes 17:15.
        analyser.AdjustShift(shift)
        Assert.Equal(Day.AddHours(9), shift.PayStartTime)
        Assert.Equal(Day.AddHours(17).AddMinutes(15), shift.PayEndTime)

        ' Worked gives the shift a rate of -1, and job 3's 20 is used. An explicit 12.5 wins.
        Assert.Equal(20D, analyser.GetPayRate(shift))
        shift.PayRate = 12.5D
        Assert.Equal(12.5D, analyser.GetPayRate(shift))
        ' A rate of -1 on job 4, which has no rate, gives 0. Job 5 is not among employee 7's jobs,
        ' so the primary job's 20 applies. Employee 9 has no jobs and gets 0.
        shift.PayRate = -1D : shift.JobID = 4
        Assert.Equal(0D, analyser.GetPayRate(shift))
        shift.JobID = 5
        Assert.Equal(20D, analyser.GetPayRate(shift))
        shift.EmployeeID = 9
        Assert.Equal(0D, analyser.GetPayRate(shift))

        shift.NetPayHours = 4
        shift.PayRate = 10D
        ' 4 net hours at 10 gives a cost of 40.
        Assert.Equal(40.0, analyser.ShiftCost(shift, Nothing))
        ' An analyser with nothing set refuses to pre-process shifts.
        Assert.Throws(Of InvalidOperationException)(Sub() Call New BaseLabourAnalyser().PreProcessShifts(New AttendShiftList))
    End Sub

    <Fact>
    Public Sub J21_Read_only_allocations_keep_the_values_and_refuse_changes()
        ' 7.5 hours at 20 gives the 150 that later comes back as ActualCost.
        Dim allocation As New PayAllocation(Day, 100, 7, 3, LabourPayCategory.Regular, False, Day.AddHours(9), 7.5, 1D, Nothing, 150D, 20D, 1)
        Dim frozen As New ReadOnlyPayAllocationCollection(New List(Of ReadOnlyPayAllocation) From {New ReadOnlyPayAllocation(allocation)})
        Assert.Equal(7.5, frozen(0).Hours)
        Assert.Equal(allocation.Key, frozen(0).Key)
        ' The read-only wrapper shows the copied values but throws on any set.
        Assert.Throws(Of InvalidOperationException)(Sub() frozen(0).Hours = 8)
        Dim reader = frozen.CreateReader()
        Assert.True(reader.Read())
        Assert.Equal(150D, reader("ActualCost"))
    End Sub

End Class
