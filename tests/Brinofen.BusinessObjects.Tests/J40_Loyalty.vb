Imports Status = Brinofen.BusinessObjects.RewardsCustomerCards.CustomerCardStatus

''' <summary>J40: loyalty scheme levels, card status transitions, scheme exception categories and member figures.</summary>
Public Class J40_Loyalty

    ''' <summary>
    ''' Builds a level for scheme 1 whose name, level number and upgrade threshold are supplied,
    ''' while every other argument stays fixed.
    ''' </summary>
    Private Shared Function Level(ByVal id As Long, ByVal schemeLevel As Integer, ByVal pointsToUpgrade As Double) As LoyaltySchemeLevelClass
        Return New LoyaltySchemeLevelClass(id, 1, "L" & schemeLevel, schemeLevel, 1, 1, 1D, False, 0, pointsToUpgrade, True, False, False)
    End Function

    <Fact>
    Public Sub J40_Points_earned_move_a_member_to_the_level_above_the_last_threshold_met()
        Dim levels As New LoyaltySchemeLevelClassCollection()
        ' Id 10 is supplied twice, first at level 1 and then at level 9.
        levels.AddRange({Level(30, 3, 500), Level(10, 1, 0), Level(20, 2, 100), Level(10, 9, 900)})
        ' The later level with id 10 is dropped, leaving levels 1, 2 and 3 with thresholds of 0,
        ' 100 and 500.
        Assert.Equal(3, levels.Count)
        ' 50 points is below level 2's threshold of 100, so the member stays at level 1.
        Assert.Equal(1, levels.FindCorrectSchemeLevel(50).SchemeLevel)
        ' 150 points meets level 2's threshold of 100, so the member moves up to level 3.
        Assert.Equal(3, levels.FindCorrectSchemeLevel(150).SchemeLevel)
        ' 600 points meets level 3's threshold of 500, but there is no higher level, so the member
        ' stays at level 3.
        Assert.Equal(3, levels.FindCorrectSchemeLevel(600).SchemeLevel)
        ' An empty collection throws rather than returning Nothing.
        Assert.Throws(Of InvalidOperationException)(Function() New LoyaltySchemeLevelClassCollection().FindCorrectSchemeLevel(10))
    End Sub

    <Fact>
    Public Sub J40_Card_status_moves_depend_on_the_status_a_preissued_card_and_dormancy()
        Dim scheme As New LoyaltySchemeClass With {.MultiCardUsageEnum = MultiCardUsage.MultipleRegisteredSingleLive}
        ' This usage allows dormant cards, which is why Dormant appears in the Registered list
        ' below.
        Dim dormantAllowed As Boolean = scheme.AllowDormantCards
        Dim card As New RewardsCustomerCards With {.ActualStatus = Status.Inactive}
        ' An inactive card that was pre-issued can only become Active.
        Assert.Equal("Active", String.Join(" ", card.ValidTransitionStatus(True, dormantAllowed)))
        ' An inactive card that was not pre-issued can also become Registered or Obsolete.
        Assert.Equal("Active Registered Obsolete", String.Join(" ", card.ValidTransitionStatus(False, dormantAllowed)))
        card.ActualStatus = Status.Registered
        ' Each list after the inactive case begins with the card's current status. Dormant is
        ' offered only when dormancy is allowed, as the next line shows.
        Assert.Equal("Registered Obsolete Dormant", String.Join(" ", card.ValidTransitionStatus(False, dormantAllowed)))
        Assert.Equal("Registered Obsolete", String.Join(" ", card.ValidTransitionStatus(False, False)))
        card.ActualStatus = Status.Dormant
        ' A dormant card can return to Registered or become Obsolete.
        Assert.Equal("Dormant Registered Obsolete", String.Join(" ", card.ValidTransitionStatus(False, True)))
        card.ActualStatus = Status.InTransit
        ' A card in transit can only stay as it is or become Obsolete.
        Assert.Equal("InTransit Obsolete", String.Join(" ", card.ValidTransitionStatus(False, True)))
        ' A card whose status is unset can only become Obsolete.
        Assert.Equal("Obsolete", String.Join(" ", New RewardsCustomerCards With {.Status = Int32.MinValue}.ValidTransitionStatus(False, True)))
        ' A card with no type set reads as Standard.
        Assert.Equal(RewardsCustomerCards.CardTypeEnum.Standard, card.ActualCardType)
        ' Single-registered usage does not allow dormant cards.
        Assert.False(New LoyaltySchemeClass With {.MultiCardUsageEnum = MultiCardUsage.SingleRegistered}.AllowDormantCards)
    End Sub

    <Fact>
    Public Sub J40_Scheme_exception_categories_are_added_once_per_sales_group_and_deleted_by_it()
        Dim exception As New LoyaltySchemeExceptionClass With {.NewLoyaltySchemeExceptionID = 4}
        Dim added As New List(Of Long), deleted As New List(Of Long)
        AddHandler exception.CategoryAdded, Sub(c) added.Add(c.SalesItemGroupID)
        AddHandler exception.CategoryDeleted, Sub(c) deleted.Add(c.SalesItemGroupID)
        ' The returned category's key is built from the first argument and the sales item group
        ' ID.
        Dim first As LoyaltySchemeExceptionCategoryClass = exception.AddCategory(9, 100)
        exception.AddCategory(9, 200)
        Assert.Equal("|9|100", first.Key)
        ' Adding group 100 a second time is refused with the class's error constant as the
        ' message.
        Dim refused = Assert.Throws(Of ApplicationException)(Function() exception.AddCategory(9, 100))
        Assert.Equal(LoyaltySchemeExceptionClass.ERROR_CATEGORY_ADDED, refused.Message)

        ' Categories are deleted by their sales item group ID.
        exception.DeleteCategory(100)
        Assert.Equal({200L}, exception.ExceptionCategories.Select(Function(c) c.SalesItemGroupID))
        ' The refused add raised no CategoryAdded event.
        Assert.Equal({100L, 200L}, added)
        Assert.Equal({100L}, deleted)
        ' Deleting a group that is no longer present throws.
        Assert.Throws(Of InvalidOperationException)(Sub() exception.DeleteCategory(100))
    End Sub

    <Fact>
    Public Sub J40_Member_figures_give_redeemed_points_and_the_latest_visit()
        Dim info As New LoyaltySchemeInfo With {.TotalPoints = 900, .QuantityBalance = 250, .InternalLastVisit = #3/1/2020#, .ExternalLastVisit = #5/10/2020#}
        ' Redeemed points are total points less the balance: 900 - 250 = 650.
        Assert.Equal(650.0, info.RedeemedPoints)
        ' The last visit is the later of the internal and external dates.
        Assert.Equal(#5/10/2020#, info.LastVisit)
        info.ExternalLastVisit = #3/1/2020#
        ' When both dates are the same, that date is returned.
        Assert.Equal(#3/1/2020#, info.LastVisit)
    End Sub

End Class
