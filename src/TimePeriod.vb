' Implicit values run from Current = 0 to YearToDate = 3.
Imports RENVATEC.Utilities

Partial Public Class MxEnums

    Public Enum TimePeriod

        Current
        WeekToDate
        MonthToDate
        YearToDate

    End Enum

End Class
