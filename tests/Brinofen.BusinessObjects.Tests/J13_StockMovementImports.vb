''' <summary>J13: stock counts and store-to-store transfers with their lines.</summary>
Public Class J13_StockMovementImports

    ''' <summary>
    ''' Transfer builds a transfer from store 101 to 102 with one day between sending and receiving.
    ''' The header comes from the Hashtable alone, so LineItems is given a new list before the lines
    ''' are added.
    ''' </summary>
    Private Shared Function Transfer(ParamArray lines As TransactionTransferDetailImport()) As TransactionTransferImport
        Dim result As New TransactionTransferImport(New Hashtable From {{"FromStoreNumber", "101"}, {"ToStoreNumber", "102"}, {"FromEntityID", 1L}, {"ToEntityID", 2L},
                                                                        {"TransferDate", #3/1/2024#}, {"ReceivedDate", #3/2/2024#}})
        result.LineItems = New TransactionTransferDetailImportList()
        result.LineItems.AddRange(lines)
        Return result
    End Function

    ''' <summary>
    ''' Every line has item ID 9, no inner quantity and 2 inventory units, so only the code and the
    ''' box count vary between cases.
    ''' </summary>
    Private Shared Function Line(code As String, boxes As Double) As TransactionTransferDetailImport
        Return New TransactionTransferDetailImport(New Hashtable From {{"ItemCode", code}, {"ItemID", 9L}, {"BoxQty", boxes}, {"InnerQty", 0.0}, {"InventoryUnitQty", 2.0}})
    End Function

    ''' <summary>
    ''' Each item ID becomes one count line with quantity 4 in EA, and every other argument is the
    ''' same for all counts.
    ''' </summary>
    Private Shared Function Count(ParamArray itemIDs As Long()) As StockCountImport
        Return New StockCountImport("101", #3/1/2024#, "Weekly", "Ann", itemIDs.Select(Function(id) New StockCountItemImport(id, 4, "EA")).ToList(), 1, 7, 1)
    End Function

    <Fact>
    Public Sub J13_Transfers_and_counts_are_valid_and_a_negative_box_quantity_or_a_repeated_item_is_reported_once()
        ' A box count of zero is accepted, but -1 is rejected with a single line-level error.
        Dim transfers = {Transfer(Line("MILK", 1), Line("BUNS", 2)), Transfer(Line("CHEESE", 0)), Transfer(Line("MILK", -1))}
        transfers(2).RecordNumber = 3
        Assert.Equal({True, True, False}, transfers.Select(Function(t) t.IsValid))
        Assert.Equal("Import Record #3, Line Item #0: BoxQty cannot be negative -1 ", transfers(2).ValidationErrors.Single().Text)

        ' Item 5 appears twice in the third count, and the test expects exactly one duplicate
        ' message. No record number is set, so the message shows #0.
        Dim counts = {Count(5, 6), Count(5), Count(5, 6, 5)}
        Assert.Equal({True, True, False}, counts.Select(Function(c) c.IsValid))
        Assert.False(counts(2).IsValid)
        Assert.Equal({"Import Record #0: Item 5 appears more than once"}, counts(2).ValidationErrors.Select(Function(e) e.Text))
    End Sub

    ''' <summary>
    ''' Adjustment sets the processing type separately from the AdjustmentType text. It also
    ''' attaches a store item that is in use and costs 1.25, so validation reads the waste flag and
    ''' cost from that item.
    ''' </summary>
    Private Shared Function Adjustment(kind As StockAdjustmentType, wastable As Boolean, unitCost As Single) As InventoryAdjustmentImport
        Dim result As New InventoryAdjustmentImport(New Hashtable From {{"StoreNumber", "101"}, {"EntityId", 1L}, {"AdjustmentType", kind.ToString()}, {"AdjustmentDate", #3/1/2024#},
                                                                        {"ItemCode", "MILK"}, {"Reason", "Spilt"}, {"InventoryUnitQty", 2}, {"UnitCost", unitCost}})
        result.AdjustmentProcessingType = kind
        result.EntityItem = New EntityItem() With {.InUse = True, .Waste = wastable, .InventoryUnitCost = 1.25D}
        Return result
    End Function

    <Fact>
    Public Sub J13_Adjustments_check_the_store_item_for_their_kind_and_fill_a_missing_damage_cost()
        Dim waste = Adjustment(StockAdjustmentType.NewWasteItem, True, 1)
        ' This damage line has a unit cost of 0, so the test expects it to take the store cost of
        ' 1.25.
        Dim damaged = Adjustment(StockAdjustmentType.Damaged, False, 0)
        Dim notWastable = Adjustment(StockAdjustmentType.NewWasteItem, False, 1)
        ' Enum descriptions supply the spaced display names of the waste kinds.
        Assert.Equal({"Inventory Waste", "Finished Waste"}, {StockAdjustmentType.InventoryWaste, StockAdjustmentType.FinishedWaste}.Select(Function(k) RENVATEC.Utilities.EnumUtils(Of StockAdjustmentType).GetDescription(k)))
        Assert.True(waste.IsValid)
        Assert.True(damaged.IsValid)
        ' Filling the cost leaves the adjustment valid, and the filled value is reported as its
        ' only message.
        Assert.Equal(1.25F, damaged.UnitCost)
        Assert.Equal("Import Record #0: Setting unit cost of item code [MILK] to current store cost of 1.25", damaged.ValidationErrors.Single().Text)
        ' A new waste item whose store item is not wastable fails and names the store.
        Assert.False(notWastable.IsValid)
        Assert.Equal("Import Record #0: Item code [MILK] is not wastable for store '101'", notWastable.ValidationErrors.Single().Text)
    End Sub

    <Fact>
    Public Sub J13_A_copy_of_a_validated_transfer_keeps_its_business_day_at_noon()
        ' The source is validated before it is copied. The copy is expected to keep the source's
        ' date with the time set to noon.
        Dim source As New ItemTransferImport With {.BusinessDay = #3/13/2024#}
        Dim sourceValid = source.IsValid
        Dim copy As New ItemTransferImport(source)
        Dim copyValid = copy.IsValid
        Assert.Equal(#3/13/2024 12:00:00 PM#, copy.BusinessDay)
    End Sub

    <Fact>
    Public Sub J13_A_count_line_without_a_box_quantity_needs_no_box_unit()
        ' Double.MinValue marks the box quantity as unset, and the test expects no box unit to be
        ' required in that case.
        Dim line As New StockCountItemImport(5, 4, "EA") With {.BoxQty = Double.MinValue}
        Dim count As New StockCountImport("101", #3/1/2024#, "Weekly", "Ann", New List(Of StockCountItemImport) From {line}, 1, 7, 1)
        Assert.True(count.IsValid)
        Assert.Empty(count.ValidationErrors)
    End Sub

End Class
