' Enumerations for the labour area: pay categories, how a trading day is linked, tip credit units,
' schedule timeframes, punch kinds and the results of punch validation and manager override, plus
' one calendar format string under a separate namespace. Most members carry an EnumDescription
' text beside their name.
Imports RENVATEC.Utilities

Namespace Labour

    ''' <summary>
    ''' Numbering starts at 1, so Overtime is 2 through Allowance at 8, and the default value 0
    ''' matches no member.
    ''' </summary>
    Public Enum LabourPayCategory
        <EnumDescription("Regular")> Regular = 1
        <EnumDescription("Overtime")> Overtime
        <EnumDescription("Leave")> Leave
        <EnumDescription("Night")> Night
        <EnumDescription("Sunday")> Sunday
        <EnumDescription("Double Pay")> DoublePay
        <EnumDescription("Tip Credit")> TipCredit
        <EnumDescription("Allowance")> Allowance
    End Enum

    Public Enum TradingDayLinkMethod
        <EnumDescription("Use threshold")>
        UseThreshold = 0
        <EnumDescription("Use start time")>
        UseStartTime
    End Enum

    <Serializable()> _
    Public Enum TipCreditUnit
        <EnumDescription("Amount")> Amount = 0
        <EnumDescription("Percent")> Percent
    End Enum

    <Serializable()> _
               Public Enum ScheduleTimeframeOption
        <EnumDescription("Use pay cycle")> UsePayCycle = 0
        <EnumDescription("Use Fiscal Calendar")> UseFiscalCalendar
    End Enum

    ''' <summary>
    ''' No explicit values, so StartShift is 0 through EndBreak at 3, and no member here has a
    ''' description text.
    ''' </summary>
    Public Enum SimpleTimePunchType
        StartShift
        EndShift
        StartBreak
        EndBreak
    End Enum

    ''' <summary>
    ''' None is 0, the default value, with an empty description, so an unset field reads as no
    ''' error; EarlyFromBreakViolation ends up as 5.
    ''' </summary>
    Public Enum TimePunchValidationErrorType
        <EnumDescription("")> None = 0
        <EnumDescription("User is too early for request")> TooEarly
        <EnumDescription("User is too late for request")> TooLate
        <EnumDescription("User is not rostered to work")> NotRostered
        <EnumDescription("One or more labour rules have been broken.")> LabourRuleViolation

        <EnumDescription("Employee has tried to clock in too early from break.")> EarlyFromBreakViolation
    End Enum

    ''' <summary>
    ''' None again is 0 with an empty text, and GenericFailure is 4.
    ''' </summary>
    Public Enum TimePunchOverrideErrorType
        <EnumDescription("")> None = 0
        <EnumDescription("Invalid manager password")> InvalidPassword
        <EnumDescription("User is not a manager")> NotManager
        <EnumDescription("Manager not authorised")> NotAuthorised
        <EnumDescription("Manager override attempt failed")> GenericFailure
    End Enum

End Namespace

Namespace Localization.Enum

    Public Enum CalendarFormatingEnum
        ''' <summary>
        ''' The description is a composite format string taking four arguments in order; {1:d}
        ''' renders the second one in the short date pattern of the current culture.
        ''' </summary>
        <EnumDescription("Week: {0}  Ends: {1:d}  Month: {2}  Qtr: {3}")> PeriodEndDisplay
    End Enum

End Namespace
