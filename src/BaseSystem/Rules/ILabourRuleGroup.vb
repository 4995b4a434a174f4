' Declares a labour rule group's name, sequence number, override flag, and client, store and
' head-office flags.
Namespace BaseSystem.Rules
Public Interface ILabourRuleGroup
    Property Name() As String
    Property IsOverride() As Boolean
    Property Sequence() As Integer
    Property IsClient() As Boolean
    Property IsStore() As Boolean
    Property IsHeadOffice() As Boolean
End Interface
End Namespace
