' Builds rule objects by reflection from the application's configuration sections, with the
' section chosen by RuleModule. Most public methods first look up the section through
' GetRuleConfigurationSection. CreateActiveRuleset and ActiveAnalyserType then go through the
' active ruleset name and GetRulesetConfig. GetRuleGroupTypes and
' EnsureRulesetContainsAllConfiguredGroups instead read the section's ActiveRuleset element.
' CreateRuleset instantiates the configured ruleset type and fills it with groups made by
' CreateRuleGroup. EnsureRulesetContainsAllConfiguredGroups brings a ruleset made earlier up to
' date with the current group configuration.
Imports Brinofen.Configuration.Rules
Imports System.Configuration

Namespace BaseSystem.Rules
    Public Class RuleFactory

        ''' <summary>
        ''' Checks only that an analyser type is configured and fails early with a configuration
        ''' error if not, then hands the type to the Type overload.
        ''' </summary>
        Public Shared Function CreateLabourAnalyser(ByVal configElement As RulesetConfigurationElement) As Labour.ILabourAnalyser
            If configElement.LabourAnalyserType Is Nothing Then Throw New ConfigurationErrorsException("There is no LabourAnalyser type defined.")
            Return CreateLabourAnalyser(configElement.LabourAnalyserType)
        End Function

        ''' <summary>
        ''' Type.GetType needs an assembly-qualified name unless the type is in the calling assembly
        ''' or mscorlib; a name it cannot resolve gives Nothing, which Activator.CreateInstance
        ''' rejects with ArgumentNullException.
        ''' </summary>
        Public Shared Function CreateLabourAnalyser(ByVal analyserType As String) As Labour.ILabourAnalyser
            Return CreateLabourAnalyser(Type.GetType(analyserType))
        End Function

        ''' <summary>
        ''' The type needs a public parameterless constructor, and the new instance is converted to
        ''' ILabourAnalyser on return, so a type that does not implement it fails with an invalid
        ''' cast.
        ''' </summary>
        Public Shared Function CreateLabourAnalyser(ByVal analyserType As Type) As Labour.ILabourAnalyser
            Return Activator.CreateInstance(analyserType)
        End Function

        ''' <summary>
        ''' Any module that no Case lists gives Nothing. The other methods in this class use the
        ''' section without checking it, so only listed modules may be passed to them.
        ''' </summary>
        Public Shared Function GetRuleConfigurationSection(ByVal ruleModule As RuleModule) As RuleConfigurationSection
            Dim rcs As RuleConfigurationSection = Nothing
            Select Case ruleModule
                Case RuleModule.Labour : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Labour.LabourConfigurationSection)()
                Case RuleModule.Inventory : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.InventoryConfigurationSection)()
                Case RuleModule.Loyalty : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Loyalty.LoyaltyConfigurationSection)()
                Case RuleModule.Cash : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Cash.CashConfigurationSection)()
                Case RuleModule.Export : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Export.ExportConfigurationSection)()

                Case RuleModule.DLPSProductValues : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.ProductValuesRuleConfigurationSection)()
                Case RuleModule.DLPSBatchText : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.ProductBatchTextRuleConfigurationSection)()
                Case RuleModule.DLPSInterval : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.IntervalRuleConfigurationSection)()
                Case RuleModule.DLPSItemMapping : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.ProductItemMappingRuleConfigurationSection)()
                Case RuleModule.DLPSMealPeriods : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.MealPeriodsRuleConfigurationSection)()
                Case RuleModule.DLPSProductionMealPeriods : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.ProductionMealPeriodsRuleConfigurationSection)()
                Case RuleModule.DLPSPreAssemblyValues : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.PreAssemblyValuesRuleConfigurationSection)()
                Case RuleModule.DLPSRoutes : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.RoutesRuleConfigurationSection)()
                Case RuleModule.DLPSRouteMapping : rcs = Brinofen.Configuration.ConfigurationHelper.GetSection(Of Brinofen.Configuration.Inventory.RouteMappingsRuleConfigurationSection)()
            End Select
            Return rcs
        End Function

        ''' <summary>
        ''' Two checks run before anything is built: an empty active ruleset name raises a
        ''' configuration error here, and a name with no matching ruleset element raises one in
        ''' GetRulesetConfig.
        ''' </summary>
        Public Shared Function CreateActiveRuleset(ByVal ruleModule As RuleModule) As ILabourRuleset
            Dim rcs As RuleConfigurationSection = GetRuleConfigurationSection(ruleModule)
            If String.IsNullOrEmpty(rcs.ActiveRulesetName) Then Throw New ConfigurationErrorsException("There is no ActiveRuleset defined.")
            Return CreateRuleset(ruleModule, GetRulesetConfig(ruleModule, rcs.ActiveRulesetName))
        End Function

        ''' <summary>
        ''' Goes through the same checks as CreateActiveRuleset, but only resolves the configured
        ''' analyser type's full name and creates no objects.
        ''' </summary>
        Public Shared Function ActiveAnalyserType(ByVal ruleModule As RuleModule) As String
            Dim rcs As RuleConfigurationSection = GetRuleConfigurationSection(ruleModule)
            If String.IsNullOrEmpty(rcs.ActiveRulesetName) Then Throw New ConfigurationErrorsException("There is no ActiveRuleset defined.")
            Return GetRulesetConfig(ruleModule, rcs.ActiveRulesetName).LabourAnalyserType.FullName
        End Function

        Public Shared Function CreateRuleset(ByVal ruleModule As RuleModule, ByVal configElement As RulesetConfigurationElement) As ILabourRuleset
            Dim ruleset As ILabourRuleset = Nothing
            ruleset = Activator.CreateInstance(configElement.RulesetType)
            ' Groups are created in configuration order, and each one's Parent is set to the new
            ' ruleset before it joins the collection.
            For Each rgConfig As RuleGroupConfigurationElement In configElement.RuleGroups
                Dim rg = CreateRuleGroup(rgConfig)
                rg.Parent = ruleset
                ruleset.RuleGroups.Add(rg)
            Next
            ruleset.Name = configElement.Name
            ruleset.RuleModule = ruleModule
            ' This is an exact type comparison, so subclasses of LabourRulesetBase do not get an
            ' AnalyserType here.
            If ruleset.GetType Is GetType(LabourRulesetBase) Then
                CType(ruleset, LabourRulesetBase).AnalyserType = configElement.LabourAnalyserType.FullName
            End If
            Return ruleset
        End Function

        ''' <summary>
        ''' Copies the configured name, sequence and Client, Store and HeadOffice flags onto a new
        ''' instance of the configured group type, which needs a parameterless constructor. Parent
        ''' is left for the caller to set.
        ''' </summary>
        Public Shared Function CreateRuleGroup(ByVal rg As RuleGroupConfigurationElement) As RuleGroupBase
            Dim _result As RuleGroupBase = Activator.CreateInstance(rg.RuleGroupType)
            _result.Name = rg.Name
            _result.Sequence = rg.Sequence
            _result.IsClient = rg.Client
            _result.IsStore = rg.Store
            _result.IsHeadOffice = rg.HeadOffice
            Return _result
        End Function

        Public Shared Function GetRuleGroupTypes(ByVal ruleModule As RuleModule) As List(Of Type)
            Dim types As New List(Of Type)
            ' When the section has no active ruleset, the result is an empty list rather than
            ' Nothing; otherwise the types come in configuration order.
            Dim conf As RulesetConfigurationElement = GetRuleConfigurationSection(ruleModule).ActiveRuleset
            If Not conf Is Nothing Then
                For Each rg As RuleGroupConfigurationElement In conf.RuleGroups
                    types.Add(rg.RuleGroupType)
                Next
            End If
            Return types
        End Function

        ''' <summary>
        ''' A Nothing ruleset is ignored. Groups are matched to configuration entries by type only,
        ''' and groups held by the ruleset that are no longer configured stay in place.
        ''' </summary>
        Public Shared Sub EnsureRulesetContainsAllConfiguredGroups(ByVal rs As LabourRulesetBase)
            If Not rs Is Nothing Then
                Dim conf As RulesetConfigurationElement = GetRuleConfigurationSection(rs.RuleModule).ActiveRuleset
                If Not conf Is Nothing Then
                    For Each rgConfig As RuleGroupConfigurationElement In conf.RuleGroups
                        'Compare the config to the current RuleGroups
                        If rs.RuleGroups.FindByType(rgConfig.RuleGroupType) Is Nothing Then
                            'Add missing RuleGroups
                            Dim rg = CreateRuleGroup(rgConfig)
                            rg.Parent = rs
                            rs.RuleGroups.Add(rg)
                        Else
                            'Update RuleGroup if its name changed
                            Dim rg As RuleGroupBase = rs.RuleGroups.FindByType(rgConfig.RuleGroupType)
                            'the only param really compared is the name of the group (the type cant be changed via the conf)
                            If rg.Name <> rgConfig.Name Then
                                'Remove the group first because of the cached key used internally which is affected by name changes
                                rs.RuleGroups.Remove(rg)
                                rg.Name = rgConfig.Name
                                rs.RuleGroups.Add(rg)
                            End If
                        End If
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Turns an unknown ruleset name into a ConfigurationErrorsException that names it, so
        ''' callers never receive a missing element.
        ''' </summary>
        Private Shared Function GetRulesetConfig(ByVal ruleModule As RuleModule, ByVal name As String) As RulesetConfigurationElement
            Dim rcs As RuleConfigurationSection = GetRuleConfigurationSection(ruleModule)
            If Not rcs.Rulesets.ContainsName(name) Then Throw New ConfigurationErrorsException(String.Format("The ruleSet named ""{0}"" is not defined.", name))
            Return rcs.Rulesets(name)
        End Function

        ''' <summary>
        ''' The section's Version must hold an integer; otherwise Integer.Parse throws and no value
        ''' is returned.
        ''' </summary>
        Public Shared Function LabourVersion(ByVal ruleModule As RuleModule) As Integer
            Dim rcs As RuleConfigurationSection = GetRuleConfigurationSection(ruleModule)
            Return Integer.Parse(rcs.Version)
        End Function

    End Class

End Namespace
