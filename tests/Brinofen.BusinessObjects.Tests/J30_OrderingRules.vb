Imports Brinofen.BusinessObjects.Inventory
Imports Brinofen.BusinessObjects.Inventory.Ordering
Imports Brinofen.BusinessObjects.Inventory.StockCount

''' <summary>J30: stock-count sheet orders, sort-order sequences, pan-count rule choice and route rule identity.</summary>
Public Class J30_OrderingRules

    <Fact>
    Public Sub J30_Count_sheet_sorts_by_travel_path_and_a_missing_line_goes_last()
        Dim sheet As New StockCountLocationItemList From {
            New StockCountLocationItem With {.TravelPath = 2, .Description = "Buns", .StockTakeGroup = "Dry", .ItemCode = "B1", .Variance = -2},
            Nothing,
            New StockCountLocationItem With {.TravelPath = 1, .Description = "Milk", .StockTakeGroup = "Chilled", .ItemCode = "M1", .Variance = 5},
            New StockCountLocationItem With {.TravelPath = 2, .Description = "Beans", .StockTakeGroup = "Dry", .ItemCode = "A9", .Variance = 0}}

        ' Lines are ordered by travel path, and ties (Beans and Buns both on path 2) are broken by
        ' description. The Nothing entry is kept and pushed to the end instead of raising an
        ' error.
        sheet.SortByTravelPath()
        Assert.Equal({"Milk", "Beans", "Buns"}, sheet.Take(3).Select(Function(i) i.Description))
        Assert.Null(sheet(3))

        ' Group orders first (Chilled before Dry), then item code within a group, so A9 comes
        ' before B1.
        sheet.SortByGroupItemCode()
        Assert.Equal({"M1", "A9", "B1"}, sheet.Take(3).Select(Function(i) i.ItemCode))
        ' Variance sorts from largest to smallest.
        sheet.SortByVarianceQty()
        Assert.Equal({5.0, 0.0, -2.0}, sheet.Take(3).Select(Function(i) i.Variance))
    End Sub

    <Fact>
    Public Sub J30_Sort_order_sequences_renumber_when_an_entry_moves_earlier_or_later_or_is_deleted()
        ' Each SortOrder takes an id, a column, an ascending flag and a sequence. The list keeps
        ' the sequences running from 1 to n.
        Dim orders As New SortOrderList From {New SortOrder("A", 1, True, 1), New SortOrder("B", 2, True, 2), New SortOrder("C", 3, True, 3), New SortOrder("D", 4, True, 4)}
        ' Replacing B with sequence 4 returns 1 for a match. It moves B to the end and shifts C
        ' and D up one place.
        Assert.Equal(1S, orders.ReplaceItemById(New SortOrder("B", 2, False, 4)))
        Assert.Equal({"A", "C", "D", "B"}, orders.Select(Function(o) o.Id))
        ' Moving D to sequence 1 pushes the others down and renumbers the whole list 1 to 4.
        orders.ReplaceItemById(New SortOrder("D", 4, True, 1))
        Assert.Equal({"D", "A", "C", "B"}, orders.Select(Function(o) o.Id))
        Assert.Equal({1, 2, 3, 4}, orders.Select(Function(o) o.Sequence))

        ' An id that is not in the list returns 0 and changes nothing. Deleting D returns 1 and
        ' closes the gap, so the sequences run 1 to 3 again.
        Assert.Equal(0S, orders.ReplaceItemById(New SortOrder("X", 1, True, 1)))
        Assert.Equal(1S, orders.DeleteById("D"))
        Assert.Equal({"A", "C", "B"}, orders.Select(Function(o) o.Id))
        Assert.Equal({1, 2, 3}, orders.Select(Function(o) o.Sequence))
    End Sub

    <Fact>
    Public Sub J30_A_vendor_sort_rule_orders_lines_column_by_column_and_other_vendors_take_the_default()
        Dim lines As New List(Of SimpleOrderReceive) From {
            New SimpleOrderReceive With {.Group = "Dry", .ItemCode = "B2", .Description = "Buns"},
            New SimpleOrderReceive With {.Group = Nothing, .ItemCode = "A0", .Description = "Salt"},
            New SimpleOrderReceive With {.Group = "Chilled", .ItemCode = "A1", .Description = "Milk"},
            New SimpleOrderReceive With {.Group = "Dry", .ItemCode = "A7", .Description = "Beans"}}
        ' The vendor rule sorts by group descending first (sequence 1), then by item code
        ' ascending (sequence 2). So the two Dry lines come first with A7 before B2, then Chilled,
        ' and the line with no group comes last.
        Dim vendorRule As New SortOrderList From {New SortOrder("c", SortOrderList.SortColumn.ItemCode, True, 2), New SortOrder("g", SortOrderList.SortColumn.Group, False, 1)}
        Dim defaultRule As New SortOrderList From {New SortOrder("d", SortOrderList.SortColumn.Description, True, 1)}
        ' Vendor keys are strings, but ApplySort takes the vendor as a number and finds "7" for 7.
        ' Vendor 9 has no entry and falls back to the default description sort. In both cases the
        ' list is reordered in place.
        Dim rules As New SortOrderRuleGroup(New VendorSortOrderCollection From {New VendorSortOrder("7", vendorRule)}, defaultRule)

        rules.ApplySort(lines, 7)
        Assert.Equal({"A7", "B2", "A1", "A0"}, lines.Select(Function(l) l.ItemCode))
        rules.ApplySort(lines, 9)
        Assert.Equal({"Beans", "Buns", "Milk", "Salt"}, lines.Select(Function(l) l.Description))
    End Sub

    <Fact>
    Public Sub J30_Pan_count_takes_the_nearest_rule_that_applies_whatever_form_its_condition_is_stored_in()
        ' A condition can be stored either by enum name or as its numeric value in text, and both
        ' forms are honoured. The last rule carries no condition at all.
        Dim rules As New InventoryItemPanCountList From {
            New InventoryItemPanCount(1, 7, Nothing, Nothing, 10, "Ten up", "GreaterThanOrEqualTo"),
            New InventoryItemPanCount(2, 7, Nothing, Nothing, 20, "Twenty up", CInt(Conditions.GreaterThanOrEqualTo).ToString()),
            New InventoryItemPanCount(3, 7, 55, Nothing, 5, "Under five", "LessThan"),
            New InventoryItemPanCount(4, 8, Nothing, Nothing, 12, "No condition", Nothing)}

        ' Given only a count, 12 meets the ≥ 10 rule but not the ≥ 20 one.
        Assert.Equal("Ten up", rules.GetRuleByPieceCount(12).BatchText)
        ' For 25, both the ≥ 10 and ≥ 20 rules apply, and the nearer threshold, 20, wins.
        Assert.Equal("Twenty up", rules.GetRuleByPieceCount(7, 25).BatchText)
        ' The less-than rule also carries 55 in its third position, and it is found here when 55
        ' is passed, because 3 < 5.
        Assert.Equal("Under five", rules.GetRuleByPieceCount(7, 3, 55).BatchText)
        ' A rule with no condition does not match 12. For a count of 7 no threshold applies, so
        ' both lookups give Nothing.
        Assert.Null(rules.GetRuleByPieceCount(8, 12))
        Assert.Null(rules.GetRuleByPieceCount(7, 7))
    End Sub

    <Fact>
    Public Sub J30_Safety_stock_rules_read_their_condition_and_unit_by_name_and_guides_describe_the_unit_code()
        ' Condition and unit are given by enum name, and the condition name is spaced out for
        ' display. A missing condition leaves only a leading space before the value.
        Dim rules = {New SafetyStockRule(1, "GreaterThan", 40, 2, "Days"), New SafetyStockRule(2, Nothing, 5, 10, "InventoryUnits")}
        Assert.Equal({"Greater Than 40", " 5"}, rules.Select(Function(r) r.ToString()))
        Assert.Equal({"Days", "InventoryUnits"}, rules.Select(Function(r) r.SafetyStockUnitValue.ToString()))
        Assert.Equal("Inventory Units", rules(1).SafetyStockUnitText)
        ' An unrecognised condition name raises ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() New SafetyStockRule(3, "Above", 1, 1, "Days").UPTConditionValue)

        ' Unit code 0 has an empty description, while 2 reads Percentage.
        Dim guides = {0, 2}.Select(Function(u) New PurchaseOrderGuideNonStandardWithAmounts With {.SafetyStockUnit = u})
        Assert.Equal({"", "Percentage"}, guides.Select(Function(g) g.SafetyStockUnitDesc))
    End Sub

    <Fact>
    Public Sub J30_Route_rules_are_the_same_rule_by_their_ids_alone()
        ' Equality rests on the id alone, so the two rules with id 5 collapse into one despite
        ' their different names.
        Dim routes As New HashSet(Of RouteRule) From {New RouteRule(5, "North"), New RouteRule(5, "South"), New RouteRule(6, "North")}
        Assert.Equal(2, routes.Count)
        ' Mapping rules compare on both numbers, so the repeated (3, 12) pair collapses while (23,
        ' 1) stays separate.
        Dim mappings As New HashSet(Of RouteMappingRule) From {New RouteMappingRule(3, 12), New RouteMappingRule(3, 12), New RouteMappingRule(23, 1)}
        Assert.Equal(2, mappings.Count)
        ' A mapping rule is not equal to a route rule, even when both start with 3.
        Assert.False(New RouteMappingRule(3, 12).Equals(New RouteRule(3, "North")))
    End Sub

End Class
