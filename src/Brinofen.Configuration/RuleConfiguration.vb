' The rules of a module, read from the application's .config file (RuleFactory builds rulesets from them). For example:
'
'   <configSections>
'     <section name="labour" type="Brinofen.Configuration.Labour.LabourConfigurationSection, Brinofen.BusinessObjects" />
'   </configSections>
'   <labour activeRuleset="Standard" version="1">
'     <rulesets>
'       <add name="Standard" type="Brinofen.BusinessObjects.BaseSystem.Rules.LabourRulesetBase, Brinofen.BusinessObjects"
'            labourAnalyserType="Brinofen.BusinessObjects.Labour.BaseLabourAnalyser, Brinofen.BusinessObjects">
'         <ruleGroups>
'           <add name="Common" type="Brinofen.BusinessObjects.Labour.CommonRuleGroup, Brinofen.BusinessObjects"
'                sequence="1" client="true" store="true" headOffice="true" />
'         </ruleGroups>
'       </add>
'     </rulesets>
'   </labour>
'
' The other modules' sections have the same shape under their own names (see ConfigurationHelper.GetSection): inventory,
' loyalty, cash, export, productValuesRule, productBatchTextRule, intervalRule, productItemMappingRule, mealPeriodsRule,
' productionMealPeriodsRule, preAssemblyValuesRule, routesRule, routeMappingsRule. Types are named with their assembly.
Imports System.ComponentModel
Imports System.Configuration

Namespace Global.Brinofen.Configuration.Rules

    ''' <summary>
    ''' Every property reads the section's indexer by the attribute's name string. The string in
    ''' each ConfigurationProperty attribute and the one passed to Me(...) must stay identical.
    ''' </summary>
    Public Class RuleConfigurationSection
        Inherits ConfigurationSection

        <ConfigurationProperty("activeRuleset")> _
        Public ReadOnly Property ActiveRulesetName() As String
            Get
                ' The attribute is optional, so the getter returns whatever value the
                ' configuration system holds when activeRuleset is omitted.
                Return CStr(Me("activeRuleset"))
            End Get
        End Property

        <ConfigurationProperty("version")> _
        Public ReadOnly Property Version() As String
            Get
                Return CStr(Me("version"))
            End Get
        End Property

        <ConfigurationProperty("rulesets")> _
        Public ReadOnly Property Rulesets() As RulesetConfigurationElementCollection
            Get
                Return CType(Me("rulesets"), RulesetConfigurationElementCollection)
            End Get
        End Property

        ''' <summary>
        ''' The ruleset named by activeRuleset; Nothing when there is none of that name.
        ''' </summary>
        Public ReadOnly Property ActiveRuleset() As RulesetConfigurationElement
            Get
                ' This returns Nothing when the name is empty or names no ruleset. For example,
                ' activeRuleset="Standard" with only a "Legacy" ruleset defined gives Nothing, so
                ' callers must check before use.
                If String.IsNullOrEmpty(ActiveRulesetName) OrElse Not Rulesets.ContainsName(ActiveRulesetName) Then Return Nothing
                Return Rulesets(ActiveRulesetName)
            End Get
        End Property

    End Class

    Public Class RulesetConfigurationElementCollection
        Inherits ConfigurationElementCollection

        ''' <summary>
        ''' The configuration system calls this once for each add element under rulesets while
        ''' parsing.
        ''' </summary>
        Protected Overrides Function CreateNewElement() As ConfigurationElement
            Return New RulesetConfigurationElement()
        End Function

        Protected Overrides Function GetElementKey(ByVal element As ConfigurationElement) As Object
            ' Rulesets are keyed by name, so ContainsName and the indexer look them up by the name
            ' attribute.
            Return CType(element, RulesetConfigurationElement).Name
        End Function

        Public Function ContainsName(ByVal name As String) As Boolean
            Return BaseGet(name) IsNot Nothing
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As RulesetConfigurationElement
            Get
                ' BaseGet gives Nothing for a name the collection lacks, so this indexer also
                ' returns Nothing then.
                Return CType(BaseGet(name), RulesetConfigurationElement)
            End Get
        End Property

    End Class

    Public Class RulesetConfigurationElement
        Inherits ConfigurationElement

        ''' <summary>
        ''' The name is required and is the key used by RulesetConfigurationElementCollection.
        ''' </summary>
        <ConfigurationProperty("name", IsRequired:=True, IsKey:=True)> _
        Public ReadOnly Property Name() As String
            Get
                Return CStr(Me("name"))
            End Get
        End Property

        ''' <summary>
        ''' TypeNameConverter turns the type string, which includes its assembly, into a Type. A
        ''' type that cannot be loaded makes reading the section fail rather than giving Nothing.
        ''' </summary>
        <ConfigurationProperty("type", IsRequired:=True), TypeConverter(GetType(TypeNameConverter))> _
        Public ReadOnly Property RulesetType() As Type
            Get
                Return CType(Me("type"), Type)
            End Get
        End Property

        ''' <summary>
        ''' Nothing when the ruleset names no analyser.
        ''' </summary>
        <ConfigurationProperty("labourAnalyserType"), TypeConverter(GetType(TypeNameConverter))> _
        Public ReadOnly Property LabourAnalyserType() As Type
            Get
                Return CType(Me("labourAnalyserType"), Type)
            End Get
        End Property

        <ConfigurationProperty("ruleGroups")> _
        Public ReadOnly Property RuleGroups() As RuleGroupConfigurationElementCollection
            Get
                Return CType(Me("ruleGroups"), RuleGroupConfigurationElementCollection)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Rule groups are keyed by name as well, and each group is built as a
    ''' RuleGroupConfigurationElement.
    ''' </summary>
    Public Class RuleGroupConfigurationElementCollection
        Inherits ConfigurationElementCollection

        Protected Overrides Function CreateNewElement() As ConfigurationElement
            Return New RuleGroupConfigurationElement()
        End Function

        Protected Overrides Function GetElementKey(ByVal element As ConfigurationElement) As Object
            Return CType(element, RuleGroupConfigurationElement).Name
        End Function

    End Class

    Public Class RuleGroupConfigurationElement
        Inherits ConfigurationElement

        <ConfigurationProperty("name", IsRequired:=True, IsKey:=True)> _
        Public ReadOnly Property Name() As String
            Get
                Return CStr(Me("name"))
            End Get
        End Property

        ''' <summary>
        ''' As with rulesets, the type string must include its assembly so TypeNameConverter can
        ''' load it.
        ''' </summary>
        <ConfigurationProperty("type", IsRequired:=True), TypeConverter(GetType(TypeNameConverter))> _
        Public ReadOnly Property RuleGroupType() As Type
            Get
                Return CType(Me("type"), Type)
            End Get
        End Property

        ''' <summary>
        ''' An omitted sequence reads as 0.
        ''' </summary>
        <ConfigurationProperty("sequence", DefaultValue:=0)> _
        Public ReadOnly Property Sequence() As Integer
            Get
                Return CInt(Me("sequence"))
            End Get
        End Property

        ''' <summary>
        ''' Client, Store and HeadOffice each default to False. A group that sets none of them reads
        ''' as off for all three, while the example group with all three true is on everywhere.
        ''' </summary>
        <ConfigurationProperty("client", DefaultValue:=False)> _
        Public ReadOnly Property Client() As Boolean
            Get
                Return CBool(Me("client"))
            End Get
        End Property

        <ConfigurationProperty("store", DefaultValue:=False)> _
        Public ReadOnly Property Store() As Boolean
            Get
                Return CBool(Me("store"))
            End Get
        End Property

        <ConfigurationProperty("headOffice", DefaultValue:=False)> _
        Public ReadOnly Property HeadOffice() As Boolean
            Get
                Return CBool(Me("headOffice"))
            End Get
        End Property

    End Class

End Namespace
