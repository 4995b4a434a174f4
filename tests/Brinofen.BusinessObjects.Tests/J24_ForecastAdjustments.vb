Imports Brinofen.BusinessObjects.Projections

''' <summary>J24: forecast adjustments gathered per id and day and applied to the original forecast.</summary>
Public Class J24_ForecastAdjustments

    ' All dates lie in the past, so ForecastingAdjustment.PastDates does not depend on today.
    Private Shared ReadOnly D As New Date(2024, 3, 13)

    ''' <summary>
    ''' Builds a one-day percentage scale for an entity: both trading dates are the given day and
    ''' the time window runs from that midnight to the next. A value of 0.1 acts as +10%, as the
    ''' factors of 1.1 further down show.
    ''' </summary>
    Private Shared Function Scale(ByVal entityId As Long, ByVal day As Date, ByVal value As Double) As ForecastingAdjustmentScale
        Return New ForecastingAdjustmentScale With {.EntityID = entityId, .StartTradingDate = day, .EndTradingDate = day,
                                                    .StartDateTime = day, .EndDateTime = day.AddDays(1), .Scale = value}
    End Function

    ''' <summary>
    ''' Builds a cache row for entity 5 with ItemID -1, holding an original forecast and an actual
    ''' for one sales item and day; sales item -1 is the summary row.
    ''' </summary>
    Private Shared Function Cache(ByVal salesItemId As Long, ByVal day As Date, ByVal forecast As Decimal, ByVal actual As Decimal) As ForecastingCache
        Return New ForecastingCache With {.EntityID = 5, .SalesItemID = salesItemId, .ItemID = -1, .Date = day,
                                          .OriginalForecastAmount = forecast, .ActualAmount = actual}
    End Function

    ''' <summary>
    ''' Sales-summary info for entity 5 on D with both ids -1. The last argument is the bit set of
    ''' past adjustment kinds to reverse, and the default 0 reverses nothing.
    ''' </summary>
    Private Shared Function Summary(Optional ByVal pastAdjustmentsToReverse As Long = 0) As ForecastingAdjustmentInfo
        Return New ForecastingAdjustmentInfo(ProjectionContentType.SalesSummary, 5, D, -1, -1, pastAdjustmentsToReverse)
    End Function

    <Fact>
    Public Sub J24_a_pool_is_organised_per_day_and_raises_the_projection_by_scale_and_special_event()
        ' Special events as the database hands them over.
        Dim events As New DataTable()
        ' The four columns are the fields the special-event list reads from each row.
        events.Columns.Add("ForecastAdjustmentTypeID", GetType(Integer))
        events.Columns.Add("EntityID", GetType(Long))
        events.Columns.Add("WholeDayScale", GetType(Double))
        events.Columns.Add("ApplyToDate", GetType(Date))
        events.Rows.Add(1, 5L, 0.2, D)
        ' This event falls nine days after D, outside the pool's D to D+1 range, so it plays no
        ' part in the 1320 below.
        events.Rows.Add(2, 5L, 0.5, D.AddDays(9))
        ' A pool collects adjustments for several entities and days; the group then sorts them
        ' into one info per key.
        Dim pool As New ForecastingAdjustmentInfo() With {.SelectionType = ForecastingAdjustmentInfo.AdjustmentInfoType.Pool,
                                                          .StartDate = D, .EndDate = D.AddDays(1)}
        pool.SpecialEvents = New ForecastingAdjustmentTypeList(events.CreateDataReader())
        ' Entity 6's 0.9 sits in the same pool but must not reach entity 5's projection; only the
        ' 0.1 fits the expected 1320.
        pool.ScaleAdjustments.AddRange({Scale(5, D, 0.1), Scale(6, D, 0.9)})
        ' A single rule looking back four weeks; nothing here asserts on it.
        Dim rules As New ForecastingRuleEntityList From {New ForecastingRuleEntity With {.Weeks = 4}}

        Dim group As New ForecastingAdjustmentGroup(ProjectionContentType.SalesSummary, rules, 5, Nothing, Nothing, pool)
        ' Organising has to run before the lookup is read or a forecast is calculated. Entity 6
        ' and the D+9 event share the pool, yet only one key is expected, entity 5 on D.
        group.OrganiseAdjustmentInfo()

        Assert.Equal({New ForecastingIdType(5, D, -1, -1, ProjectionContentType.SalesSummary).ToString()}, group.AdjustmentLookup.Keys)
        Dim projection As New SalesProjection(ProjectionContentType.SalesSummary, ProjectionCoverType.Day, 5, 0, 0, D, D) With
            {.OriginalForecastAmount = 1000D, .MinuteStart = -1, .CalendarDateTime = D}
        ' 1000 × (1 + 0.1 scale) × (1 + 0.2 special event) = 1320, so the scale and the event
        ' multiply rather than add.
        group.CalculateAdjustedForecast(projection, False)
        Assert.Equal(1320D, projection.AdjustedForecastAmount)

        ' Amount and transaction at once is refused.
        Assert.Throws(Of Exception)(Function() Summary().GetOriginalForecastOrActualFromCache(-1, -1, True, True, False))
    End Sub

    <Fact>
    Public Sub J24_final_percentage_multiplies_scales_and_special_events_and_ignores_NaN()
        Dim info As ForecastingAdjustmentInfo = Summary(1)
        ' The NaN scale and the NaN introduce-item scale are expected to drop out, leaving only
        ' the 0.1.
        info.ScaleAdjustments.AddRange({Scale(5, D, 0.1), Scale(5, D, Double.NaN)})
        info.IntroduceItems.Add(New ForecastingIntroduceItem With {.Scale = Double.NaN})
        info.SpecialEvents.Add(New ForecastingAdjustmentType With {.WholeDayScale = 0.2, .Periods = New ForecastingAdjustmentTypePeriodList From {
                               New ForecastingAdjustmentTypePeriod With {.MinuteStart = 600, .Scale = 0.5}}})

        ' A whole day: 1.1 × 1.2 = 1.32.
        Assert.Equal(1.32, info.CalculateFinalPercentage(-1, D, False, False), 6)
        ' At minute 600 the period's 0.5 takes the place of the whole-day 0.2: 1.1 × 1.5 = 1.65,
        ' not 1.1 × 1.2 × 1.5 = 1.98.
        Assert.Equal(1.65, info.CalculateFinalPercentage(600, D.AddMinutes(600), False, False), 6)
        ' Reversing takes only the kinds whose bit is set: here percentages, not special events.
        Assert.Equal(1.1, info.CalculateFinalPercentage(-1, D, False, True), 6)
        ' A scale of -100% or less wipes the forecast out when applied.
        info.ScaleAdjustments.Add(Scale(5, D, -1.5))
        Assert.Equal(0.0, info.CalculateFinalPercentage(-1, D, False, False))
    End Sub

    <Fact>
    Public Sub J24_override_replaces_the_forecast_and_fixed_adds_to_it()
        Dim info As ForecastingAdjustmentInfo = Summary()
        info.ScaleAdjustments.Add(Scale(5, D, 0.1))
        info.FixedOverrides.Add(New ForecastingAdjustmentFixedOverride With {.EntityID = 5, .Date = D, .AmountOverride = 1200D})
        ' With no cached forecast the whole override goes to a day, or 1/96 of it to an interval.
        Assert.Equal(1200.0, info.ApplyCurrentAdjustments(-1, D, 1000, 900, False))
        ' 1200 / 96 = 12.5 per quarter hour, and the expected 0.5 equals that 12.5 divided by the
        ' 25.0 passed last.
        Assert.Equal(0.5, info.ApplyCurrentAdjustments(600, D.AddMinutes(600), 10, 9, True, 25.0))
        ' With one, the override is the ratio to that forecast.
        info.Caches.Add(Cache(-1, D, 1000D, 0D))
        ' The override against the cached forecast gives 1200 / 1000 = 1.2, and 500 × 1.2 = 600;
        ' the 1.1 scale is not applied on top.
        Assert.Equal(600.0, info.ApplyCurrentAdjustments(-1, D, 500, 450, False))

        ' AmountOverride at Decimal.MinValue means no override, so only the fixed 50 acts, between
        ' minutes 550 and 620 (09:10 to 10:20).
        info.FixedOverrides(0) = New ForecastingAdjustmentFixedOverride With {.EntityID = 5, .Date = D, .AmountOverride = Decimal.MinValue,
            .AmountFixed = 50D, .FixedStartTime = D.AddMinutes(550), .FixedEndTime = D.AddMinutes(620)}
        ' Day: 1000 × 1.1 plus the fixed share 50 / 1000 of the forecast.
        Assert.Equal(1150.0, info.ApplyCurrentAdjustments(-1, D, 1000, 1000, False), 6)
        ' Interval: 50 spread over the quarter hours 09:00 to 10:15, inside the window only.
        info.Caches.Clear()
        ' Minute 600 (10:00) lies inside the fixed window: 100 × 1.1 = 110, plus a 10 share of the
        ' fixed 50, gives 120.
        Assert.Equal(120.0, info.ApplyCurrentAdjustments(600, D.AddMinutes(600), 100, 100, False), 6)
        ' Minute 630 (10:30) is past the 10:20 end of the window, so only 100 × 1.1 = 110 remains.
        Assert.Equal(110.0, info.ApplyCurrentAdjustments(630, D.AddMinutes(630), 100, 100, False), 6)
    End Sub

    <Fact>
    Public Sub J24_past_adjustments_are_taken_out_of_the_forecast_before_todays_are_applied()
        ' The sixth argument, 2, is the number of weeks that the reversal figures below divide by.
        ' The seventh, 1, is the reverse bit set.
        Dim adjustment As New ForecastingAdjustment(ProjectionContentType.SalesSummary, 5, D, -1, -1, 2, 1)
        ' A scale dated a week before D is filed as a past adjustment under its own date and is
        ' not applied to D.
        adjustment.TryAddScale(Scale(5, D.AddDays(-7), 0.5))
        adjustment.TryAddCache(Cache(-1, D.AddDays(-7), 100D, 120D))
        Assert.Equal({D.AddDays(-7)}, adjustment.PastAdjustmentInfoLookup.Keys)

        ' Day: 100 less that week's share of its boost, 120 / 2 × (1 − 1 / 1.5) = 20.
        Dim reversed As Double
        ' The ByRef last argument receives the amount that was reversed, here the same -20.
        Assert.Equal(-20.0, adjustment.GetDifferenceAdjustedToOriginal(-1, 100, 0, False, reversed), 6)
        Assert.Equal(-20.0, reversed, 6)
        ' Interval: 100 × 2 weeks / (1 for the plain week + 1.5).
        Assert.Equal(-20.0, adjustment.GetDifferenceAdjustedToOriginal(600, 100, 600, False, reversed), 6)

        ' Nothing to reverse when no bit is set.
        Dim plain As New ForecastingAdjustment(ProjectionContentType.SalesSummary, 5, D, -1, -1, 2, 0)
        plain.TryAddScale(Scale(5, D.AddDays(-7), 0.5))
        plain.TryAddCache(Cache(-1, D.AddDays(-7), 100D, 120D))
        ' The same past scale and cache, but the reverse bits are 0, so the difference stays 0.
        Assert.Equal(0.0, plain.GetDifferenceAdjustedToOriginal(-1, 100, 0, False, reversed))
    End Sub

    <Fact>
    Public Sub J24_mirror_items_replace_or_shift_the_forecast_and_ended_offers_zero_it()
        ' Item-level info for sales item 42 of entity 5 on D.
        Dim info As New ForecastingAdjustmentInfo(ProjectionContentType.SalesItem, 5, D, 42, -1, 0)
        ' Item 42 is introduced two days ago as a copy of item 7 from a month before.
        info.IntroduceItems.Add(New ForecastingIntroduceItem With {.SalesItemID = 42, .CopySalesItemID = 7,
                                .IntroduceDateStart = D.AddDays(-2), .IntroduceDateEnd = D.AddDays(5), .CopyDateStart = D.AddDays(-30)})
        ' D is two days after the introduce start, so the mirrored day is CopyDateStart + 2 =
        ' D−28, the date of this item 7 actual.
        info.Caches.Add(New ForecastingCache With {.SalesItemID = 7, .Date = D.AddDays(-28), .ActualQuantity = 35, .ActualAmount = 300D})
        info.Caches.Add(Cache(42, D, 200D, 0D))

        ' Item 42's forecast of 10 is replaced by the mirrored actual quantity 35. For the summary
        ' below, 1000 + 300 mirrored amount − 200 cached forecast = 1100.
        Assert.Equal(35.0, info.ModifyOriginalForecast(42, -1, False, False, 10, -1))
        ' The summary moves by the mirrored item's actual less the copy's forecast.
        Assert.Equal(1100.0, info.ModifyOriginalForecast(-1, -1, True, False, 1000, -1))
        ' Item 43 has no introduce entry, so the forecast of 10 passes through unchanged.
        Assert.Equal(10.0, info.ModifyOriginalForecast(43, -1, False, False, 10, -1))

        ' An offer of this store that has ended takes the item off; another store's does not.
        Dim adjustment As New ForecastingAdjustment(ProjectionContentType.SalesItem, 5, D, 42, -1, 0, 0) With {.CurrentAdjustmentInfo = info}
        For Each store In {6, 5}
            ' Each offer ended the day before D. Only the one for this store (entity 5) is
            ' expected to land in EndedLimitTimeOfferItems.
            adjustment.TryAddIntroduceItem(New ForecastingIntroduceItem With {.EntityID = store, .SalesItemID = 42, .LimitedTimeOffer = True, .IntroduceDateEnd = D.AddDays(-1)})
        Next
        Assert.Equal({5L}, info.EndedLimitTimeOfferItems.Select(Function(x) x.EntityID))
        ' The ended offer sets item 42 to 0, even though mirroring alone gave 35 above.
        Assert.Equal(0.0, info.ModifyOriginalForecast(42, -1, False, False, 10, -1))
    End Sub

    <Fact>
    Public Sub J24_adjustment_rows_read_from_the_database_keep_the_columns_that_their_dictionary_loader_keeps()
        ' One row carries the columns of several loaders, so each list must pick out only its own
        ' fields.
        Dim table As New DataTable()
        Dim values As Object() = {D, D.AddDays(6), True, 3L, 900D, 0.25, 12.0, True}
        For Each c In {"StartDate", "EndDate", "IsCacheFinalScale", "BindingScaleID", "OriginalForecastAmount", "ScaleTotalSales", "OriginalForecastQuantity", "UpdateLinkedStores"}
            ' Columns.Count grows by one on each pass, so each column takes the type of the value
            ' at the same position: StartDate gets Date, BindingScaleID gets Long, and so on.
            table.Columns.Add(c, values(table.Columns.Count).GetType())
        Next
        table.Rows.Add(values)
        ' Each loader gets a fresh reader because a DataTableReader only moves forward and would
        ' be used up by the one before.
        Dim info = New ForecastingAdjustmentInfoList(table.CreateDataReader()).Single()
        Dim scale = New ForecastingAdjustmentScaleList(table.CreateDataReader()).Single()
        Dim item = New ForecastingIntroduceItemList(table.CreateDataReader()).Single()
        Dim impact = New ForecastingIntroduceItemImpactList(table.CreateDataReader()).Single()
        Assert.Equal(values.Take(3), {info.StartDate, info.EndDate, info.IsCacheFinalScale})
        Assert.Equal(values.Skip(3).Take(2), {scale.BindingScaleID, scale.OriginalForecastAmount})
        Assert.Equal(900D, New ForecastingAdjustmentFixedOverrideList(table.CreateDataReader()).Single().OriginalForecastAmount)
        Assert.Equal(values.Skip(5), {item.ScaleTotalSales, item.OriginalForecastQuantity, item.UpdateLinkedStores})
        Assert.Equal(values.Skip(5), {impact.ScaleTotalSales, impact.OriginalForecastQuantity, impact.UpdateLinkedStores})
    End Sub

    <Fact>
    Public Sub J24_Merging_a_count_override_into_info_copies_the_count_and_keeps_the_amount()
        Dim info As ForecastingAdjustmentInfo = Summary()
        ' The saved override already holds a count of 5 and an amount of 300 under adjustment 7
        ' and sales item 42.
        info.FixedOverrides.Add(New ForecastingAdjustmentFixedOverride With {.ForecastingAdjustmentID = 7, .SalesItemID = 42, .CountOverride = 5, .AmountOverride = 300D})
        Dim update As New ForecastingAdjustmentFixedOverride With {.ForecastingAdjustmentID = 7, .SalesItemID = 42, .CountOverride = 8, .AmountOverride = Decimal.MinValue}
        ' The update has the same adjustment id and item, so it merges into the existing row
        ' instead of adding one. Its Decimal.MinValue amount counts as no value, so 300 survives.
        update.AddToAdjustmentInfo(info)
        Assert.Equal(8.0, info.FixedOverrides.Single().CountOverride)
        Assert.Equal(300D, info.FixedOverrides.Single().AmountOverride)
    End Sub

    <Fact>
    Public Sub J24_Two_unsaved_introduce_items_both_stay_in_the_info()
        Dim info As ForecastingAdjustmentInfo = Summary()
        ' Both items carry Int64.MinValue as their id and differ only in sales item. Both must be
        ' kept, not collapsed into one.
        Dim first As New ForecastingIntroduceItem With {.ForecastingIntroduceItemID = Int64.MinValue, .SalesItemID = 1}
        Dim second As New ForecastingIntroduceItem With {.ForecastingIntroduceItemID = Int64.MinValue, .SalesItemID = 2}
        first.AddToAdjustmentInfo(info)
        second.AddToAdjustmentInfo(info)
        Assert.Equal({1L, 2L}, info.IntroduceItems.Select(Function(i) i.SalesItemID))
    End Sub

    <Fact>
    Public Sub J24_Final_percentage_of_a_pool_is_one()
        ' A pool info with no adjustments at all still yields a factor of 1.
        Dim pool As New ForecastingAdjustmentInfo() With {.SelectionType = ForecastingAdjustmentInfo.AdjustmentInfoType.Pool}
        Assert.Equal(1.0, pool.CalculateFinalPercentage(-1, D, False, False))
    End Sub

End Class
