Imports Brinofen.BusinessObjects.Reporting
Imports Brinofen.BusinessObjects.Sales

''' <summary>J34: speed of service against its targets, and the threshold settings behind it.</summary>
Public Class J34_SpeedOfService

    ''' <summary>
    ''' Every store built here has an order target of 100 and a pickup target of 200, so each
    ''' variance below can be traced from its actual alone. The first format pattern is used for
    ''' actuals and the second for targets, followed by the three colour strings and the text shown
    ''' for a missing actual.
    ''' </summary>
    Private Shared Function Store(ByVal orderActual As Short?, ByVal pickupActual As Short?) As EntitySpeedofService
        Return New EntitySpeedofService(orderActual, 100S, pickupActual, 200S, "{0}s", "({0}s)", "green", "amber", "red", "n/a")
    End Function

    <Fact>
    Public Sub J34_Stores_get_variance_colour_and_text_and_a_missing_actual_shows_not_available()
        ' The three stores are order 105 with pickup 260, order 150 with no pickup, and order 90
        ' with pickup 221.
        Dim stores = {Store(105, 260), Store(150, Nothing), Store(90, 221)}

        ' The indexer gives the percentage over target: (105 - 100) / 100 × 100 = 5.
        Assert.Equal(5.0, stores(0)(SpeedOfServiceType.Order))
        ' (260 - 200) / 200 × 100 = 30.
        Assert.Equal(30.0, stores(0)(SpeedOfServiceType.Pickup))
        ' An order actual of 105 or 90 gives green and 150 gives red, so a store under its target
        ' can still be green.
        Assert.Equal({"green", "red", "green"}, stores.Select(Function(s) s.OrderColour))
        ' Pickups of 260, missing and 221 all give amber, so a missing pickup actual still
        ' receives a colour.
        Assert.Equal({"amber", "amber", "amber"}, stores.Select(Function(s) s.PickupColour))
        Assert.Equal("105s", stores(0).OrderActualFormatted)
        ' The target uses the second pattern, giving "(200s)" rather than "200s".
        Assert.Equal("(200s)", stores(1).PickupTargetFormatted)

        ' A missing actual gives a null variance rather than a number.
        Assert.Null(stores(1)(SpeedOfServiceType.Pickup))
        Assert.Equal("n/a", stores(1).PickupActualFormatted)
        ' (221 - 200) / 200 × 100 = 10.5.
        Assert.Equal(10.5, stores(2)(SpeedOfServiceType.Pickup))
    End Sub

    <Fact>
    Public Sub J34_Threshold_rule_group_carries_its_settings_in_a_ruleset_and_is_one_group_whatever_they_hold()
        ' Each row becomes one setting keyed by its SOSThresholdSettingID, which is how FC-ORDER
        ' is looked up later.
        Dim settings As New SOSThresholdSettingCollection(StoredRows.Table("SOSThresholdSettingID,TransactionType,ServiceEvent,Upper",
            {"DT-ORDER", "DriveThru", "Order", 60}, {"FC-ORDER", "FrontCounter", "Order", 30}).CreateDataReader())
        ' The settings reach the group through the hashtable entry named "SOSThresholdSettings",
        ' and the Name set here is the key the group collection uses.
        Dim group As New SOSThresholdRuleGroup(New Hashtable From {{"SOSThresholdSettings", settings}}) With {.Name = "SOS"}
        Dim groups As New BaseSystem.Rules.RuleGroupCollection From {group}

        ' The collection finds the group by its Name alone.
        Dim found = DirectCast(groups("SOS"), SOSThresholdRuleGroup)
        Assert.Equal(30, found.SOSThresholdSettings("FC-ORDER").Upper)
        ' The group equals a new group that has an empty setting collection, so equality does not
        ' depend on the settings a group holds.
        Assert.True(group.Equals(New SOSThresholdRuleGroup(New SOSThresholdSettingCollection())))
    End Sub

    <Fact>
    Public Sub J34_A_store_loaded_without_targets_gets_a_variance_and_colour_instead_of_an_overflow()
        ' Only the actuals are given and both targets are absent, yet reading either variance
        ' returns a negative value instead of overflowing.
        Dim noTarget As New EntitySpeedofService(New Hashtable From {{"OrderActual", 100S}, {"PickupActual", 90S}})
        Assert.True(noTarget(SpeedOfServiceType.Order).Value < 0)
        Assert.True(noTarget(SpeedOfServiceType.Pickup).Value < 0)
        ' With no targets, both sides land on the same colour.
        Assert.Equal(noTarget.PickupColour, noTarget.OrderColour)
    End Sub

End Class
