Imports Brinofen.Configuration.Rules

' The rule sections of each module (see RuleConfiguration.vb for their shape and names).

Namespace Global.Brinofen.Configuration.Labour
    ''' <summary>
    ''' LabourConfigurationSection adds nothing to RuleConfigurationSection. It exists so
    ''' ConfigurationHelper.GetSection can derive the element name from the type name: drop the
    ''' suffix and lower the first letter, which gives labour.
    ''' </summary>
    Public Class LabourConfigurationSection
        Inherits RuleConfigurationSection
    End Class
End Namespace

Namespace Global.Brinofen.Configuration.Loyalty
    ''' <summary>
    ''' Renaming any class in this file changes the element that GetSection reads. Loyalty becomes
    ''' loyalty.
    ''' </summary>
    Public Class LoyaltyConfigurationSection
        Inherits RuleConfigurationSection
    End Class
End Namespace

Namespace Global.Brinofen.Configuration.Cash
    Public Class CashConfigurationSection
        Inherits RuleConfigurationSection
    End Class
End Namespace

Namespace Global.Brinofen.Configuration.Export
    ''' <summary>
    ''' The configSections entry names each of these types with its namespace and assembly. Moving a
    ''' class to another namespace therefore also needs the .config entry changed.
    ''' </summary>
    Public Class ExportConfigurationSection
        Inherits RuleConfigurationSection
    End Class
End Namespace

Namespace Global.Brinofen.Configuration.Inventory
    Public Class InventoryConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    ''' <summary>
    ''' The Rule part of this name survives the suffix removal, so the section is read from
    ''' productValuesRule, not productValues.
    ''' </summary>
    Public Class ProductValuesRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    Public Class ProductBatchTextRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    Public Class IntervalRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    Public Class ProductItemMappingRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    Public Class MealPeriodsRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    ''' <summary>
    ''' ProductionMealPeriodsRuleConfigurationSection and MealPeriodsRuleConfigurationSection derive
    ''' two distinct element names.
    ''' </summary>
    Public Class ProductionMealPeriodsRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    Public Class PreAssemblyValuesRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    Public Class RoutesRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class

    Public Class RouteMappingsRuleConfigurationSection
        Inherits RuleConfigurationSection
    End Class
End Namespace
