' Members have no explicit values, so LogOnOff is 0 and ClockOnOff is 1.
Imports RENVATEC.Utilities

Partial Public Class MxEnums

    Public Enum QuestAttendance
        <EnumDescription("Log On")> LogOnOff
        <EnumDescription("Clock On")> ClockOnOff
    End Enum

End Class
