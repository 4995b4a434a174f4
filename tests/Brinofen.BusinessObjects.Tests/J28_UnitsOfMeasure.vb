''' <summary>J28: report lines convert to the unit chosen by UnitsToDisplay (1 purchase, 2 stock-take, 3 reporting) and back.</summary>
Public Class J28_UnitsOfMeasure

    <Fact>
    Public Sub J28_Lines_convert_to_the_chosen_unit_and_back_a_line_without_that_unit_stays_in_base_units()
        ' Purchase units at a rate of 0.25: 24 × 0.25 = 6 on hand and 6 × 0.25 = 1.5 minimum.
        Dim onHand As New ItemQty With {.InventoryUnit = "EA", .PurchaseUnit = "CASE", .fOnHand_qty = 24, .MinLevel_qty = 6,
                                        .UnitsToDisplay = UOMUnit.PurchaseUnit, .ConversionRate = 0.25}
        ' Stock-take units at a rate of 0.5: 12 × 0.5 = 6, and the unit cost divides instead, 2.5
        ' / 0.5 = 5.
        Dim overhead As New InventoryExtensionOverheadReport With {.InventoryUnit = "EA", .StocktakeUnit1 = "TRAY", .InventoryUnitCost = 2.5D,
                                        .ClosingCountByInventoryUnit = 12, .UnitsToDisplay = UOMUnit.StockTakeUnit1, .ConversionRate = 0.5}
        ' Reporting units at a rate of 2: 10 × 2 = 20, and the cost 3 / 2 = 1.5.
        Dim movement As New Inventory.Reporting.StocktakeInventoryMovement With {.InventoryUnit = "EA", .ReportingUnit = "KG", .OpeningStock = 10, .UnitCost = 3D,
                                        .UnitsToDisplay = UOMUnit.ReportingUnit, .ConversionRate = 2}
        ' The mistake: stock-take display chosen for an item that has no stock-take unit.
        Dim storeItem As New EntityInventoryItem With {.InventoryUnit = "EA", .fOnHand_Qty = 7, .UnitsToDisplay = UOMUnit.StockTakeUnit1, .ConversionRate = 2}
        Dim lines As UOMConvertibleBase() = {onHand, overhead, movement, storeItem}

        For Each line In lines : line.ConvertToDisplayUnits() : Next
        ' The store item has no stock-take unit, so it keeps EA and its 7 despite the rate of 2.
        Assert.Equal({"CASE", "TRAY", "KG", "EA"}, lines.Select(Function(l) l.DisplayUnit))
        Assert.Equal({6.0, 1.5, 6.0, 20.0, 7.0}, {onHand.fOnHand_qty, onHand.MinLevel_qty, overhead.ClosingCount, movement.OpeningStock, storeItem.fOnHand_Qty})
        Assert.Equal({5D, 1.5D}, {overhead.InventoryUnitCost, movement.UnitCost})

        ' Converting back divides quantities and multiplies costs, restoring every base value.
        For Each line In lines : line.ConvertToBaseUnits() : Next
        Assert.Equal({24.0, 6.0, 12.0, 10.0, 7.0}, {onHand.fOnHand_qty, onHand.MinLevel_qty, overhead.ClosingCount, movement.OpeningStock, storeItem.fOnHand_Qty})
        Assert.Equal({2.5D, 3D}, {overhead.InventoryUnitCost, movement.UnitCost})
    End Sub

    <Fact>
    Public Sub J28_Safety_stock_converts_only_when_held_in_inventory_units_and_a_repeat_conversion_changes_nothing()
        ' The safety stock is held in inventory units, so it converts along with the quantities.
        ' UPTQty is Double.MinValue.
        Dim inUnits As New EntityInventoryItem With {.InventoryUnit = "EA", .PurchaseUnit = "CASE", .InventoryUnitCost = 8D, .UPTQty = Double.MinValue,
            .SafetyStockUnit = EntityItem.EntityItemSafetyStock.InventoryUnits, .SafetyStockNumber = 10, .UnitsToDisplay = UOMUnit.PurchaseUnit, .ConversionRate = 0.5}
        Dim inDays As New EntityInventoryItem With {.InventoryUnit = "EA", .PurchaseUnit = "CASE",
            .SafetyStockUnit = EntityItem.EntityItemSafetyStock.Days, .SafetyStockNumber = 10, .UnitsToDisplay = UOMUnit.PurchaseUnit, .ConversionRate = 0.5}

        inUnits.ConvertToDisplayUnits()
        ' The second call finds the item already in display mode and changes nothing, so 10 × 0.5
        ' = 5 is applied once only.
        inUnits.ConvertToDisplayUnits()
        inDays.ConvertToDisplayUnits()
        Assert.Equal(UOMConvertibleBase.UnitMode.DisplayUnit, inUnits.Mode)
        ' Safety stock counted in days is not a quantity and stays 10.
        Assert.Equal({5.0, 10.0}, {inUnits.SafetyStockNumber, inDays.SafetyStockNumber})
        ' 8 / 0.5 = 16.
        Assert.Equal(16D, inUnits.InventoryUnitCost)
        ' Double.MinValue marks a missing quantity and is left unconverted.
        Assert.Equal(Double.MinValue, inUnits.UPTQty)

        inUnits.ConvertToBaseUnits()
        Assert.Equal(10.0, inUnits.SafetyStockNumber)
        Assert.Equal(8D, inUnits.InventoryUnitCost)
    End Sub

    <Fact>
    Public Sub J28_Transfer_lines_show_only_the_reporting_unit_and_a_zero_rate_leaves_values_alone()
        ' Reporting units at 0.5: 4 × 0.5 = 2 and 6 / 0.5 = 12.
        Dim reporting As New TransactionTransferDetail With {.TransferUnit3 = "EA", .ReportingUnit = "KG", .TransferQty = 4, .TransferUnitCost = 6D,
                                                             .UnitsToDisplay = UOMUnit.ReportingUnit, .ConversionRate = 0.5}
        ' Purchase display on a transfer line keeps EA and 4, since only the reporting unit is
        ' offered here.
        Dim purchase As New TransactionTransferDetail With {.TransferUnit3 = "EA", .ReportingUnit = "KG", .TransferQty = 4,
                                                            .UnitsToDisplay = UOMUnit.PurchaseUnit, .ConversionRate = 0.5}
        ' A rate of 0 takes the KG label but leaves Used at 9.
        Dim noRate As New InventoryActivity With {.InventoryUnit = "EA", .ReportingUnit = "KG", .Used = 9,
                                                  .UnitsToDisplay = UOMUnit.ReportingUnit, .ConversionRate = 0}
        reporting.ConvertToDisplayUnits()
        purchase.ConvertToDisplayUnits()
        noRate.ConvertToDisplayUnits()
        Assert.Equal({"KG", "EA", "KG"}, {reporting.DisplayUnit, purchase.DisplayUnit, noRate.DisplayUnit})
        Assert.Equal({2.0, 4.0, 9.0}, {reporting.TransferQty, purchase.TransferQty, noRate.Used})
        Assert.Equal(12D, reporting.TransferUnitCost)
    End Sub

End Class
