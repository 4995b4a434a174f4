Namespace BaseSystem.Rules
''' <summary>
''' None is zero, so an unassigned impact means no impact.
''' </summary>
Public Enum RuleImpact
    <RENVATEC.Utilities.EnumDescription("No Impact")> None = 0
    <RENVATEC.Utilities.EnumDescription("Warn")> Warn = 1
    <RENVATEC.Utilities.EnumDescription("Error")> [Error] = 2
End Enum


''' <summary>
''' Enum to specify whether a threshold is relating to a percent of cost (i.e. such as labour) or revenue or an absolute value 
''' (such as gross profit or EBITDA)
''' </summary>
Public Enum ThresholdUnit
    ''' <summary>
    ''' Absolute is zero by position, so the default unit is Absolute.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("Value")> Absolute
    <RENVATEC.Utilities.EnumDescription("Percent")> Percent
End Enum
End Namespace
