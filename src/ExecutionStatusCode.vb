' Enumerates result codes with display descriptions, numbered implicitly from NoCode at 0 to
' AccessDenied at 14, so any stored integer depends on line order.
Imports RENVATEC.Utilities
Public Enum ExecutionStatusCode
    <EnumDescription("No Code")> NoCode = 0
    <EnumDescription("Success")> Success
    <EnumDescription("General Error")> GeneralError
    <EnumDescription("Unknown Action")> UnknownAction
    <EnumDescription("Database Issue")> DatabaseIssue
    <EnumDescription("Unchanged")> Unchanged
    ''' <summary>
    ''' OrderPromoted is 6, and its description is just Promoted.
    ''' </summary>
    <EnumDescription("Promoted")> OrderPromoted
    <EnumDescription("Order Detail Promoted")> OrderDetailPromoted
    <EnumDescription("Production Order Generated")> ProductionOrderGenerated
    <EnumDescription("Purchase Order Generated")> PurchaseOrderGenerated
    <EnumDescription("Order Generation Failed")> OrderGenerationFailed
    <EnumDescription("Purchase Order Updated")> PurchaseOrderUpdated
    <EnumDescription("Rejected")> Rejected
    <EnumDescription("Produced")> Produced
    ''' <summary>
    ''' Adding a member above this line renumbers every later code, including AccessDenied.
    ''' </summary>
    <EnumDescription("Access Denied")> AccessDenied
End Enum
