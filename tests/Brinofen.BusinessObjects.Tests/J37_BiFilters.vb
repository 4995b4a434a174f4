Imports Brinofen.BusinessObjects.BusinessIntelligence.Filter

''' <summary>J37: a BI filter tree of groups and conditions built from its rows.</summary>
Public Class J37_BiFilters

    <Fact>
    Public Sub J37_Filter_tree_from_rows_counts_its_conditions_directly_or_through_subgroups()
        ' Group 1 has no parent. Group 2 sits under group 1 with order 3, and its join type is
        ' given as the text "NotOr" rather than a number.
        Dim groups As New FilterGroupList(StoredRows.Table("FilterGroupId,ParentId,JoinType,Order",
            {1, Nothing, 1, 1}, {2, 1, "NotOr", 3}).CreateDataReader())
        ' Conditions 10 and 11 belong to group 1, and conditions 12, 13 and 14 belong to group 2.
        Dim conditions As New FilterConditionList(StoredRows.Table("FilterConditionId,FilterGroupId,FieldName,FilterOperator,FilterType,Value,Order",
            {10, 1, "Store", 5, 1, "North", 2}, {11, 1, "Sales", 7, 4, "100", 0}, {12, 2, "Day", 9, 2, "2020-03-01", 1},
            {13, 2, "Item", 1, 1, "Cola", 2}, {14, 2, "Promo", 5, 3, "1", 3}).CreateDataReader())

        For Each condition As IOrderedFilterObject In conditions
            ' Each condition is placed under the group whose FilterGroupId matches its own.
            groups.Single(Function(g) g.FilterGroupId = DirectCast(condition, FilterCondition).FilterGroupId).AddChild(condition)
        Next
        Dim root = groups(0)
        Dim subgroup As IOrderedFilterObject = groups(1)
        ' The ParentId read from the rows does not attach the subgroup, so it is added to the root
        ' by hand.
        root.AddChild(subgroup)
        ' Conditions and subgroups are sorted together by order: condition 11 (order 0), condition
        ' 10 (order 2), then group 2 (order 3).
        root.ChildElements.Sort(Function(a, b) a.FilterObjectOrder.CompareTo(b.FilterObjectOrder))

        Assert.Equal(FilterGroupJoinType.NotOr, groups(1).JoinType)
        ' A null parent reads back as Integer.MinValue.
        Assert.Equal(Integer.MinValue, root.ParentId)
        Assert.Equal(FilterOperatorType.GreaterThan, conditions(1).FilterOperator)
        Assert.Equal({0, 2, 3}, root.ChildElements.Select(Function(c) c.FilterObjectOrder))
        ' Counting through subgroups gives 2 direct conditions plus 3 in group 2, which is 5.
        Assert.Equal(5, root.GetFilterConditionCount(True))
        ' Counting only direct children gives the root's 2 conditions and ignores the subgroup.
        Assert.Equal(2, root.GetFilterConditionCount(False))
        Assert.Equal(3, groups(1).GetFilterConditionCount(False))

        Dim copy = groups.Copy()
        ' The copy holds the groups without their children.
        Assert.Equal(0, copy(0).GetFilterConditionCount(True))
        copy(0).ChildElements = Nothing
        ' A Nothing child list counts as 0 instead of throwing.
        Assert.Equal(0, copy(0).GetFilterConditionCount(True))
        Dim again As IOrderedFilterObject = conditions(0)
        ' After its children were set to Nothing, the copied group still accepts a new child.
        copy(0).AddChild(again)
        Assert.Equal(1, copy(0).GetFilterConditionCount(False))
    End Sub

End Class
