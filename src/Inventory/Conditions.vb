' Comparison conditions run from EqualTo at 1 to GreaterThanOrEqualTo at 5. This numbering differs
' from FilterOperatorType, where EqualTo is 5.
Namespace Inventory
Public Enum Conditions
    <RENVATEC.Utilities.EnumDescription("Equals")> EqualTo = 1
    <RENVATEC.Utilities.EnumDescription("Less Than")> LessThan
    <RENVATEC.Utilities.EnumDescription("Greater Than")> GreaterThan
    <RENVATEC.Utilities.EnumDescription("Less Than or Equal To")> LessThanOrEqualTo
    <RENVATEC.Utilities.EnumDescription("Greater Than or Equal To")> GreaterThanOrEqualTo
End Enum
End Namespace
