Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.BusinessObjects.Labour
Imports Brinofen.Common.Domain

''' <summary>
''' A labour law as an application writes one and configures it (app.config): nobody clocks in
''' before six in the morning.
''' </summary>
Public Class NoDawnStartRuleGroup
    Inherits RuleGroupBase
    Implements IValidator(Of SimpleTimePunch)

    Public Function Validate(ByVal target As SimpleTimePunch) As Boolean Implements IValidator(Of SimpleTimePunch).Validate
        ' Only a StartShift before 06:00 fails. Every other punch type, at any hour, passes. A
        ' failure adds one empty ValidationResult.
        If target.Type <> SimpleTimePunchType.StartShift OrElse target.Time.Hour >= 6 Then Return True
        target.ValidationResults.Add(New ValidationResult())
        Return False
    End Function

End Class

''' <summary>J22: time punches are checked against the roster, its early/late windows and the labour laws.</summary>
<Collection(ConfigurationReadersFirst.Name)>
Public Class J22_TimePunches

    Private Shared ReadOnly Day As New Date(2024, 3, 10)

    Private Shared Function Ruleset() As LabourRulesetBase
        ' This is the configured ruleset from J20, so it includes NoDawnStartRuleGroup.
        Return CType(RuleFactory.CreateActiveRuleset(RuleModule.Labour), LabourRulesetBase)
    End Function

    ''' <summary>Shifts 09:00-17:00 and 19:00-23:00, each with ten minutes' grace on either side.</summary>
    Private Shared Function Roster() As ScheduleInfoCollection
        Dim result As New ScheduleInfoCollection
        For Each shift In {(1, 9, 17), (2, 19, 23)}
            result.Add(New ScheduleInfo(shift.Item1, 1, 7, 0D, Day.AddHours(shift.Item2), Day.AddHours(shift.Item3), "", 0, 0D, 0, 0, 3, "Crew", True, 0D, 1, True, 10, 10, 10, 10, 0))
        Next
        Return result
    End Function

    Private Shared Function Punch(hours As Double, type As SimpleTimePunchType) As SimpleTimePunch
        Return New SimpleTimePunch(100, Nothing, Nothing, Nothing, Day.AddHours(hours), type, 3, 0, Day)
    End Function

    Private Shared Function ErrorsOf(punch As SimpleTimePunch) As TimePunchValidationErrorType()
        Return punch.TimePunchValidationErrors.Select(Function(e) e.ErrorType).ToArray()
    End Function

    <Fact>
    Public Sub J22_Punches_within_their_rostered_window_pass_and_others_say_why_not()
        ' Version 1 checks the roster windows as well as the labour laws.
        Dim validator As New TimePunchValidator(Ruleset(), Roster(), 1)
        ' 09:05 and 16:55 are within ten minutes of 09:00 and 17:00. 19:00 is exact.
        Dim onTime = {Punch(9 + 5 / 60, SimpleTimePunchType.StartShift), Punch(16 + 55 / 60, SimpleTimePunchType.EndShift), Punch(19, SimpleTimePunchType.StartShift)}
        Assert.All(onTime, Sub(p) Assert.True(validator.Validate(p)))
        Assert.All(onTime, Sub(p) Assert.Empty(p.TimePunchValidationErrors))

        ' 08:30 and 09:30 lie 30 minutes either side of the 09:00 start. 22:30 and 23:30 lie
        ' either side of the 23:00 end. 03:00 matches no shift.
        Dim early = Punch(8.5, SimpleTimePunchType.StartShift)
        Dim late = Punch(9.5, SimpleTimePunchType.StartShift)
        Dim leftEarly = Punch(22.5, SimpleTimePunchType.EndShift)
        Dim stayedOn = Punch(23.5, SimpleTimePunchType.EndShift)
        Dim offRoster = Punch(3, SimpleTimePunchType.StartShift)
        For Each p In {early, late, leftEarly, stayedOn, offRoster}
            Assert.False(validator.Validate(p))
        Next
        Assert.Equal({TimePunchValidationErrorType.TooEarly}, ErrorsOf(early))
        Assert.Equal({TimePunchValidationErrorType.TooLate}, ErrorsOf(late))
        ' An end punch before the end is TooEarly. TooEarly and TooLate follow the clock, not
        ' whether the employee worked more or less.
        Assert.Equal({TimePunchValidationErrorType.TooEarly}, ErrorsOf(leftEarly))
        Assert.Equal({TimePunchValidationErrorType.TooLate}, ErrorsOf(stayedOn))
        Assert.Equal({TimePunchValidationErrorType.NotRostered}, ErrorsOf(offRoster))
        ' The dawn start also breaks the configured labour law.
        Assert.Single(offRoster.ValidationResults)
    End Sub

    <Fact>
    Public Sub J22_Version_two_checks_only_the_labour_laws_of_the_configured_ruleset()
        ' Version 2 with an empty roster gives no roster errors. Only the ruleset's laws apply.
        Dim validator As New TimePunchValidator(Ruleset(), New ScheduleInfoCollection, 2)
        Dim fine = Punch(7, SimpleTimePunchType.StartShift)
        Dim dawn = Punch(5, SimpleTimePunchType.StartShift)
        Assert.True(validator.Validate(fine))
        Assert.Empty(fine.ValidationResults)
        ' At 05:00 a break start passes because the law checks only StartShift punches.
        Assert.True(validator.Validate(Punch(5, SimpleTimePunchType.StartBreak)))
        Assert.False(validator.Validate(dawn))
        Assert.Single(dawn.ValidationResults)
        ' The dawn start fails through ValidationResults alone, with no TimePunchValidationErrors.
        Assert.Empty(dawn.TimePunchValidationErrors)
        Assert.Throws(Of InvalidOperationException)(Function() validator.Validate(Nothing))
    End Sub

    <Fact>
    Public Sub J22_Results_travel_as_bytes_and_the_active_break_is_found_in_the_active_shift()
        Dim results As New TimePunchValidationResultList From {
            New TimePunchValidationResult(TimePunchValidationErrorType.TooEarly, "Clock-in is too early.", True),
            New TimePunchValidationResult(TimePunchValidationErrorType.NotRostered, "Employee was not rostered.", False)}
        ' ErrorType and ManagerCanOverride both survive the round trip.
        Dim back = TimePunchValidationResultList.Deserialise(results.Serialise())
        Assert.Equal(results.Select(Function(r) r.ErrorType), back.Select(Function(r) r.ErrorType))
        Assert.Equal({True, False}, back.Select(Function(r) r.ManagerCanOverride).ToArray())

        ' The finished 9–12 shift has an unended break at 10. The open shift from 13 has a closed
        ' break at 14 and an unended one at 16.
        Dim done = J23_ShiftsAndBusinessDays.Worked(1, Day.AddHours(9), Day.AddHours(12))
        Dim open = J23_ShiftsAndBusinessDays.Worked(2, Day.AddHours(13), Nothing)
        Dim breaks As New AttendShiftBreakList From {
            New AttendShiftBreak With {.AttendShiftID = 1, .StartTime = Day.AddHours(10)},
            New AttendShiftBreak With {.AttendShiftID = 2, .StartTime = Day.AddHours(14), .EndTime = Day.AddHours(14.5)},
            New AttendShiftBreak With {.AttendShiftID = 2, .StartTime = Day.AddHours(16)}}
        Dim attendance As New EmployeeAttendance(New AttendShiftList From {done, open}, breaks)
        ' Only the unended break of the open shift is found. The break in the finished shift is
        ' passed over.
        Assert.Same(breaks(2), attendance.FindActiveBreak())
        ' Without an open shift there is no active break, and an empty attendance has none either.
        Assert.Null(New EmployeeAttendance(New AttendShiftList From {done}, breaks).FindActiveBreak())
        Assert.Null(New EmployeeAttendance().FindActiveBreak())
    End Sub

    <Fact>
    Public Sub J22_A_validator_built_without_a_roster_reports_not_rostered()
        ' A missing roster acts as an empty one, so every punch is NotRostered.
        Dim validator As New TimePunchValidator(Ruleset(), Nothing, 1)
        Dim p = Punch(9, SimpleTimePunchType.StartShift)
        Assert.False(validator.Validate(p))
        Assert.Equal({TimePunchValidationErrorType.NotRostered}, ErrorsOf(p))
    End Sub

End Class
