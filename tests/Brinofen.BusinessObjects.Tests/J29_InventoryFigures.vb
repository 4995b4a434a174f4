''' <summary>J29: usage, variance and missing figures of the inventory reports.</summary>
Public Class J29_InventoryFigures

    <Fact>
    Public Sub J29_Variance_report_works_out_usage_by_category_and_a_category_with_no_usage_reports_no_ratio()
        ' The expected figures fit plain arithmetic on these inputs: used 85 is opening 100 plus
        ' purchase 40 plus transfer in 10, less closing 60 and wastage 5, and variance 5 is 85
        ' less sold 80. The beverage figures follow the same pattern: 50 + 30 − 20 − 4 = 56, and
        ' 56 − 50 = 6.
        Dim report As New Welmera.InventoryVarianceReport With {
            .StockCountOpening = 100, .Purchase = 40, .StockCountClosing = 60, .TransferIn = 10, .Wastage = 5, .Sold = 80,
            .StockCountOpeningBEVERAGE = 50, .PurchaseBEVERAGE = 30, .StockCountClosingBEVERAGE = 20, .WastageBEVERAGE = 4, .SoldBEVERAGE = 50,
            .StockCountOpeningFOOD = 8, .StockCountClosingFOOD = 8, .SoldFOOD = 3}
        Assert.Equal({85D, 5D, 56D, 6D, 0D, -3D}, {report.Used, report.Variance, report.UsedBEVERAGE, report.VarianceBEVERAGE, report.UsedFOOD, report.VarianceFOOD})
        ' The ratio equals variance over usage, 5 / 85 = 1/17. Food has zero usage, so its ratio
        ' comes back as 0 instead of dividing by zero.
        Assert.Equal(1D / 17D, report.VariancePercentage)
        Assert.Equal(0D, report.VariancePercentageFOOD)

        Dim lines As New List(Of StockVariance) From {
            New StockVariance With {.SalesQty = 4, .PurchaseQty = 10, .WasteQty = 1, .TransferINQty = 2, .TransferOUTQty = 3, .BOMMakeQty = 5, .BOMUseQty = 2},
            New StockVariance With {.PurchaseQty = 6, .OtherAdjustQty = -1}}
        ' The first line's 7 equals purchase 10 + transfer in 2 − transfer out 3 − waste 1 + BOM
        ' make 5 − BOM use 2 − sales 4. The second line has only purchase 6 and an other-adjust of
        ' −1, giving 5.
        Assert.Equal({7.0, 5.0}, lines.Select(Function(l) l.Adjusment))
    End Sub

    <Fact>
    Public Sub J29_Cost_and_quantity_figures_take_off_sales_and_waste_and_guard_against_no_sales()
        Dim costs As New Inventory.Reporting.InventoryActivity With {.UsedCost = 120D, .SoldCost = 90D, .WasteCost = 10D, .UnitCost = 2.5D, .Used = 40, .Sold = 30, .Waste = 4}
        ' MissingCost 20 and VarianceCost 30 are used cost 120 less sold cost 90, with and without
        ' the waste cost 10. MissingCostCFA 15 matches the quantity gap 40 − 30 − 4 = 6 at unit
        ' cost 2.5.
        Assert.Equal({20D, 30D, 20D, 15D}, {costs.MissingCost, costs.VarianceCost, costs.MissingCostValue, costs.MissingCostCFA})

        Dim usage As New Inventory.Reporting.InventoryUsage With {.Used = 12, .Sold = 10, .Waste = 1.5}
        Dim unsold As New Inventory.Reporting.InventoryUsage With {.Used = 3, .Sold = 0}
        ' Missing 0.5 is the variance 2 (12 − 10) less waste 1.5. The 20 equals variance over sold
        ' as a percent, 2 / 10 × 100. A row with nothing sold gives 0.
        Assert.Equal({2.0, 0.5, 20.0, 0.0}, {usage.Variance, usage.Missing, usage.WastePercentage, unsold.WastePercentage})

        Dim activity As New InventoryActivity With {.Used = 12, .Sold = 10, .Waste = 0.5}
        Dim noSales As New InventoryActivity With {.Used = 2}
        ' This type gives the waste share as a fraction, 2 / 10 = 0.2, where the reporting type
        ' above gives 20. Missing is 2 − 0.5 = 1.5.
        Assert.Equal({2D, 1.5D, 0.2D, 0D}, {activity.Variance, activity.Missing, activity.WastePercent, noSales.WastePercent})

        Dim movement As New Inventory.Reporting.StocktakeInventoryMovement With {.Used = 12, .Sold = 10, .Waste = 1, .UnitCost = 2D, .VarianceSoldUsed = 3D, .SoldValue = 20D}
        Dim noMovement As New Inventory.Reporting.StocktakeInventoryMovement With {.Used = 5}
        Assert.Equal({1.0, 20.0, 0.0}, {movement.Missing, movement.MissingPerc, noMovement.MissingPerc})
        ' VarianceValue 6 fits VarianceSoldUsed 3 times unit cost 2, and 0.3 fits that 6 over sold
        ' value 20. A row with no sales gives 0 for both ratios.
        Assert.Equal({6D, 0.3D, 0D}, {movement.VarianceValue, movement.VarPerc, noMovement.VarPerc})

        Dim guide As New ProductionGuide With {.ActualSold = 12, .AvgQty = 9.5}
        Assert.Equal(2.5, guide.Variance)

        ' 84 hours splits into 3 days and 12 hours, and 23 hours stays at 0 days. Int32.MinValue
        ' passes through both properties unchanged as a no-value marker.
        Dim items = {84, 23, Int32.MinValue}.Select(Function(hours) New Item With {.ExpiryTime = hours}).ToList()
        Assert.Equal({3, 0, Int32.MinValue}, items.Select(Function(i) i.ExpiryDays))
        Assert.Equal({12, 23, Int32.MinValue}, items.Select(Function(i) i.ExpiryHours))
    End Sub

    <Fact>
    Public Sub J29_Report_rows_work_out_cost_of_sales_discounts_and_per_item_costs_and_skip_empty_counts()
        Dim summary As New Inventory.Reporting.InventoryActivitySummary With {.OpeningStockValue = 500, .Purchases = 300, .TransferInCost = 50, .TransferOutCost = 20, .ClosingStockValue = 400}
        Dim week As New Inventory.Reporting.WeeklySummary With {.Opening_Amt = 1000, .Purchase_Amt = 400, .Closing_Amt = 600}
        ' Cost of sales 430 = opening 500 + purchases 300 + transfers in 50 − transfers out 20 −
        ' closing 400. The weekly cost 800 = 1000 + 400 − 600.
        Assert.Equal({430.0, 800.0}, {summary.CostOfSales, week.COST})

        Dim discounts As New Inventory.Reporting.Discounts With {.GrossTotal = 1000D, .EmployeeMeals = 100D, .FoodCostPercentOfNet = 0.05D, .PaperCostPercentOfNet = 0.02D}
        ' Net total 900 is gross 1000 less employee meals 100. Both cost percentages apply to the
        ' net: 900 × 0.05 = 45 and 900 × 0.02 = 18, summing to 63.
        Assert.Equal({900D, 45D, 18D, 63D}, {discounts.NetTotal, discounts.FoodCost, discounts.PaperCost, discounts.TotalDiscounts})

        Dim samples = {New Inventory.Reporting.SampleSummary With {.RegisterCount = 30, .AdjustedCount = 10, .FoodCost = 20D, .NetSales = 8000D},
                       New Inventory.Reporting.SampleSummary With {.FoodCost = 5D, .NetSales = 1000D}}
        ' The first sample's 40 counted items (30 register + 10 adjusted) give 20 / 40 = 0.5 per
        ' item, and 40 per 8000 sales, which is 5 per thousand. The second sample has no counts
        ' and yields 0.
        Assert.Equal({0.5D, 0D}, samples.Select(Function(x) x.FoodCostPerItem))
        Assert.Equal({5D, 0D}, samples.Select(Function(x) x.QuantityPerThousand))
        Dim giveaways = {New Inventory.Reporting.Giveaway With {.PromoQuantity = 48, .PromoFoodCost = 120D}, New Inventory.Reporting.Giveaway With {.PromoFoodCost = 9D}}
        ' 120 / 48 = 2.5 per promo item. With no promo quantity the result is 0.
        Assert.Equal({2.5D, 0D}, giveaways.Select(Function(g) g.FoodCostPerItem))
    End Sub

    <Fact>
    Public Sub J29_Stocktake_actual_cost_is_sold_quantity_times_unit_cost()
        Dim movement As New Inventory.Reporting.StocktakeInventoryMovement With {.Sold = 10, .UnitCost = 2D, .SoldValue = 20D}
        Assert.Equal(20D, movement.ActualCost)
    End Sub

    <Fact>
    Public Sub J29_Movement_without_figures_has_no_variance_ratio()
        Dim movement As New Global.Brinofen.BusinessObjects.Welmera.InventoryMovement(New Hashtable From {{"ItemCode", "MILK"}})
        Assert.Equal(0.0, movement.VariancePercentage)
    End Sub

End Class
