Imports Brinofen.BusinessObjects.Sales
Imports Brinofen.BusinessObjects.DALSAVEX
Imports Brinofen.BusinessObjects.Reporting
Imports Brinofen.BusinessObjects.Accounting

''' <summary>Rows as a stored procedure hands them over: columns named in one comma list, DBNull for Nothing.</summary>
Friend Module StoredRows
    ''' <summary>
    ''' Builds a DataTable of Object columns, so each value keeps its own .NET type the way code
    ''' reading stored procedure output would see it.
    ''' </summary>
    Function Table(ByVal columns As String, ByVal ParamArray rows As Object()()) As DataTable
        Dim result As New DataTable()
        ' Names are trimmed after the split, so a list written with spaces after the commas still
        ' yields exact column names.
        For Each name As String In columns.Split(","c)
            result.Columns.Add(name.Trim(), GetType(Object))
        Next
        For Each values As Object() In rows
            ' Nothing becomes DBNull.Value, which is how a database null arrives in a row.
            result.Rows.Add(values.Select(Function(v) If(v, DBNull.Value)).ToArray())
        Next
        Return result
    End Function
End Module

''' <summary>J32: sales KPIs worked out on report rows of several stores and days.</summary>
Public Class J32_SalesKpis

    <Fact>
    Public Sub J32_SameStoreSales_lines_give_averages_and_growth_and_no_value_where_a_divisor_is_missing()
        ' South has zero store days and day count and no last-year or cost figures, which
        ' exercises each missing-divisor path.
        Dim lines As New SameStoreSalesReportLineList(StoredRows.Table(
            "Entity,Sales,SalesLY,StoreDays,NoOfDays,NoOfOpenStores,Cogs,CogsLY,CogsStoreDays",
            {"North", 100000D, 80000D, 70L, 7L, 10L, 30000D, 24000D, 70L},
            {"South", 50000D, Nothing, 0L, 0L, 4L, Nothing, Nothing, 0L}))

        Dim north = lines(0)
        ' PollPercent 1 equals store days 70 over 7 days × 10 stores. Average sales 10000 fits
        ' 100000 over 70 / 7 = 10.
        Assert.Equal(1D, north.PollPercent)
        Assert.Equal(10000D, north.AvgSales)
        ' Growth 0.25 = (100000 − 80000) / 80000, and the variance is the plain 20000 difference.
        ' The cost share is 0.3 = 30000 / 100000, and gross profit 7000 = (100000 − 30000) / 10.
        Assert.Equal(0.25D, north.SalesGrowth)
        Assert.Equal(20000D, north.SalesVariance)
        Assert.Equal(0.3D, north.AvgCogsPercent)
        Assert.Equal(7000D, north.AvgGrossProfit)

        Dim south = lines(1)
        ' Where a divisor is zero or absent the figure is Nothing, not zero.
        Assert.Null(south.AvgSales)
        Assert.Null(south.PollPercent)
        Assert.Null(south.SalesGrowth)
        Assert.Null(south.AvgGrossProfit)
    End Sub

    <Fact>
    Public Sub J32_SideBySide_lines_take_a_zero_on_either_side_as_no_variance_and_average_per_trading_store()
        Dim lines As New SideBySideReportLineList(StoredRows.Table(
            "StoreName,Sales,SalesLY,TransactionCount,StoreDays,NoOfDays,NoOfStores,GrossSales,LaborActualHour,LaborActualCost",
            {"A", 14000D, 10000D, 700D, 14L, 7L, 2L, 16000D, 400D, 3500D},
            {"B", 9000D, 0D, 0D, 7L, 7L, 1L, 9000D, 0D, 2000D}))

        ' Two stores over 7 days give 14 store days, so the poll is 1 and sales per trading store
        ' are 7000 = 14000 / 2. Against last year's 10000 / 2 = 5000, the PRA variance is 2000.
        Assert.Equal(1D, lines(0).PollPercent)
        Assert.Equal(7000D, lines(0).SalesPRA)
        Assert.Equal(2000D, lines(0).SalesPRAVariance)
        Assert.Equal(4000D, lines(0).SalesVariance)
        ' Guest check 20 = 14000 / 700 transactions. Sales per man hour uses gross sales, 16000 /
        ' 400 hours = 40. Labour is 0.25 = 3500 / 14000.
        Assert.Equal(20D, lines(0).GuestCheck)
        Assert.Equal(40D, lines(0).SalesPerManHour)
        Assert.Equal(0.25D, lines(0).TotalLaborPercent)

        ' Last-year sales, transactions and labour hours are all zero here, so each figure that
        ' depends on them is Nothing.
        Assert.Null(lines(1).SalesVariance)
        Assert.Null(lines(1).GuestCheck)
        Assert.Null(lines(1).SalesPerManHour)
    End Sub

    <Fact>
    Public Sub J32_Dashboard_rows_give_fractions_of_their_base_and_zero_for_a_zero_base()
        Dim days As New DailyDashboardSalesList(StoredRows.Table(
            "StoreName,GrossSales,NetSales,SalesLW,SalesLY,Target,Forecast,TransactionCount,TransLW,TransLY",
            {"A", 1100D, 1000D, 1000D, 0D, 1000D, 1200D, 50D, 50D, 0D},
            {"B", 900D, 800D, 0D, 1000D, 0D, 0D, 0D, 0D, 40D}))
        ' Variances here are fractions of the base. Against last week's sales the variance is
        ' (1100 − 1000) / 1000 = 0.1, and against a last year of 0 it is 0.
        Assert.Equal(0.1, days(0).VarianceSalesLW, 10)
        Assert.Equal(0.0, days(0).VarianceSalesLY)
        ' Average ticket 22 uses gross sales, 1100 / 50. Last week's ticket is 1000 / 50 = 20,
        ' which makes the variance 0.1.
        Assert.Equal(22D, days(0).AvgTicket)
        Assert.Equal(0.1, days(0).VarianceAvgTicketLW, 10)
        ' Target remaining is −0.1 = (1000 − 1100) / 1000, negative because sales passed the
        ' target. Forecast 1200 against 1000 gives 1.2.
        Assert.Equal(-0.1, days(0).TargetRemaining, 10)
        Assert.Equal(1.2, days(0).ForecastPercentage, 10)
        ' Row B has a zero target and no transactions, giving 0. Its transactions against last
        ' year's 40 fall by the whole base, giving −1.
        Assert.Equal(0.0, days(1).TargetAchieved)
        Assert.Equal(0D, days(1).AvgTicket)
        Assert.Equal(-1.0, days(1).VarianceTransactionLY, 10)

        Dim weeks As New WeeklyDashboardSalesList(StoredRows.Table("StoreName,GrossSales,NetSales,Target", {"A", 750D, 600D, 1000D}, {"B", 500D, 400D, 0D}))
        ' The weekly row achieves 750 / 1000 of target on gross and still has (1000 − 600) / 1000
        ' = 0.4 to reach on net. A zero target gives 0.
        Assert.Equal(0.75, weeks(0).SalesVsTarget, 10)
        Assert.Equal(0.4, weeks(0).TargetRemainingNet, 10)
        Assert.Equal(0.0, weeks(1).TargetRemaining)

        Dim stores As New DailyDashboardByStoreList(StoredRows.Table(
            "EntityName,GrossSales,LabourCost,GrossSalesLW,LabourCostLW,WTDGrossSales,WTDTarget,CashOverUnder,CashOverUnderLW",
            {"A", 12000D, 3000D, 10000D, 2000D, 6000D, 8000D, 20D, -40D},
            {"B", 0D, 500D, 0D, 0D, 0D, 0D, 0D, 0D}))
        ' Labour percent is on a 0–100 scale, 3000 / 12000 × 100 = 25. Its variance against last
        ' week's 20 is a fraction, (25 − 20) / 20 = 0.25.
        Assert.Equal(25.0, stores(0).LabourCostPercent, 10)
        Assert.Equal(0.25, stores(0).VarianceLabourCostPercentLW, 10)
        ' WTD achievement is 6000 / 8000 = 0.75. Cash over/under moves from −40 to 20, and (20 −
        ' (−40)) / −40 = −1.5, so the negative base flips the sign.
        Assert.Equal(0.75, stores(0).TargetAchievedWTD, 10)
        Assert.Equal(-1.5, stores(0).VarianceCashOverUnderLW, 10)
        ' A store with no gross sales gets 0 for labour percent and for its variance.
        Assert.Equal(0.0, stores(1).LabourCostPercent)
        Assert.Equal(0.0, stores(1).VarianceLabourCostPercentLW)
    End Sub

    <Fact>
    Public Sub J32_Targets_product_order_and_product_mix_columns()
        Dim targets As New SalesTargetList(StoredRows.Table("WtdGrossSales,WtdNetSales,WtdTarget,SPLYGrossSales,SPLYNetSales,SPLYTarget",
            {750D, 600D, 1000D, 600D, 0D, 1000D}, {500D, 400D, 0D, 0D, 0D, 0D}))
        ' Week-to-date achievement is 750 / 1000. The last-year 1.25 fits this year's gross 750
        ' over last year's 600. A zero last-year net gives 0.
        Assert.Equal(0.75, targets(0).TargetAchievedWtd, 10)
        Assert.Equal(0.4, targets(0).TargetRemainingWtdNet, 10)
        Assert.Equal(1.25, targets(0).TargetAchievedWtdLY, 10)
        Assert.Equal(0.0, targets(0).TargetAchievedWtdLYNet)
        Assert.Equal(0.0, targets(1).TargetAchievedWtd)

        Dim products As New ProductPerformanceList(StoredRows.Table("SalesItemCategory", {"Beverages"}, {"food"}, {"Merchandise"}, {"Other"}))
        ' Category names map to fixed positions, with food matched in lower case. An unlisted
        ' category gets 99.
        Assert.Equal({2, 1, 3, 99}, products.Select(Function(p) p.SortOrder))

        Dim mix As New DailyProductMixList(StoredRows.Table("WeekDay,ColumnHeading,NetItemSales,NetItemSalesLY,SIPT,SIPTLY",
            {"Sunday", Nothing, 120D, 100D, 3D, 2.5D}, {Nothing, "WeekTDLY Sales", 50D, 0D, 1D, 0D}, {"", "TotalLY", 0D, 0D, 0D, 0D}, {"monday", Nothing, 0D, 0D, 0D, 0D}))
        ' Sunday maps to 7, and the headings WeekTDLY Sales and TotalLY map to 10 and 9. The
        ' heading is used when WeekDay is empty. Lower-case monday is not recognised and gets 100.
        Assert.Equal({7, 10, 9, 100}, mix.Select(Function(m) m.ColumnOrder))
        ' Variances are percentages: (120 − 100) / 100 × 100 = 20, and (3 − 2.5) / 2.5 × 100 = 20.
        ' A zero last-year base gives 0.
        Assert.Equal(20.0, mix(0).Variance, 10)
        Assert.Equal(20.0, mix(0).VarianceUPT, 10)
        Assert.Equal(0.0, mix(1).Variance)
    End Sub

    <Fact>
    Public Sub J32_WeeklySalesYTD_reads_the_labour_cost_under_one_name_from_a_row_and_from_a_reader()
        Dim table = StoredRows.Table("EntityID,AdjustedSales,PreviousYearAdjustedSales,LaborCostYTD,Prev_LaborCost",
            {1L, 10000D, 8000D, 2500D, 2400D}, {2L, 0D, 0D, 100D, 0D})
        ' The list is read from a DataTableReader and the single object from a DataRow. Both paths
        ' must agree on Prev_LaborCost and on the derived figures.
        Dim fromReader As New WeeklySalesYTDList(table.CreateDataReader())
        Dim fromRow As New WeeklySalesYTD(table.Rows(0))

        ' Labour share is 0.25 = 2500 / 10000, and last year's is 0.3 = 2400 / 8000. The variance
        ' 0.25 matches sales growth, (10000 − 8000) / 8000.
        Assert.Equal(0.25D, fromRow.LaborPercentSales)
        Assert.Equal(0.3D, fromRow.Prev_LaborPercentSales)
        Assert.Equal(0.25D, fromRow.Variance)
        Assert.Equal(fromReader(0).LaborPercentSales, fromRow.LaborPercentSales)
        Assert.Equal(fromReader(0).Prev_LaborCost, fromRow.Prev_LaborCost)
        ' Zero sales give 0 for both figures rather than a division.
        Assert.Equal(0D, fromReader(1).LaborPercentSales)
        Assert.Equal(0D, fromReader(1).Variance)

        ' CreateReader hands the list back as a reader, and a list rebuilt from it keeps
        ' LaborCostYTD.
        Dim handedBack As New WeeklySalesYTDList(fromReader.CreateReader())
        Assert.Equal(2500D, handedBack(0).LaborCostYTD)
    End Sub

    <Fact>
    Public Sub J32_Store_ratios_of_tickets_labour_boxes_cost_control_and_receipts()
        Dim kpi As New KPISalesInfo With {.Actual = 1500, .TransactionCount = 60, .Projected = 1000, .TransactionCountProjected = 50}
        ' The ticket is 25 = 1500 / 60. The projected ticket is 1000 / 50 = 20, so the variance is
        ' 25 percent.
        Assert.Equal(25.0, kpi.ActualTicket)
        Assert.Equal(25.0, kpi.TicketVariance.Value, 10)
        ' Zero actual sales make both ticket figures Nothing.
        kpi.Actual = 0
        Assert.Null(kpi.ActualTicket)
        Assert.Null(kpi.TicketVariance)

        ' The gross sales column keeps its bracketed name. Comp is 0.1 = (1100 − 1000) / 1000 and
        ' labour is 0.25 = 300 / 1200, while an empty object gives 0.
        Dim wtd As New WTDDashboard(StoredRows.Table("SalesCurrent,LYSales,LabourCost,[Measures].[GrossSales]", {1100D, 1000D, 300D, 1200D}).Rows(0))
        Assert.Equal(0.1, wtd.SalesComp, 10)
        Assert.Equal(0.25, wtd.LabourPercentage, 10)
        Assert.Equal(0.0, New WTDDashboard().LabourPercentage)

        Dim day As New CostControl With {.Breakfast = 100, .Lunch = 200, .SecondShift = 60, .ThirdShift = 40, .LastYearSales = 320}
        ' The four dayparts sum to 400, so the variance is 400 − 320 = 80 and the percent is 80 /
        ' 320 = 0.25. A zero last year gives 0.
        Assert.Equal(80D, day.SalesVariancePerDay)
        Assert.Equal(0.25D, day.SalesPercent)
        day.LastYearSales = 0
        Assert.Equal(0D, day.SalesPercent)

        Dim boxes As New BoxReportList(StoredRows.Table("Entity,Store,TheoreticalBoxUsage,ActualBoxUsage,TotalIceCreamRelatedSalesOnly",
            {"Store One", "A", 3.0, 40.0, 1000D}, {"Store Two", "B", 0.0, 0.0, 500D}).CreateDataReader())
        Assert.Equal({"Store One", "Store Two"}, New BoxReportList(boxes.CreateReader()).Select(Function(b) b.Entity))
        ' Turnovers are sales per box, rounded to four places: 1000 / 3 = 333.3333. Actual
        ' turnover 1000 / 40 = 25 makes the difference 25 − 333.3333. Zero boxes used gives 0.
        Assert.Equal(333.3333D, boxes(0).TheoreticalBoxTurnover)
        Assert.Equal(-308.3333D, boxes(0).Difference)
        Assert.Equal(0D, boxes(1).ActualBoxTurnOver)

        ' Received 9 = back-order quantity 10 + over-receive 2 − short 1 − damaged 1 − low quality
        ' 0 − over-shelf 1.
        Dim receipt As New SimpleOrderReceive(New Hashtable From {{"fBackOrder_qty", 10.0}, {"OverReceive", 2.0}, {"Short", 1.0}, {"Damaged", 1.0}, {"LowQuality", 0.0}, {"OverShelf", 1.0}})
        Assert.Equal(9.0, receipt.Received)
    End Sub

    <Fact>
    Public Sub J32_DayTrack_rows_give_labour_productivity_and_hide_last_year_changes_from_today_on()
        Dim past = New Date(2020, 3, 2)
        Dim table = StoredRows.Table(
            "TradingDate,DayOfWeek,TradingDateLastYear,WeekNumber,SalesThisYear,SalesPercentChangeVsLastYear,LaborHoursUsed,LaborTargetHours,LaborWeightedWageRate",
            {past.ToString(), "Monday", Nothing, "10", 15000D, 0.1, 120.0, 100.0, 15D},
            {Date.Today.AddDays(1).ToString(), "Tuesday", Nothing, "10", 0D, 0.2, 0.0, 0.0, 15D})
        ' Columns the list also reads are added empty, and Columns.Add gives them DBNull in the
        ' existing rows. The expected figures below show those values are worked out from the
        ' other columns, not read.
        For Each unused In ("SalesLastYear,SalesDollarChangeVsLastYear,SalesBudgetThisYear,SalesDollarVsBudget,SalesPercentVsBudget,TransactionsThisYear," &
                "TransactionsLastYear,TransactionsChangeVsLastYear,TransactionsPercentChangeVsLastYear,LaborCost,LaborHoursVsTarget,LaborProductivityGapDollars," &
                "LaborCostGapPercent,LaborActualProductivityRate,LaborTargetProductivityRate,LaborCostLPIPercent,LaborCostPercent").Split(","c)
            table.Columns.Add(unused)
        Next
        Dim days As New DayTrackList(table)

        ' Hours over target are 20 = 120 − 100. At a wage of 15 that gap costs 300, which is 0.02
        ' of sales 15000.
        Assert.Equal(20.0, days(0).LaborHoursVsTarget)
        Assert.Equal(300D, days(0).LaborProductivityGapDollars)
        Assert.Equal(0.02, days(0).LaborCostGapPercent, 10)
        ' Productivity is 125 = 15000 / 120 hours, and the labour cost share is 0.12 = 120 × 15 /
        ' 15000.
        Assert.Equal(125.0, days(0).LaborActualProductivityRate, 10)
        Assert.Equal(0.12, days(0).LaborCostPercent, 10)
        Assert.Equal(0.1, days(0).SalesPercentChangeVsLY)
        ' The second row is dated tomorrow, so its last-year change shows 0 even though 0.2 was
        ' supplied. Its zero hours give 0 productivity.
        Assert.Equal(0.0, days(1).SalesPercentChangeVsLY)
        Assert.Equal(0.0, days(1).LaborActualProductivityRate)
        Assert.Equal(0D, days(1).SalesPercentVsForecast)
    End Sub

    <Fact>
    Public Sub J32_SalesItemBudget_rolls_up_lines_and_flags_a_missing_budget()
        Dim lines As New SalesItemBudgetList(StoredRows.Table("SalesItemID,BudgetQuantity,BudgetAmount,ActualQuantity,ActualAmount,SalesItemUnitPrice",
            {1L, 3, 6D, 4, 9D, 2D}, {2L, Nothing, Nothing, 2, 4D, 5D}, {3L, 0, 0D, 0, 0D, 1D}).CreateDataReader())
        ' Extended price 6 = budget quantity 3 × unit price 2, and the amount variance is 0.5 = (9
        ' − 6) / 6.
        Assert.Equal(6D, lines(0).ExtendedPrice)
        Assert.Equal(0.5, lines(0).VarianceActualToBudgetAmount, 10)
        ' A line with no budget is flagged as +1 on quantity variance and Decimal.MinValue as
        ' extended price. A zero budget with zero actual gives −1.
        Assert.Equal(1.0, lines(1).VarianceActualToBudgetQuantity)
        Assert.Equal(-1.0, lines(2).VarianceActualToBudgetQuantity)
        Assert.Equal(Decimal.MinValue, lines(1).ExtendedPrice)

        ' Every total starts at its type's MinValue marker. The rolled-up 6 = 4 + 2 + 0 and 13 = 9
        ' + 4 + 0 show the marker adds nothing. The missing budget's marker extended price is left
        ' out of the 6.
        Dim total As New SalesItemBudget()
        total.ActualQuantity = Int32.MinValue : total.BudgetQuantity = Int32.MinValue : total.LastYearBudgetQuantity = Int32.MinValue
        total.SalesItemUnitPrice = Decimal.MinValue : total.ActualAmount = Decimal.MinValue : total.BudgetAmount = Decimal.MinValue
        total.LastYearBudgetAmount = Decimal.MinValue : total.TotalExtendedPrice = Decimal.MinValue
        For Each line In lines
            total.Add(line)
        Next
        Assert.Equal(6, total.ActualQuantity)
        Assert.Equal(3, total.BudgetQuantity)
        Assert.Equal(13D, total.ActualAmount)
        Assert.Equal(6D, total.TotalExtendedPrice)
    End Sub

End Class
