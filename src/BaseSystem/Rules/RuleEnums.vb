' Defines the level a ruleset sits at and the module a rule belongs to. RulesetLevel uses implicit
' values, while RuleModule pins each value and gives it a display description.
Namespace BaseSystem.Rules
''' <summary>
''' Implicit values are Employee 0, Entity 1, Zone 2, NamedRuleSet 3 and Global 4, so inserting a
''' member shifts every later value.
''' </summary>
Public Enum RulesetLevel
    Employee
    Entity
    Zone
    NamedRuleSet
    [Global]
End Enum

''' <summary>
''' Values start at 1, so a zero RuleModule names no member.
''' </summary>
Public Enum RuleModule As Integer
    <RENVATEC.Utilities.EnumDescription("Labour")> Labour = 1
    <RENVATEC.Utilities.EnumDescription("Inventory")> Inventory = 2
    <RENVATEC.Utilities.EnumDescription("Loyalty")> Loyalty = 3
    <RENVATEC.Utilities.EnumDescription("Cash")> Cash = 4
    <RENVATEC.Utilities.EnumDescription("Export")> Export = 5
    ''' <summary>
    ''' From here on the descriptions begin with DLPS and do not always echo the member name;
    ''' DLPSProductValues, for example, shows as DLPS Inventory Item Mappings.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("DLPS Inventory Item Mappings")> DLPSProductValues = 6
    <RENVATEC.Utilities.EnumDescription("DLPS Production Item Mappings")> DLPSItemMapping = 7
    <RENVATEC.Utilities.EnumDescription("DLPS Batch Size Text Matrix")> DLPSBatchText = 8
    <RENVATEC.Utilities.EnumDescription("DLPS Meal Periods")> DLPSMealPeriods = 9
    <RENVATEC.Utilities.EnumDescription("DLPS Production Meal Periods")> DLPSProductionMealPeriods = 10
    <RENVATEC.Utilities.EnumDescription("DLPS Intervals")> DLPSInterval = 11
    <RENVATEC.Utilities.EnumDescription("DLPS Max In Chutes")> DLPSPreAssemblyValues = 12
    <RENVATEC.Utilities.EnumDescription("DLPS Routes")> DLPSRoutes = 13
    <RENVATEC.Utilities.EnumDescription("DLPS Route Mappings")> DLPSRouteMapping = 14

End Enum
End Namespace
