Imports Brinofen.Common.Domain
Imports Brinofen.BusinessObjects.Labour

Namespace BaseSystem.Rules
Public Interface ILabourRuleset

#Region "Properties"
    Property RuleModule As RuleModule
    ''' <summary>
    ''' All three links are nullable, so a ruleset may be tied to none of them.
    ''' </summary>
    Property EmployeeId As Long?
    Property EntityId As Long?
    Property ZoneId As Integer?
    ''' <summary>
    ''' If not linked to an employee, entity or zone then the rules will be contained within a name ruleset
    ''' </summary>
    Property LabourRulesetId As Integer?
    Property Name As String

    ReadOnly Property Level As RulesetLevel

    ''' <summary>
    ''' A record of all the possible rules for this type
    ''' </summary>
    ReadOnly Property RuleGroups As RuleGroupCollection

    ReadOnly Property Analyser() As ILabourAnalyser

    ReadOnly Property CacheKey As String

#End Region

#Region "Methods"
    ''' <summary>
    ''' Constrained to Brinofen.Common.Domain.IValidatable, a different interface from the
    ''' IValidatable declared alongside IImportable.
    ''' </summary>
    Function Validate(Of T As {Brinofen.Common.Domain.IValidatable})(ByVal subject As T) As Boolean
    Function ValidateByName(Of T As {Brinofen.Common.Domain.IValidatable})(ByVal subject As T, ByVal validateName As String) As Boolean

#End Region


End Interface
End Namespace
