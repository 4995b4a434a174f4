Imports System.Globalization
Imports Brinofen.BusinessObjects.Sales
Imports RENVATEC.Utilities

''' <summary>J35: price templates, their days and times of day, and the rules that apply them.</summary>
Public Class J35_PriceTemplates

    <Fact>
    Public Sub J35_Price_rules_from_rows_sort_into_apply_order_and_match_their_template_windows()
        ' Template 1 runs on days 1 and 3 in two windows, and "14:00-" leaves the second window
        ' with no end. Template 2 has no days and no times, but it carries promotion 7.
        Dim templates As New PriceTemplateList(StoredRows.Table("PriceTemplateID,Title,DaysOfWeek,TimesOfDay,PromotionID,PromotionNumber,PromotionTitle",
            {1, "Happy hour", "1,3", "08:00-11:30,14:00-", 0L, Nothing, Nothing}, {2, "Summer", "", Nothing, 7L, 12, "Summer"}).CreateDataReader())
        ' Rule 10 is tied to entity 5, rule 12 to zone 3, and rules 11 and 13 to neither. Only
        ' rule 11 has dates, covering 1 to 31 March 2020.
        Dim rules As New PriceTemplateEntityList(StoredRows.Table("PriceTemplateEntityID,PriceTemplateID,EntityID,ZoneID,ApplySequence,StartDate,EndDate",
            {10, 1, 5L, Nothing, 1, Nothing, Nothing}, {11, 2, Nothing, Nothing, 5, New Date(2020, 3, 1), New Date(2020, 3, 31)},
            {12, 1, Nothing, 3, 0, Nothing, Nothing}, {13, 2, Nothing, Nothing, 2, Nothing, Nothing}).CreateDataReader())
        ' Each rule is given its template here, because the time-of-day checks below depend on the
        ' linked template's days and windows.
        For Each rule In rules
            rule.LinkedPriceTemplate = templates.Single(Function(t) t.PriceTemplateID = rule.PriceTemplateID)
        Next
        ' Sorting is by group level first and apply sequence second. Rule 12 has sequence 0, yet
        ' it still comes after rules 13 and 11.
        rules.SortByGroupLevelApplySequence()
        Assert.Equal({13, 11, 12, 10}, rules.Select(Function(r) r.PriceTemplateEntityID))
        ' A rule with neither entity nor zone has level 1, a zone rule has level 2 and an entity
        ' rule has level 3. Within level 1, rule 13 (sequence 2) comes before rule 11 (sequence
        ' 5).
        Assert.Equal({1, 1, 2, 3}, rules.Select(Function(r) r.GroupLevel))

        ' After sorting, position 3 holds rule 10, which uses the Happy hour template. 2 March
        ' 2020 is a Monday, which is day 1.
        Dim item = rules(3)
        Dim day = New Date(2020, 3, 2)
        ' 09:00 to 10:00 lies inside the 08:00 to 11:30 window.
        Assert.True(item.IsActiveInTimeRange(day.AddHours(9), day.AddHours(10)))
        ' 12:00 to 13:00 falls in the gap between the two windows.
        Assert.False(item.IsActiveInTimeRange(day.AddHours(12), day.AddHours(13)))
        ' 07:00 to 09:00 starts before 08:00, so the whole range has to fit inside a single
        ' window.
        Assert.False(item.IsActiveInTimeRange(day.AddHours(7), day.AddHours(9)))
        ' The open-ended 14:00 window takes any later end, here 23:00.
        Assert.True(item.IsActiveInTimeRange(day.AddHours(15), day.AddHours(23)))

        ' Position 1 holds rule 11, the only rule with dates.
        Dim dated = rules(1)
        ' A range from 2 to 5 March lies within 1 to 31 March.
        Assert.True(dated.IsActiveInTimeRange(day, day.AddDays(3)))
        ' A range ending on 2 April runs past the end date.
        Assert.False(dated.IsActiveInTimeRange(day, New Date(2020, 4, 2)))
        ' A range starting on 28 February begins before the start date.
        Assert.False(dated.IsActiveInTimeRange(New Date(2020, 2, 28), day))
        ' Rule 13 has no dates, days or windows, so it is active across a range of thirty years.
        Assert.True(rules(0).IsActiveInTimeRange(New Date(2001, 1, 1), New Date(2031, 1, 1)))
    End Sub

    <Fact>
    Public Sub J35_Template_days_and_times_parse_and_format_and_an_empty_schedule_gives_empty_lists()
        Dim template As New PriceTemplate With {.DaysOfWeek = "1,3", .TimesOfDay = "08:00-11:30,14:00-", .PromotionID = 7, .PromotionNumber = 12, .PromotionTitle = "Summer"}
        ' Day names come from the current culture's abbreviations, indexed by day number, so the
        ' expected text follows the culture the test runs under.
        Dim names = CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
        Assert.Equal({1, 3}, template.DaysOfWeekList)
        Assert.Equal(names(1) & ", " & names(3), template.DaysOfWeekToDisplay)
        Assert.Equal({"08:00-11:30", "14:00-"}, template.TimesOfDayToDisplay)
        Dim ranges = template.TimesOfDayList
        ' "08:00-11:30" parses to an end of 11:30.
        Assert.Equal(New TimeSpan(11, 30, 0), ranges(0).End)
        ' "14:00-" has no end and parses to TimeSpan.MinValue.
        Assert.Equal(TimeSpan.MinValue, ranges(1).End)
        ' A PromotionID of 7 makes this a promotion, and its display name is the number and title
        ' joined by a hyphen.
        Assert.True(template.IsPromotion)
        Assert.Equal("12-Summer", template.PromotionNameToDisplay)

        ' Assigning the lists rewrites the stored strings.
        template.DaysOfWeekList = New List(Of Integer) From {0, 6}
        template.TimesOfDayList = New List(Of TimeRange) From {New TimeRange(New TimeSpan(8, 30, 0), TimeSpan.MinValue), New TimeRange(New TimeSpan(14, 0, 0), New TimeSpan(17, 0, 0))}
        Assert.Equal("0,6", template.DaysOfWeek)
        ' An end of TimeSpan.MinValue is written as nothing after the hyphen, the reverse of the
        ' parse above.
        Assert.Equal("08:30-,14:00-17:00", template.TimesOfDay)

        ' MinValue in the promotion ID and number stands for no promotion. TimesOfDay is never set
        ' on this template.
        Dim empty As New PriceTemplate With {.DaysOfWeek = "", .PromotionID = Long.MinValue, .PromotionNumber = Integer.MinValue, .PromotionTitle = "Summer"}
        ' An empty day string and an unset time string both give empty lists rather than failing.
        Assert.Empty(empty.DaysOfWeekList)
        Assert.Empty(empty.TimesOfDayList)
        Assert.Empty(empty.TimesOfDayToDisplay)
        Assert.False(empty.IsPromotion)
        ' Without a promotion, the display name is the title alone, with no number in front.
        Assert.Equal("Summer", empty.PromotionNameToDisplay)
    End Sub

End Class
