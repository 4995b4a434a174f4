''' <summary>J06: action items built by the factory, their derived occurrences, and occurrence lists.</summary>
Public Class J06_ActionItems

    ''' <summary>
    ''' Columns added without a type hold text, so the factory must convert each value itself. The
    ''' reader is returned already positioned on its one row.
    ''' </summary>
    Private Shared Function ItemRow(ByVal type As ActionItem.ActionType) As IDataReader
        Dim table As New DataTable()
        For Each column In {"ActionItemID", "ActionTypeID", "EntityID", "OrderRequiredOffset", "OrderPriorDaysToShow", "DeliveryAcceptCutOffHours", "Frequency", "Interval", "StartDate", "EndDate", "DaysOfWeek"}
            table.Columns.Add(column)
        Next
        ' The test expects this row to fall every second day from 1 Jan 2026 at 8:30: 3 Jan
        ' matches and 4 Jan does not.
        table.Rows.Add(7, CShort(type), 100, 1440, 3, 4, 0, 2, "2026-01-01 08:30", "2026-12-31", "1")
        Dim reader = table.CreateDataReader()
        ' The factory reads the current row, so Read must run before the reader is handed over.
        reader.Read()
        Return reader
    End Function

    <Fact>
    Public Sub J06_An_order_item_derives_its_delivery_and_other_items_derive_nothing()
        Dim order = ActionItemFactory.Create(ItemRow(ActionItem.ActionType.Order))
        Assert.IsType(Of OrderActionItem)(order)
        Assert.True(order.MatchesDate(#1/3/2026#))
        ' FindActualDate moves forward to the next matching date, so 4 Jan gives 5 Jan. For 31 Dec
        ' 2026, the end of the range, no date is expected.
        Assert.Equal(#1/5/2026#, order.FindActualDate(#1/4/2026#).Value)
        Assert.False(order.FindActualDate(#12/31/2026#).HasValue)

        ' The instance takes its time of day from the item's start, 8:30, added to the given day.
        Dim instance As New ActionItemInstance(order, #1/3/2026#)
        Assert.Equal(#1/3/2026 8:30:00 AM#, instance.ActionItemDate)
        ' Only an order instance yields a delivery, expected one day later at 4 Jan 8:30.
        Dim delivery = ActionItemFactory.CreateDerivedItemInstance(instance, True)
        Assert.IsType(Of DeliveryActionItem)(delivery.ActionItem)
        Assert.Equal(#1/4/2026 8:30:00 AM#, delivery.ActionItemDate)
        Assert.Same(delivery, instance.DerivedInstance)
        ' Overdue starts after 12:30, four hours past the delivery time: 12:30 is not overdue,
        ' 12:31 is.
        Assert.False(instance.DeliveryIsOverdue(#1/4/2026 12:30:00 PM#))
        Assert.True(instance.DeliveryIsOverdue(#1/4/2026 12:31:00 PM#))

        ' These types still build items of their own type, but each is expected to yield Nothing
        ' as a derived instance.
        For Each type In {ActionItem.ActionType.Report, ActionItem.ActionType.Forecast, ActionItem.ActionType.CheckedList, ActionItem.ActionType.Generic}
            Dim item = ActionItemFactory.Create(ItemRow(type))
            Assert.Equal(type, item.ActionTypeID)
            Assert.Null(ActionItemFactory.CreateDerivedItemInstance(New ActionItemInstance(item, #1/3/2026#), True))
        Next
    End Sub

    ''' <summary>
    ''' Builds instances that hold only a January 2026 day, kept in the order given.
    ''' </summary>
    Private Shared Function Instances(ParamArray days() As Integer) As ActionItemInstanceList
        Return New ActionItemInstanceList(days.Select(Function(d) New ActionItemInstance() With {.ActionItemDate = New Date(2026, 1, d)}))
    End Function

    <Fact>
    Public Sub J06_Merge_takes_the_earlier_head_drops_same_dates_and_stops_at_the_maximum()
        ' Merge takes the earlier head of the two lists and keeps a date found in both only once,
        ' as with day 5. It stops at the maximum, so 1, 3, 5 merged with 2, 5 under a maximum of 4
        ' gives 1, 2, 3, 5. An empty list on either side still obeys the maximum.
        Dim merged = Instances(1, 3, 5).Merge(Instances(2, 5), 4)
        Assert.Equal({1, 2, 3, 5}, merged.Select(Function(i) i.ActionItemDate.Day))
        Assert.Equal({1, 2, 3}, Instances(1, 3, 5, 7).Merge(Instances(2), 3).Select(Function(i) i.ActionItemDate.Day))
        Assert.Equal({1, 2, 3}, Instances(1, 2, 3, 4, 5).Merge(Instances(), 3).Select(Function(i) i.ActionItemDate.Day))
        Assert.Equal({4, 6}, Instances().Merge(Instances(4, 6, 8), 2).Select(Function(i) i.ActionItemDate.Day))
    End Sub

    <Fact>
    Public Sub J06_Scheduled_order_trackers_key_children_by_their_parent_and_sort_by_vendor_then_class()
        Dim trackers As New ScheduledOrderTrackerCollection()
        ' Each spec gives VendorID, OrderClassID, ActionItemID and ActionItemIDParent in that
        ' order. The second spec names 11 as its parent, so it takes the key of item 11, and
        ' TryAdd is expected to leave it out, giving three trackers.
        For Each spec In {({9L, 2, 11, Integer.MinValue}), ({9L, 2, 12, 11}), ({3L, 5, 13, Integer.MinValue}), ({9L, 1, 14, Integer.MinValue})}
            Dim item As New ActionItem() With {.VendorID = spec(0), .OrderClassID = spec(1), .ActionItemID = spec(2), .ActionItemIDParent = spec(3)}
            trackers.TryAdd(New ScheduledOrderTracker(New ActionItemInstance() With {.ActionItem = item, .EntityID = 100}, Nothing))
        Next
        Assert.Equal(3, trackers.Count)
        ' Sorted by vendor, then class: vendor 3 comes first, then vendor 9 with class 1 before
        ' class 2.
        Assert.Equal({3L, 9L, 9L}, trackers.SortedList().Select(Function(t) t.VendorID))
        Assert.Equal({5, 1, 2}, trackers.SortedList().Select(Function(t) t.OrderClassID))
    End Sub

    <Fact>
    Public Sub J06_An_instance_flag_set_to_False_is_cleared()
        ' Each boolean sets or clears its own bit in Flags. Clearing a bit that was never set
        ' changes nothing, and clearing the one set bit returns Flags to 0.
        Dim instance As New ActionItemInstance() With {.Flags = 0}
        instance.VendorNotifiedPlaced = True
        instance.EntityNotifiedOverdueOrder = False
        Assert.False(instance.EntityNotifiedOverdueOrder)
        instance.VendorNotifiedPlaced = False
        Assert.False(instance.VendorNotifiedPlaced)
        Assert.Equal(0, instance.Flags)
    End Sub

End Class
