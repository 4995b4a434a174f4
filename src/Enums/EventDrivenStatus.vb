' Defines Short-backed status and key-type codes for event-driven processing, plus a loyalty
' review period enum declared outside the Enums namespace.
Namespace Enums
Public Enum EventDrivenStatus As Short
    ''' <summary>
    ''' Waiting is -1, so a default zero value reads as Processing, not Waiting.
    ''' </summary>
    Waiting = -1
    Processing = 0
    Success = 1
    Failure = 2
End Enum

''' <summary>
''' Undefined is 0, the default; the key types run 1 to 17 with no gaps.
''' </summary>
Public Enum EventDrivenKeyType As Short
    Undefined = 0
    ForecastId = 1
    TransactionStockCountLocationId = 2
    SupplyOrderNumber = 3
    ClerkId = 4
    ShiftNumber = 5
    TransactionTransferId = 6
    TransferStatus = 7
    SalesOrderNumber = 8
    TransactionStockAdjustId = 9
    EventProfileTagId = 10
    Status = 11
    StoreMirrorIntervalId = 12
    SalesItemMirrorIntervalId = 13
    SalesItemMirrorIntervalAction = 14
    ConfigurableListOptionType = 15
    OffsiteSalesLocationId = 16
    StoreName = 17
End Enum
End Namespace

''' <summary>
''' This enum sits outside Namespace Enums. Values step by ten from Month at 10 to
''' AnnuallyOnAnniversary at 70, and none is 0.
''' </summary>
Public Enum LoyaltyReviewPeriod As Integer
    <RENVATEC.Utilities.EnumDescription("Month")> Month = 10
    <RENVATEC.Utilities.EnumDescription("Week")> Week = 20
    <RENVATEC.Utilities.EnumDescription("Day")> Day = 30
    <RENVATEC.Utilities.EnumDescription("Defined Quarters")> DefinedQuarter = 40
    <RENVATEC.Utilities.EnumDescription("Monthly (On Day)")> MonthlyOnDay = 50
    <RENVATEC.Utilities.EnumDescription("Annually (On Date)")> AnnuallyOnDate = 60
    <RENVATEC.Utilities.EnumDescription("Annually (On Anniversary)")> AnnuallyOnAnniversary = 70
End Enum
