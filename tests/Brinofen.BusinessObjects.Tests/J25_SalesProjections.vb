Imports Brinofen.BusinessObjects.Projections

''' <summary>J25: sales projections: loading, calendar times, grouping, gaps, variances, special events and keys.</summary>
Public Class J25_SalesProjections

    Private Shared ReadOnly D As New Date(2024, 3, 13)

    ''' <summary>
    ''' A bare projection with only item, code, trading day and start minute set, enough for the
    ''' fill and sort cases.
    ''' </summary>
    Private Shared Function Projection(ByVal itemId As Long, ByVal code As String, ByVal day As Date, ByVal minute As Short) As SalesProjection
        Return New SalesProjection With {.ItemID = itemId, .ItemCode = code, .TradingDate = day, .MinuteStart = minute}
    End Function

    <Fact>
    Public Sub J25_projections_load_get_calendar_times_and_group_into_longer_intervals()
        Dim table As New DataTable()
        For Each c In {"TradingDate", "StartDate", "EndDate"}
            table.Columns.Add(c, GetType(Date))
        Next
        table.Columns.Add("MinuteStart", GetType(Short))
        table.Columns.Add("ActualAmount", GetType(Decimal))
        table.Columns.Add("AdjustedForecastAmount", GetType(Decimal))
        ' Minutes 360 and 375 are 06:00 and 06:15. Minute 60 is 01:00, which falls after midnight
        ' on a 06:00 opening.
        table.Rows.Add(D, D, D.AddDays(6), 360, 110D, 100D)
        table.Rows.Add(D, D, D.AddDays(6), 375, 90D, 100D)
        table.Rows.Add(D, D, D.AddDays(6), 60, 0D, 40D)
        Dim list As New SalesProjectionList(table.CreateDataReader())
        ' EndDate comes straight from its column.
        Assert.Equal(D.AddDays(6), list(2).EndDate)

        ' Opening at 06:00: 01:00 belongs to the night after the trading day.
        list.SetCalendarDateTime(D.AddHours(6), D.AddHours(23), D)
        ' Minute 60 lands on D + 25 hours, 01:00 of the next calendar day, because it is before
        ' the 06:00 opening.
        Assert.Equal({D.AddHours(6), D.AddHours(6.25), D.AddHours(25)}, list.Select(Function(p) p.CalendarDateTime))
        ' Intervals count quarter hours from the opening: 06:00 is 1 and 06:15 is 2. 01:00 is 19
        ' hours, or 76 quarters, later, which makes it 77.
        Assert.Equal(New Short() {1, 2, 77}, list.Select(Function(p) p.IntervalNumber))

        ' 06:00 and 06:15 join into one half hour: the forecasts add to 100 + 100 = 200 and the
        ' actuals to 110 + 90 = 200. 01:00 stays alone at 40.
        Dim halfHours As SalesProjectionList = list.GroupProjections(30)
        Assert.Equal({200D, 40D}, halfHours.Select(Function(p) p.AdjustedForecastAmount))
        Assert.Equal(200D, halfHours(0).ActualAmount)
        ' Grouping by 15 minutes returns the very same list object, while 5 minutes throws.
        Assert.Same(list, list.GroupProjections(15))
        Assert.Throws(Of Exception)(Function() list.GroupProjections(5))
    End Sub

    <Fact>
    Public Sub J25_variances_guard_a_missing_base_and_Add_skips_missing_values()
        Dim p As New SalesProjection With {.ActualAmount = 110D, .AdjustedForecastAmount = 100D, .ActualTransaction = 30, .AdjustedForecastTransaction = 40}
        ' (110 − 100) / 100 = 0.1.
        Assert.Equal(0.1, p.VarianceActualToForecastAmount, 6)
        ' Measured against the actual instead: (100 − 110) / 110 ≈ −0.0909.
        Assert.Equal(-0.0909, p.VarianceForecastToActualAmount, 4)
        ' (30 − 40) / 40 = −0.25.
        Assert.Equal(-0.25, p.VarianceActualToForecastTransaction, 6)
        ' Forecast amount over forecast transactions: 100 / 40 = 2.5.
        Assert.Equal(2.5, p.TicketAverage, 6)
        ' A Double.MinValue forecast counts as missing, so the variance is 0 rather than a
        ' division by it.
        Assert.Equal(0.0, New SalesProjection With {.AdjustedForecastQuantity = Double.MinValue, .ActualQuantity = 5}.VarianceActualToForecastQuantity)

        ' Add skips MinValue fields: the actual stays 110 and transactions stay 30, while the
        ' forecast becomes 100 + 50 = 150.
        p.Add(New SalesProjection With {.ActualAmount = Decimal.MinValue, .AdjustedForecastAmount = 50D, .ActualTransaction = Double.MinValue})
        Assert.Equal(110D, p.ActualAmount)
        Assert.Equal(150D, p.AdjustedForecastAmount)
        Assert.Equal(30.0, p.ActualTransaction)
    End Sub

    <Fact>
    Public Sub J25_missing_periods_are_filled_for_every_item_and_day_and_lists_sort()
        Dim kept As SalesProjection = Projection(1, "B", D, 15)
        Dim list As New SalesProjectionList From {kept, Projection(2, "A", D, 0)}
        ' Two items × two days × 96 quarter hours = 384 rows; existing projections are kept and
        ' the gaps are filled around them.
        Dim full As SalesProjectionList = list.FillInMissingPeriods(5, D, D.AddDays(1), ProjectionContentType.InventoryItem)
        Assert.Equal(2 * 2 * 96, full.Count)
        ' Item 2 has code "A", so it sorts ahead of item 1's "B".
        Assert.Equal(2L, full(0).ItemID)
        ' Item 1 starts at index 192, after item 2's two days of 96, and minute 15 is its second
        ' quarter. The filled list holds the original object.
        Assert.Same(kept, full(2 * 96 + 1))
        ' Index 191 is item 2's last quarter, 1425 = 23:45, and index 192 restarts at minute 0 for
        ' item 1.
        Assert.Equal(New Short() {1425, 0}, {full(191).MinuteStart, full(192).MinuteStart})
        ' An empty summary list still gets one day of 96 quarters, while an empty sales-item list
        ' has no items to fill for.
        Assert.Equal(96, New SalesProjectionList().FillInMissingPeriods(5, D, D, ProjectionContentType.SalesSummary).Count)
        Assert.Empty(New SalesProjectionList().FillInMissingPeriods(5, D, D, ProjectionContentType.SalesItem))

        ' Rows without an item (ItemID 0) sort after the items of their day.
        Dim day As New SalesProjectionList From {Projection(0, "0", D, 0), Projection(3, "C", D.AddDays(1), 0), Projection(4, "D", D, 0)}
        ' Sorting is by trading date, then item, with the item-less row placed after item 4 on D
        ' and before D+1.
        day.SortByTradingDateItemCodePeriod()
        Assert.Equal(New Long() {4, 0, 3}, day.Select(Function(p) p.ItemID))
    End Sub

    <Fact>
    Public Sub J25_a_special_event_is_made_from_a_past_days_actual_against_forecast()
        Dim list As New SalesProjectionList From {
            New SalesProjection With {.MinuteStart = 600, .ActualAmount = 60D, .AdjustedForecastAmount = 50D},
            New SalesProjection With {.MinuteStart = 615, .ActualAmount = 40D, .AdjustedForecastAmount = 50D}}
        ' The day total supplies the entity (5), the day and the whole-day figures for the event.
        list.TotalProjections.Add(New SalesProjection(ProjectionContentType.SalesSummary, ProjectionCoverType.Day, 5, 0, 0, D, D) With
                                  {.ActualAmount = 1100D, .AdjustedForecastAmount = 1000D})

        ' The name and type id come from the arguments and the entity from the total.
        Dim specialEvent As ForecastingAdjustmentType = list.CreateSpecialEvent("Fair", 3)
        Assert.Equal({"Fair", "3", "5"}, {specialEvent.Name, specialEvent.ForecastAdjustmentTypeID.ToString(), specialEvent.EntityID.ToString()})
        ' 1100 / 1000 − 1 = 0.1.
        Assert.Equal(0.1, specialEvent.WholeDayScale, 6)
        ' Per interval: 60 / 50 − 1 = 0.2 and 40 / 50 − 1 = −0.2.
        Assert.Equal({0.2, -0.2}, specialEvent.Periods.Select(Function(x) Math.Round(x.Scale, 6)))

        ' A day not yet over gives no periods; a total that is not a sales summary gives no event.
        list.TotalProjections(0).StartDate = Date.Today
        ' A total starting today is a day not yet over, so the event gets no periods.
        Assert.Empty(list.CreateSpecialEvent("Fair", 3).Periods)
        list.TotalProjections(0).ContentType = ProjectionContentType.SalesItem
        ' With a total that is not a sales summary, Nothing is returned.
        Assert.Null(list.CreateSpecialEvent("Fair", 3))
    End Sub

    <Fact>
    Public Sub J25_forecasting_keys_compare_the_fields_of_their_content_type()
        ' The two keys differ only in time of day, 01:00 against 13:00.
        Dim night As New ForecastingIdType(5, D.AddHours(1), 42, 7, ProjectionContentType.SalesItem)
        Dim afternoon As New ForecastingIdType(5, D.AddHours(13), 42, 7, ProjectionContentType.SalesItem)
        ' The string forms differ, and the operators order the 01:00 key before the 13:00 one.
        Assert.NotEqual(night.ToString(), afternoon.ToString())
        Assert.True(night <> afternoon AndAlso night < afternoon)

        ' A sales-item key ignores the item; keys of different types never match.
        Assert.True(night = New ForecastingIdType(5, D.AddHours(1), 42, 99, ProjectionContentType.SalesItem))
        ' Keys with different content types never match, whatever their fields.
        Assert.False(night = New ForecastingIdType(5, D.AddHours(1), 42, 7, ProjectionContentType.InventoryItem))
        ' With content type 9 the key equals nothing, itself included, and its string form is
        ' empty.
        Dim unknown As New ForecastingIdType(5, D, 42, 7, CType(9, ProjectionContentType))
        Assert.False(unknown = unknown)
        Assert.Equal("", unknown.ToString())
    End Sub

End Class
