' Lists the Short-backed event types that event-driven processing can raise, each with a display
' description. The first eighteen members take implicit values and the rest are pinned explicitly,
' which leaves gaps in the numbering.
Namespace Enums
Public Enum EventDrivenType As Short
    ''' <summary>
    ''' None is 0, and each member through InventoryTransferReceived counts up by one from here.
    ''' Inserting a member among them renumbers every later one in that run.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("None")> None = 0
    ''' <summary>
    ''' PosDayClose is 1, PosDayOpen 2, BankingClose 3 and LabourPeriodClose 4.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("POS Day Close")> PosDayClose
    <RENVATEC.Utilities.EnumDescription("POS Day Open")> PosDayOpen
    <RENVATEC.Utilities.EnumDescription("Banking Close")> BankingClose
    <RENVATEC.Utilities.EnumDescription("Labour Period Close")> LabourPeriodClose
    <RENVATEC.Utilities.EnumDescription("Customer Save")> CustomerSave
    <RENVATEC.Utilities.EnumDescription("Data Changed")> DataChanged
    <RENVATEC.Utilities.EnumDescription("Entity Ownership Export")> EntityOwnershipExport
    ''' <summary>
    ''' StockCountApplied is 8; the five variants below take 9 to 13 in the order Monthly, Periodic,
    ''' Weekly, Daily, SpotCheck.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("Stock Count Applied")> StockCountApplied
    <RENVATEC.Utilities.EnumDescription("Monthly Stock Count Applied")> MonthlyStockCountApplied
    <RENVATEC.Utilities.EnumDescription("Periodic Stock Count Applied")> PeriodicStockCountApplied
    <RENVATEC.Utilities.EnumDescription("Weekly Stock Count Applied")> WeeklyStockCountApplied
    <RENVATEC.Utilities.EnumDescription("Daily Stock Count Applied")> DailyStockCountApplied
    <RENVATEC.Utilities.EnumDescription("Spot Check Stock Count Applied")> SpotCheckStockCountApplied
    <RENVATEC.Utilities.EnumDescription("Order Publish")> OrderPublish
    <RENVATEC.Utilities.EnumDescription("Cash Deposit Added After Banking Close Authorized")> CashDepositAddedAfterBankingCloseAuthorized
    <RENVATEC.Utilities.EnumDescription("Inventory Transfer Sent")> InventoryTransferSent
    ''' <summary>
    ''' InventoryTransferReceived is 17, the last implicit value.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("Inventory Transfer Received")> InventoryTransferReceived
    ''' <summary>
    ''' Pinned at 29, so no member of this enum takes 18 to 28.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("Forecast Modified")> ForecastModified = 29
    ''' <summary>
    ''' Jumps to 37, so 30 to 36 are unused here; from 37 the values run without gaps to 57.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("Electronic Order Sent")> ElectronicOrderSent = 37
    <RENVATEC.Utilities.EnumDescription("Safety Stock Updated")> SafetyStockUpdated = 38
    <RENVATEC.Utilities.EnumDescription("Safety Stock Updated by Vendor")> SafetyStockUpdatedByVendor = 39
    <RENVATEC.Utilities.EnumDescription("Scheduled Purchase Order Created")> ScheduledPurchaseOrderCreated = 40
    <RENVATEC.Utilities.EnumDescription("Inventory Adjustment is applied")> InventoryAdjustmentApplied = 41
    <RENVATEC.Utilities.EnumDescription("ASN Imported with Delivery Date")> AsnImportedWithDeliveryDate = 42
    <RENVATEC.Utilities.EnumDescription("DLPS Calculated")> DlpsCalculated = 43
    ''' <summary>
    ''' The member is SupplyOrderCreated but its description reads Order Submitted, so code keyed on
    ''' the name and text keyed on the description show different words.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("Order Submitted")> SupplyOrderCreated = 44
    <RENVATEC.Utilities.EnumDescription("SupplyOrderReceived ChangeApplyDate CorrectReceive")> SupplyOrderReceivedChangeApplyDateCorrectReceive = 45
    <RENVATEC.Utilities.EnumDescription("Forecast Event Modified")> ForecastEventModified = 46
    <RENVATEC.Utilities.EnumDescription("Forecast Store Mirror Created or Canceled")> StoreMirrorCreatedOrCanceled = 47
    <RENVATEC.Utilities.EnumDescription("Forecast Sales Item Mirror Created, Updated or Canceled")> SalesItemMirrorCreatedUpdatedOrCanceled = 48
    <RENVATEC.Utilities.EnumDescription("Forecast Manager Adjustment Export Service Run")> ForecastManagerAdjustmentExportServiceRun = 49
    <RENVATEC.Utilities.EnumDescription("Forecast Manager Sales Adjustment Export Service Run")> ForecastManagerSalesItemAdjustmentExportServiceRun = 50
    ''' <summary>
    ''' The description mentions an export service run, while the member name does not.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("Impacting Event Added To Day Export Service Run")> ImpactingEventAddedToDay = 51
    <RENVATEC.Utilities.EnumDescription("Vendor Item Assignment Rules Changed")> VendorItemRulesChanged = 52
    <RENVATEC.Utilities.EnumDescription("Reintroduce Discontinued Items")> ReintroduceDiscontinuedItems = 53
    <RENVATEC.Utilities.EnumDescription("Offsite Sales Location Updated Export Service Run")> OffsiteSalesLocationUpdated = 54
    ''' <summary>
    ''' SupplyOrderCancelled is 55 and displays as Order Cancelled.
    ''' </summary>
    <RENVATEC.Utilities.EnumDescription("Order Cancelled")> SupplyOrderCancelled = 55
    <RENVATEC.Utilities.EnumDescription("Food Donation Adjustment Applied")> FoodDonationAdjustmentApplied = 56
    <RENVATEC.Utilities.EnumDescription("Mark End Of Month")> MarkEndOfMonth = 57
End Enum
End Namespace
