Imports System.Data.SqlTypes
Imports System.IO
Imports System.Xml
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.BusinessObjects.Labour

' The rules come from this assembly's .config file. On Mono, System.Web takes the configuration system of an AppDomain
' over once it starts there and reads the host's .config from then on (J17 plays its request in an AppDomain of its
' own), so the tests that read ours run first, one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestCollectionOrderer("Brinofen.BusinessObjects.Tests.ConfigurationReadersFirst", "Brinofen.BusinessObjects.Tests")>

''' <summary>
''' ConfigurationReadersFirst moves the collection named Name to the front of the run and leaves the
''' rest as they were.
''' </summary>
Public Class ConfigurationReadersFirst
    Implements ITestCollectionOrderer

    ''' <summary>
    ''' This string is both the Collection name on J20 and J22 and the name the orderer looks for.
    ''' The two must stay equal.
    ''' </summary>
    Public Const Name As String = "Reads the application's configuration"

    Public Function OrderTestCollections(ByVal collections As IEnumerable(Of Xunit.Abstractions.ITestCollection)) As IEnumerable(Of Xunit.Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        ' False sorts before True, so the matching collection comes first. OrderBy is stable, so
        ' the other collections keep their order.
        Return collections.OrderBy(Function(c) c.DisplayName <> Name)
    End Function

End Class

''' <summary>J20: labour rulesets come from the application's configuration, hold rule groups at a level and merge down.</summary>
<Collection(ConfigurationReadersFirst.Name)>
Public Class J20_LabourRules

    Private Shared Function Configured() As LabourRulesetBase
        ' The cast expects the configured Labour ruleset to be a LabourRulesetBase.
        Return CType(RuleFactory.CreateActiveRuleset(RuleModule.Labour), LabourRulesetBase)
    End Function

    Private Shared Function Names(groups As RuleGroupCollection) As String()
        ' The names are kept in collection order, so the asserts check group order as well as
        ' membership.
        Return groups.Select(Function(g) g.Name).ToArray()
    End Function

    <Fact>
    Public Sub J20_The_configured_ruleset_is_built_and_a_store_ruleset_takes_the_groups_it_lacks_from_it()
        Dim active = Configured()
        Assert.Equal("Standard", active.Name)
        Assert.Equal(RulesetLevel.NamedRuleSet, active.Level)
        ' NoDawnStart is the rule group defined in J22 and listed in this assembly's .config.
        Assert.Equal({"Common", "Scheduling", "NoDawnStart"}, Names(active.RuleGroups))
        Assert.All(active.RuleGroups, Sub(g) Assert.Same(active, g.Parent))
        Assert.Equal(2, active.RuleGroups("Scheduling").Sequence)
        Assert.IsType(Of BaseLabourAnalyser)(active.Analyser)
        Assert.Equal(2, RuleFactory.LabourVersion(RuleModule.Labour))

        ' The store ruleset sits at entity level and brings its own Scheduling group with a 3-day
        ' deadline.
        Dim store As New LabourRulesetBase With {.RuleModule = RuleModule.Labour, .EntityId = 100}
        store.RuleGroups.Add(New SchedulingSettingsRuleGroup With {.Name = "Scheduling", .ScheduleDeadlineDays = 3})
        Dim levels As New LabourRulesetCollection From {active, store}
        ' MergeDown returns the lower-level ruleset filled with the groups it lacks. Its own
        ' Scheduling comes first, then the inherited groups in configured order. Its deadline of 3
        ' survives over the configured one.
        Dim merged = levels.MergeDown()
        Assert.Same(store, merged)
        Assert.Equal({"Scheduling", "Common", "NoDawnStart"}, Names(merged.RuleGroups))
        Assert.Equal(3S, merged.RuleGroups.FindByType(Of SchedulingSettingsRuleGroup)().ScheduleDeadlineDays)

        ' A ruleset is for a zone, or for an entity and employee, never both.
        Assert.Throws(Of InvalidOperationException)(Sub() store.ZoneId = 4)
    End Sub

    <Fact>
    Public Sub J20_Level_and_cache_key_follow_what_the_ruleset_is_linked_to()
        ' Level comes from what is set. A name other than "global" gives NamedRuleSet and "global"
        ' gives Global. ZoneId gives Zone, EntityId gives Entity, and EntityId with EmployeeId
        ' gives Employee.
        Assert.Equal(RulesetLevel.NamedRuleSet, New LabourRulesetBase With {.Name = "Summer"}.Level)
        Assert.Equal(RulesetLevel.Global, New LabourRulesetBase With {.Name = "global"}.Level)
        Assert.Equal(RulesetLevel.Zone, New LabourRulesetBase With {.ZoneId = 3}.Level)
        Assert.Equal(RulesetLevel.Entity, New LabourRulesetBase With {.EntityId = 100}.Level)
        Assert.Equal(RulesetLevel.Employee, New LabourRulesetBase With {.EntityId = 100, .EmployeeId = 7}.Level)

        Dim zone As New LabourRulesetBase With {.ModuleId = 1, .ZoneId = 3}
        ' With no groups the key ends in 0 after the zone. With one group it ends in that group's
        ' Key instead.
        Assert.Equal("LabourRulesetBase_ruleModule1_zone30", zone.CacheKey)
        Dim common As New CommonRuleGroup With {.Name = "Common"}
        zone.RuleGroups.Add(common)
        Assert.Equal("LabourRulesetBase_ruleModule1_zone3" & common.Key, zone.CacheKey)
        ' Group equality goes by group type, not by Name.
        Assert.True(common.Equals(New CommonRuleGroup With {.Name = "Other"}))
        Assert.False(common.Equals(New TippingRuleGroup()))
    End Sub

    <Fact>
    Public Sub J20_Rule_data_carries_the_groups_and_drops_a_group_the_configuration_no_longer_lists()
        Dim active = Configured()
        active.RuleGroups.FindByType(Of CommonRuleGroup)().MaxLeaveHoursPerDay = 6D
        ' The group is serialised after the change, so RuleData carries 6.
        active.SerialiseRuleGroups()

        Dim loaded As New LabourRulesetBase With {.RuleModule = RuleModule.Labour}
        ' Assigning RuleData rebuilds the groups from the XML and sets each group's Parent to the
        ' ruleset.
        loaded.RuleData = active.RuleData
        ' Two rulesets with the same LabourRulesetId compare equal. A loaded ruleset and a fresh
        ' one of the same module do not.
        Assert.True(New LabourRulesetBase With {.LabourRulesetId = 5} = New LabourRulesetBase With {.LabourRulesetId = 5})
        Assert.False(loaded = New LabourRulesetBase With {.RuleModule = RuleModule.Labour})
        Assert.Equal(Names(active.RuleGroups), Names(loaded.RuleGroups))
        Assert.Equal(6D, loaded.RuleGroups.FindByType(Of CommonRuleGroup)().MaxLeaveHoursPerDay)
        Assert.All(loaded.RuleGroups, Sub(g) Assert.Same(loaded, g.Parent))
        Assert.Equal(6D, loaded.Copy().RuleGroups.FindByType(Of CommonRuleGroup)().MaxLeaveHoursPerDay)

        ' The NoDawnStart group's type name is changed to one the configuration does not list.
        ' Loading drops that group instead of failing.
        Dim retired = active.RuleData.Value.Replace("""NoDawnStartRuleGroup""", """RetiredRuleGroup""")
        loaded.RuleData = New SqlXml(XmlReader.Create(New StringReader(retired)))
        Assert.Equal({"Common", "Scheduling"}, Names(loaded.RuleGroups))

        ' The group name with accents and umlauts checks that a stored row read through a data
        ' reader keeps non-ASCII text.
        Dim rows = StoredRows.Table("ModuleId,Ruledata",
            {CInt(RuleModule.Labour), active.RuleData.Value.Replace("<Name>Common</Name>", "<Name>Pause déjeuner über 30 Minuten</Name>")})
        Dim fromRow = New LabourRulesetCollection(rows.CreateDataReader()).Single()
        Assert.Equal("Pause déjeuner über 30 Minuten", fromRow.RuleGroups.FindByType(Of CommonRuleGroup)().Name)
    End Sub

    <Fact>
    Public Sub J20_Default_policies_and_configured_groups_are_added_once()
        Dim scheduling As New SchedulingSettingsRuleGroup With {.Name = "Scheduling"}
        ' AddDefaultPolicy adds four rules in this order: the first at Error and the rest at Warn.
        ' Each rule's ParentKey is the group's Key.
        scheduling.AddDefaultPolicy()
        Assert.Equal({"ScheduleDeadlineDays", "MaxShiftSize", "MinShiftSize", "MaxShiftGap"}, scheduling.Rules.Select(Function(r) r.Key).ToArray())
        Assert.Equal({RuleImpact.Error, RuleImpact.Warn, RuleImpact.Warn, RuleImpact.Warn}, scheduling.Rules.Select(Function(r) r.Impact).ToArray())
        Assert.All(scheduling.Rules, Sub(r) Assert.Equal(scheduling.Key, r.ParentKey))
        Dim again As New SchedulingSettingsRuleGroup
        again.AddDefaultPolicy()
        ' Adding a second set of defaults leaves four rules, so the duplicates are not added.
        scheduling.Rules.AddRange(again.Rules.ToList())
        Assert.Equal(4, scheduling.Rules.Count)

        Dim stored As New LabourRulesetBase With {.RuleModule = RuleModule.Labour}
        stored.RuleGroups.Add(New CommonRuleGroup With {.Name = "Old name"})
        ' The stored Common group ends up named as configured. The missing groups are appended
        ' with the stored ruleset as their Parent.
        RuleFactory.EnsureRulesetContainsAllConfiguredGroups(stored)
        Assert.Equal({"Common", "Scheduling", "NoDawnStart"}, Names(stored.RuleGroups))
        Assert.Same(stored, stored.RuleGroups("NoDawnStart").Parent)
    End Sub

End Class
