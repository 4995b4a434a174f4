Imports RENVATEC.Utilities

''' <summary>J27: forecast-against-actual comparisons, MPC factors, adjustment conversions and budget roll-ups.</summary>
Public Class J27_ComparisonsAndBudgets

    ' A Wednesday: SQL Server's weekday 4.
    Private Shared ReadOnly D As New Date(2024, 3, 13)

    <Fact>
    Public Sub J27_MPC_tables_merge_into_comparisons_found_by_weekday_and_interval()
        Dim projections As New DataTable()
        projections.Columns.Add("ProjectionDate", GetType(Date))
        projections.Columns.Add("Interval", GetType(String))
        projections.Columns.Add("DayOfWeek", GetType(Integer))
        projections.Columns.Add("AvgQty", GetType(Decimal))
        projections.Rows.Add(D, "10:00", 4, 12.5D)
        projections.Rows.Add(D, "10:15", 4, 8D)
        ' Clone copies the columns but none of the rows.
        Dim sales As DataTable = projections.Clone()
        ' A week earlier, same weekday 4, same 10:00, so it matches the 10:00 projection.
        sales.Rows.Add(D.AddDays(-7), "10:00", 4, 15D)
        ' Weekday 5 does not match the Wednesday 10:15 row, so that actual stays 0.
        sales.Rows.Add(D.AddDays(-6), "10:15", 5, 99D)

        Dim list As New ForecastComparisonList()
        list.MergeMpcData(D, projections, sales)
        ' Each comparison's date is D plus its interval time.
        Assert.Equal({D.AddHours(10), D.AddHours(10.25)}, list.Select(Function(c) c.Date))
        Assert.Equal({15D, 0D}, list.Select(Function(c) c.AmountActual))
        ' 12.5 + 8 = 20.5.
        Assert.Equal(20.5, list.SumAmountProjected())

        ' Without sales, actuals are 0; copying takes them over as projections, row by row.
        Dim lastWeek As New ForecastComparisonList()
        lastWeek.MergeMpcData(D, projections, Nothing)
        Assert.Equal(0.0, lastWeek.SumAmountActual())
        ' lastWeek's projected amounts take list's actuals at the same positions.
        lastWeek.CopySalesToProjections(list)
        Assert.Equal({15D, 0D}, lastWeek.Select(Function(c) c.AmountProjected))

        ' The same weekday and time a week later finds the row; a new time is added in date order.
        Assert.Same(list(1), list.Search(D.AddDays(7).AddHours(10.25), False))
        Assert.Null(list.Search(D.AddHours(9), False))
        ' With True the missing 09:00 row is created and inserted ahead of 10:00.
        list.Search(D.AddHours(9), True)
        Assert.Equal(D.AddHours(9), list(0).Date)
        ' list now has three rows against lastWeek's two, and copying throws.
        Assert.Throws(Of InvalidOperationException)(Sub() lastWeek.CopySalesToProjections(list))
    End Sub

    <Fact>
    Public Sub J27_comparison_variances_MPC_rounding_and_Add_skip_missing_figures()
        Dim c As New ForecastComparison(1, D, 0, 110D, 100D, Decimal.MinValue, 0D, 45, 40, Integer.MinValue, 0, Decimal.MinValue, 0D, 0D, 0D, False)
        ' (110 − 100) / 100 × 100 = 10 percent.
        Assert.Equal(10.0, c.AmountProjectedVariance, 6)
        ' (45 − 40) / 40 × 100 = 12.5 percent.
        Assert.Equal(12.5, c.CountProjectedVariance, 6)
        ' The adjusted amount is Decimal.MinValue, so its variance comes back as Double.MinValue,
        ' while the Zero form gives 0.
        Assert.Equal(Double.MinValue, c.AmountAdjustedVariance)
        Assert.Equal(0.0, c.AmountAdjustedVarianceZero)
        Assert.Equal(Double.MinValue, c.PlanVariance)
        Assert.Equal(0.0, c.AmountAdjustmentFactor)

        ' 1230 / 100 = 12.3 rounds up to 13; below, 1205 / 100 = 12.05 rounds down to 12.
        Assert.Equal(13.0, New ForecastComparison With {.AmountActual = 1230D}.GetAmountActualRoundedForMpc(100))
        Assert.Equal(12.0, New ForecastComparison With {.AmountActual = 1205D}.GetAmountActualRoundedForMpc(100))

        ' Add ignores MinValue fields: actual 110 + 5 = 115, projected stays 100, count actual
        ' stays 45, count projected 40 + 2 = 42.
        c.Add(New ForecastComparison(2, D, 0, 5D, Decimal.MinValue, 3D, 0D, Integer.MinValue, 2, 0, 0, 50D, 0D, 0D, 0D, False))
        Assert.Equal({115D, 100D}, {c.AmountActual, c.AmountProjected})
        Assert.Equal({45, 42}, {c.CountActual, c.CountProjected})
    End Sub

    <Fact>
    Public Sub J27_MPC_factors_and_adjustment_scales_convert_percentages_and_times()
        Dim detail As New MpcDetail With {.CurrentProjected = 3, .CurrentSold = 7, .Adjustment = -10, .HoldTime = 2, .TrendByDate = MxConstants.DATETIME_NULL}
        ' 7 / 3 ≈ 2.333, so the sold figure is 133.3% above the projected one.
        Assert.Equal(133.3D, detail.OrgPMAdjustmentPerc)
        Assert.Equal(2.333, detail.OrgPMAdjustmentMultiplyFactor, 6)
        ' 1 + (−10 / 100) = 0.9.
        Assert.Equal(0.9, detail.AdjustmentMultiplyFactor, 6)
        Assert.Equal(1.0, detail.ActualPMAdjustmentMultiplyFactor)
        ' A hold time of 2 gives 2 × 15 = 30 minutes.
        Assert.Equal(30, detail.HoldTimeInMinute)
        ' With TrendByDate null the date passed in is used.
        Assert.Equal(D, detail.GetProjectionDate(D))
        detail.CurrentProjected = 0
        detail.TrendByDate = D.AddDays(-7)
        ' With nothing projected, the factor falls back to 1 instead of dividing by 0.
        Assert.Equal(1.0, detail.OrgPMAdjustmentMultiplyFactor)
        Assert.Equal(D.AddDays(-7), detail.GetProjectionDate(D))

        ' 13.76 hours is 13:45:36, which gives minute 825. An end at midnight counts as 1440, the
        ' end of the day.
        Dim period As New ForecastAdjustmentTypePeriod With {.StartTime = D.AddHours(13.76), .EndTime = D, .AmountScaleChange = 0.1}
        Assert.Equal({825, 1440}, {period.MinuteStart, period.MinuteEnd})
        ' 1 + 0.1 = 1.1.
        Assert.Equal(1.1, period.AmountScale, 6)
        ' Only the time of EndTime is kept, on a fixed 2000-01-01 date.
        Assert.Equal(New Date(2000, 1, 1), period.EndTime)
        ' 0.75 − 1 = −0.25.
        Assert.Equal(-0.25, New ForecastAdjustment With {.AmountScale = 0.75}.AmountScaleChange, 6)
    End Sub

    <Fact>
    Public Sub J27_a_budget_period_rolls_its_days_up()
        Dim monday As New DayBudget With {.CurrentNetSales = 100D, .CurrentGrossSales = 110D, .CurrentTransactionCount = 10, .PreviousGrossSales = 90D, .Forecast = 120D}
        Dim tuesday As New DayBudget With {.CurrentNetSales = 200D, .CurrentGrossSales = 230D, .CurrentTransactionCount = 10, .PreviousNetSales = 70D, .Forecast = 180D}
        tuesday.SetSales(BudgetPeriod.SalesType.GrossSales)
        Dim period As New BudgetPeriod With {.DayBudgets = {monday, tuesday}}

        ' Monday counts its net sales of 100 and Tuesday, switched to gross, its 230: 330 in all.
        Assert.Equal(330D, period.CurrentSalesTotal)
        Assert.Equal(300D, period.ForecastTotal)
        ' Monday's own average of 11 is 110 / 10, so averages use gross sales; both days together
        ' give 17.
        Assert.Equal(17D, period.CurrentTransactionAverageTotal)
        ' No previous transaction counts are set, so the previous average is 0 rather than a
        ' division by 0.
        Assert.Equal(0D, period.PreviousTransactionAverageTotal)
        Assert.Equal(11D, monday.CurrentTransactionAverage)
    End Sub

    <Fact>
    Public Sub J27_Add_onto_missing_fixed_figures_and_plan_takes_the_incoming_values()
        Dim c As New ForecastComparison(1, D, 0, 0D, 0D, Decimal.MinValue, 0D, 0, 0, Integer.MinValue, 0, Decimal.MinValue, 0D, 0D, 0D, False)
        ' Fixed amount, fixed count and plan start at MinValue, so Add takes the incoming 3, 4 and
        ' 50 as they are.
        c.Add(New ForecastComparison(2, D, 0, 0D, 0D, 3D, 0D, 0, 0, 4, 0, 50D, 0D, 0D, 0D, False))
        Assert.Equal({3D, 50D}, {c.AmountFixed, c.Plan})
        Assert.Equal(4, c.CountFixed)
    End Sub

    <Fact>
    Public Sub J27_MPC_rounding_rounds_up_an_exact_tenth()
        ' 1210 / 100 = 12.1 rounds up to 13.
        Assert.Equal(13.0, New ForecastComparison With {.AmountActual = 1210D}.GetAmountActualRoundedForMpc(100))
    End Sub

End Class
