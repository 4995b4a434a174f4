''' <summary>J31: scheduled-order status and lines, fulfilment states, prep segments and ingredient lists.</summary>
Public Class J31_OrdersAndProduction

    <Fact>
    Public Sub J31_Scheduled_orders_report_their_status_and_keep_only_their_own_lines()
        Dim orders = {New SimpleOrder With {.TransactionSupplyOrderId = 1, .Status = "Open", .DistributionAuthorised = 1},
                      New SimpleOrder With {.TransactionSupplyOrderId = 2, .Status = "Invoiced", .DistributionAuthorised = 0},
                      New SimpleOrder With {.TransactionSupplyOrderId = 3, .Status = "Hold", .BlanketOrderNo = SimpleOrder.OrderNotRequiredKey},
                      New SimpleOrder With {.TransactionSupplyOrderId = 4, .Status = "Hold"},
                      New SimpleOrder With {.TransactionSupplyOrderId = 5, .Status = "Closed"}}
        ' Each status maps as follows. Open with distribution authorised reads Approved, and
        ' Invoiced without it reads Unapproved. Hold becomes NotNeeded when the blanket order
        ' number is the order-not-required key, and stays Hold otherwise. Closed reads
        ' Unprocessed.
        Assert.Equal({"Approved", "Unapproved", "NotNeeded", "Hold", "Unprocessed"}, orders.Select(Function(o) o.ScheduledStatus.ToString()))

        Dim lines As New SimpleOrderDetailList From {New SimpleOrderReceive With {.TransactionSupplyOrderID = 1, .ItemCode = "A"},
                                                     New SimpleOrderReceive With {.TransactionSupplyOrderID = 2, .ItemCode = "B"},
                                                     New SimpleOrderReceive With {.TransactionSupplyOrderID = 1, .ItemCode = "C"}}
        ' Only lines whose supply order id matches this order are taken. Calling AddDetails a
        ' second time does not duplicate them.
        orders(0).AddDetails(lines)
        orders(0).AddDetails(lines)
        ' No line carries id 4, so this order's details stay empty.
        orders(3).AddDetails(lines)
        Assert.Equal({"A", "C"}, orders(0).Details.Select(Function(d) d.ItemCode))
        Assert.Empty(orders(3).Details)
    End Sub

    <Fact>
    Public Sub J31_Generated_supply_orders_take_a_fulfilment_state_each_with_its_description_and_colour()
        ' Only the second detail, index 1, is marked as distribution-authorised.
        Dim details = {"Hold", "OPEN", "open", "Invoiced", "Cancelled", "Shipped", Nothing}.Select(
            Function(status, i) New FulfillmentOrderDetail With {.GeneratedSupplyOrderStatusString = status, .GeneratedSupplyOrderDistribAuthorised = (i = 1)}).ToList()
        Dim states = details.Select(Function(d) d.GeneratedSupplyOrderStatus).ToList()
        ' Status text matches regardless of case. OPEN with authorisation is Authorised, while
        ' plain open is Submitted.
        Assert.Equal({"On Hold", "Authorised", "Submitted", "Invoiced", "Cancelled"},
                     states.Take(5).Select(Function(s) FulfillmentStateHelper.GetStateFromFulfillmentState(s.Value).Description))
        Assert.Equal("#72FE95", FulfillmentStateHelper.GetStateFromFulfillmentState(states(3).Value).Colour)
        ' An unknown status such as Shipped and a missing status both leave the state empty.
        Assert.False(states(5).HasValue)
        Assert.False(states(6).HasValue)

        ' Assigning a state writes its numeric code back, and Packed is stored as 4.
        details(0).State = FulfillmentStateHelper.StateDictionary(FulfillmentStateHelper.FulfillmentState.Packed)
        Assert.Equal(CShort(4), details(0).FulfillmentDetailStatus)
        Dim production As New ProductionOrder With {.ProductionStatus = FulfillmentStateHelper.FulfillmentState.Produced}
        Assert.Equal("Produced", production.State.Description)
        ' A value with no entry in the state dictionary raises KeyNotFoundException instead of
        ' returning a default.
        Assert.Throws(Of KeyNotFoundException)(Function() FulfillmentStateHelper.GetStateFromFulfillmentState(CType(12, FulfillmentStateHelper.FulfillmentState)))
    End Sub

    <Fact>
    Public Sub J31_Monthly_supply_order_rows_sort_by_date_then_vendor_and_spell_out_their_codes()
        Dim rows As New List(Of SupplyOrderMonthlyReport) From {
            New SupplyOrderMonthlyReport With {.OrderDate = #3/2/2024#, .VendorName = "Acme", .OrderStatusID = SupplyOrderMonthlyReport.SupplyOrderStatus.Received},
            New SupplyOrderMonthlyReport With {.OrderDate = #3/1/2024#, .VendorName = "Zed", .RVRID = SupplyOrderMonthlyReport.SupplyOrderRVR.Yes},
            New SupplyOrderMonthlyReport With {.OrderDate = #3/1/2024#, .VendorName = Nothing}}
        ' Rows order by date first, then by vendor. A Nothing vendor sorts before any name on the
        ' same date.
        rows.Sort()
        Assert.Equal({Nothing, "Zed", "Acme"}, rows.Select(Function(r) r.VendorName))
        ' OrderStatus and RVR are filled only by PopulateSupplyOrderInternals, so it must run
        ' before they are read. An unset RVR code reads No.
        rows.ForEach(Sub(r) r.PopulateSupplyOrderInternals())
        Assert.Equal("Received", rows(2).OrderStatus)
        Assert.Equal({"No", "Yes", "No"}, rows.Select(Function(r) r.RVR))
    End Sub

    <Fact>
    Public Sub J31_A_prep_segment_moves_with_its_preparation_and_keeps_its_length()
        Dim segment As New PrepSegment With {.PreparationStartTime = #6:45:00 AM#, .SegmentStartTime = #7:00:00 AM#, .SegmentEndTime = #7:30:00 AM#}
        ' Offsets are in minutes and move the preparation start and the segment together. After
        ' +90 the name shows preparation at 08:15 for the 08:30–09:00 segment, and the 30-minute
        ' length is kept.
        segment.MoveSegment(90)
        Assert.Equal("08:15AM for 08:30AM to 09:00AM", segment.Name)
        ' The net offset is now +60, so preparation ends at 8:00, where the shifted segment
        ' starts.
        segment.MoveSegment(-30)
        Assert.Equal(#8:00:00 AM#, segment.PreparationEndTime)
    End Sub

    <Fact>
    Public Sub J31_Ingredient_lists_are_read_as_the_type_asked_for_and_an_unknown_type_is_refused()
        Dim table As New DataTable
        table.Columns.Add("ZoneID", GetType(Integer))
        table.Columns.Add("ServiceTypeID", GetType(Integer))
        table.Rows.Add(3, 1)
        table.Rows.Add(4, 2)
        ' A DataTableReader is forward-only and is used up by reading, so each call gets a fresh
        ' reader from the table.
        Dim boms = IngredientsListFactory.CreateIngredientsList(table.CreateDataReader(), IIngredients.IngredientsType.ItemBOM).ToList()
        Dim combos = IngredientsListFactory.CreateIngredientsList(table.CreateDataReader(), IIngredients.IngredientsType.SalesItemCombo).ToList()
        ' The same columns feed either type. ItemBOM exposes ZoneID as ZoneId, and the combo type
        ' exposes ServiceTypeID as ServiceTypeId.
        Assert.Equal({3, 4}, boms.Select(Function(i) i.ZoneId))
        Assert.IsType(Of ItemBOM)(boms(0))
        Assert.Equal({1, 2}, combos.Select(Function(i) i.ServiceTypeId))
        ' A type value with no factory branch raises NotImplementedException.
        Assert.Throws(Of NotImplementedException)(Function() IngredientsListFactory.CreateIngredientsList(table.CreateDataReader(), CType(9, IIngredients.IngredientsType)))
    End Sub

End Class
