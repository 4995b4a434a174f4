''' <summary>J05: a date pattern says whether a date falls on it (daily, weekly, monthly, yearly, periodically).</summary>
Public Class J05_RecurrencePatterns

    ''' <summary>
    ''' Every pattern runs from 1 January 2026 at 8:30 to 31 December 2026, with WeekInMonth.First.
    ''' Only the frequency, the interval and the "#"-separated weekday list vary, and the weekday
    ''' list defaults to "1".
    ''' </summary>
    Private Shared Function Pattern(ByVal frequency As DatePattern.FrequencyType, ByVal interval As Integer, Optional ByVal days As String = "1") As DatePattern
        Return New DatePattern(1, frequency, interval, DatePattern.WeekInMonth.First, -1, 1, 0, #1/1/2026 8:30:00 AM#, #12/31/2026#, days)
    End Function

    <Fact>
    Public Sub J05_Each_frequency_matches_its_own_dates_and_none_outside_the_range()
        ' With interval 3 counted from 1 Jan, the dates 1, 4 and 7 Jan match. So 7 Jan passes, 8
        ' Jan does not, and 31 Dec 2025 lies before the range.
        Dim everyThirdDay = Pattern(DatePattern.FrequencyType.Daily, 3)
        Assert.True(everyThirdDay.MatchesDate(#1/7/2026#))
        Assert.False(everyThirdDay.MatchesDate(#1/8/2026#))
        Assert.False(everyThirdDay.MatchesDate(#12/31/2025#))   ' before StartDate

        ' Every second week, counted from StartDate (a Thursday), on Monday and Friday (1#5).
        Dim fortnightly = Pattern(DatePattern.FrequencyType.Weekly, 2, "1#5")
        ' Weeks run in seven-day blocks from Thursday 1 Jan. The Friday 2 Jan is in the first
        ' block. Monday 12 Jan falls in the skipped block (8–14 Jan), and Friday 16 Jan falls in
        ' the next counted block (15–21 Jan).
        Assert.True(fortnightly.MatchesDate(#1/2/2026#))
        Assert.False(fortnightly.MatchesDate(#1/12/2026#))
        Assert.True(fortnightly.MatchesDate(#1/16/2026#))

        ' The first Monday of every month; then the 15th; then the last day.
        Dim firstMonday = Pattern(DatePattern.FrequencyType.Monthly, 1)
        ' With the default weekday "1" and WeekInMonth.First, 2 Feb 2026 is the first Monday of
        ' February and 9 Feb is the second.
        Assert.True(firstMonday.MatchesDate(#2/2/2026#))
        Assert.False(firstMonday.MatchesDate(#2/9/2026#))
        ' Setting MonthDay turns the same pattern into a fixed day of the month. Integer.MaxValue
        ' is expected to mean the last day, which is 28 in February 2026.
        firstMonday.MonthDay = 15
        Assert.True(firstMonday.MatchesDate(#3/15/2026#))
        firstMonday.MonthDay = Integer.MaxValue
        Assert.True(firstMonday.MatchesDate(#2/28/2026#))

        ' The last Friday of May.
        Dim lastFridayOfMay = Pattern(DatePattern.FrequencyType.Yearly, 1, "5")
        lastFridayOfMay.OffSet = DatePattern.WeekInMonth.Last
        lastFridayOfMay.DateMonth = 5
        ' Weekday "5" with WeekInMonth.Last in month 5: 29 May 2026 is the last Friday of May, and
        ' 22 May is the Friday before it.
        Assert.True(lastFridayOfMay.MatchesDate(#5/29/2026#))
        Assert.False(lastFridayOfMay.MatchesDate(#5/22/2026#))
    End Sub

    <Fact>
    Public Sub J05_A_periodic_pattern_repeats_every_interval_for_its_occurrences()
        ' Interval 10 from 1 Jan makes 11 Jan the first repeat; 12 Jan falls between repeats.
        Dim periodic = Pattern(DatePattern.FrequencyType.Periodically, 10)
        Assert.True(periodic.MatchesDate(#1/11/2026#))
        Assert.False(periodic.MatchesDate(#1/12/2026#))
        ' Occurences 2 limits the series to 1 Jan and 11 Jan, so the third date, 21 Jan, no longer
        ' matches.
        periodic.Occurences = 2
        Assert.True(periodic.MatchesDate(#1/11/2026#))
        Assert.False(periodic.MatchesDate(#1/21/2026#))
    End Sub

    <Fact>
    Public Sub J05_WeekDays_follows_DaysOfWeek()
        ' WeekDays reads the "#"-separated DaysOfWeek text as integers. Setting WeekDays writes
        ' the text back, joined by "#".
        Dim weekly = Pattern(DatePattern.FrequencyType.Weekly, 1, "1#3")
        Assert.Equal({1, 3}, weekly.WeekDays)
        weekly.DaysOfWeek = "6"
        Assert.Equal({6}, weekly.WeekDays)
        weekly.WeekDays = {0, 6}
        Assert.Equal("0#6", weekly.DaysOfWeek)
        ' 4 Jan 2026 is a Sunday, weekday 0, so it matches once WeekDays holds 0.
        Assert.True(weekly.MatchesDate(#1/4/2026#))
    End Sub

End Class
