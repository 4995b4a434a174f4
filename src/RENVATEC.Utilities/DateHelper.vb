Namespace Global.RENVATEC.Utilities

    Public Class DateHelper

        ''' <summary>
        ''' Rounds the time to a multiple of interval minutes from midnight: back down when it lies at most limit whole
        ''' minutes past the multiple below, else up to the next one. Seconds are dropped. For example, with an interval
        ''' of 15 and a limit of 7, 09:07:50 gives 09:00 and 09:08 gives 09:15.
        ''' </summary>
        Public Shared Function RoundTimeToNearestMinute(ByVal time As DateTime, ByVal interval As Integer, ByVal limit As Integer) As DateTime
            If interval <= 0 Then Return time
            Dim minutes As Integer = CInt(Math.Floor(time.TimeOfDay.TotalMinutes))
            Dim below As Integer = minutes - minutes Mod interval
            If minutes - below <= limit Then Return time.Date.AddMinutes(below)
            Return time.Date.AddMinutes(below + interval)
        End Function

    End Class

    Public Class IntervalHelper

        ''' <summary>
        ''' The date at the time of day of the "HH:mm" interval.
        ''' </summary>
        Public Shared Function BuildDate(ByVal [date] As DateTime, ByVal interval As String) As DateTime
            Return [date].Date.Add(TimeSpan.Parse(interval, Globalization.CultureInfo.InvariantCulture))
        End Function

        ''' <summary>
        ''' The time of day of the date as an "HH:mm" interval.
        ''' </summary>
        Public Shared Function GetInterval(ByVal [date] As DateTime) As String
            Return [date].ToString("HH:mm", Globalization.CultureInfo.InvariantCulture)
        End Function

    End Class

    Public Class General

        ''' <summary>
        ''' The values joined into one text with the separator between them (as an id list is stored).
        ''' </summary>
        Public Shared Function SplitIds(Of T)(ByVal values As IEnumerable(Of T), ByVal separator As String) As String
            If values Is Nothing Then Return String.Empty
            Return String.Join(separator, values)
        End Function

    End Class

End Namespace
