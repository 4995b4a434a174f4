''' <summary>
''' Builds action items and turns them into the subclass that matches their action type.
''' Create(reader) reads a base item and a DatePattern from the same reader row, while Create(type)
''' starts from a blank item. Both hand the item to CreateSubClass, which picks the concrete class.
''' CreateDerivedItemInstance copies an existing instance, converts its item to the source's
''' TypeToDerive and links the source and the copy to each other. Any type without a matching case
''' throws ArgumentOutOfRangeException.
''' </summary>
Public Class ActionItemFactory

    Public Shared Function Create(ByVal reader As IDataReader) As ActionItem
        Dim item As New ActionItem(reader, False)
        Dim actionItemSub As ActionItem = CreateSubClass(item, item.ActionTypeID)
        ' The pattern is attached to the object CreateSubClass returns, which for every
        ' non-Generic type is a new wrapper rather than the item read above.
        actionItemSub.Pattern = New DatePattern(reader, False)
        Return actionItemSub
    End Function

    Public Shared Function Create(ByVal type As ActionItem.ActionType) As ActionItem
        ' The parent and vendor order IDs start at MinValue, the same sentinel the filter
        ' arguments use for their defaults.
        Return CreateSubClass(New ActionItem() With {.ActionItemIDParent = Integer.MinValue, .VendorEntityStandardOrderID = Long.MinValue}, type)
    End Function

    ''' <summary>
    ''' Returns Nothing when TypeToDerive is Generic or None, so callers must check the result. Otherwise
    ''' source and derived instances are linked both ways through DerivedInstance and DerivedFrom.
    ''' </summary>
    Public Shared Function CreateDerivedItemInstance(ByVal instance As ActionItemInstance, ByVal calculateDate As Boolean) As ActionItemInstance
        Dim derivedItemInstance As ActionItemInstance = Nothing
        ' Generic and None both fall through, so Nothing is returned.
        If instance.ActionItem.TypeToDerive <> ActionItem.ActionType.Generic AndAlso instance.ActionItem.TypeToDerive <> ActionItem.ActionType.None Then
            derivedItemInstance = New ActionItemInstance(instance)
            ' A TypeToDerive with no case in CreateSubClass throws here, after the instance copy
            ' has already been made.
            derivedItemInstance.ActionItem = CreateSubClass(New ActionItem(instance.ActionItem), instance.ActionItem.TypeToDerive)
            ' The derived item takes the source item's Pattern instead of building its own.
            derivedItemInstance.ActionItem.Pattern = instance.ActionItem.Pattern
            derivedItemInstance.DerivedFrom = instance
            instance.DerivedInstance = derivedItemInstance
            derivedItemInstance.IsDerived = True
            ' With an offset of 90, a source at 09:00 gives a derived date of 10:30, and a
            ' negative offset moves it earlier. When calculateDate is False, the date stays as the
            ' copy constructor left it.
            If (calculateDate) Then
                derivedItemInstance.ActionItemDate = instance.ActionItemDate.AddMinutes(instance.DerivedItemOffset)
            End If
        End If
        Return derivedItemInstance
    End Function

    ''' <summary>
    ''' Generic returns the same object. Every other handled type wraps the item in a new subclass
    ''' instance.
    ''' </summary>
    Private Shared Function CreateSubClass(ByVal item As ActionItem, ByVal type As ActionItem.ActionType) As ActionItem
        Dim result As ActionItem
        Select Case type
            Case ActionItem.ActionType.Generic
                item.ActionTypeID = ActionItem.ActionType.Generic
                result = item
                Exit Select
            Case ActionItem.ActionType.Order
                result = New OrderActionItem(item)
                Exit Select
            Case ActionItem.ActionType.CheckedList
                result = New CheckedListActionItem(item)
                Exit Select
            Case ActionItem.ActionType.Delivery
                result = New DeliveryActionItem(item)
                Exit Select
            Case ActionItem.ActionType.Report
                result = New ReportActionItem(item)
                Exit Select
            Case ActionItem.ActionType.Forecast
                result = New ForecastActionItem(item)
                Exit Select
            Case ActionItem.ActionType.Override
                result = New OverrideProjectionActionItem(item)
                Exit Select
            Case ActionItem.ActionType.EODOverride
                result = New EodOverrideActionItem(item)
                Exit Select
            Case ActionItem.ActionType.VendorPriceUpdate
                result = New VendorPriceUpdateActionItem(item)
                Exit Select
            ' PayAdjustment is served by HolidayActionItem.
            Case ActionItem.ActionType.PayAdjustment
                result = New HolidayActionItem(item)
                Exit Select
            Case ActionItem.ActionType.PayCycle
                result = New PayCycleActionItem(item)
                Exit Select
            ' None has no case, so Create(ActionType.None) throws here.
            Case Else
                Throw New ArgumentOutOfRangeException("type", type, "Unknown action type")
        End Select
        Return result
    End Function

End Class
