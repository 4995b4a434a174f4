' Collects shared enums for parameters, sorting, entity tiers, list change state, counts,
' passwords, cash float and safe movements, offline sync, database actions, stock adjustments,
' register floats and units of measure. Some members carry descriptions for display.
Imports RENVATEC.Utilities
''' <summary>
''' Values are explicit from 0 to 17, with none repeated.
''' </summary>
Public Enum ParameterType
    CalendarDay = 0
    EndDate = 1
    EntityID = 2
    StartDate = 3
    StoreNumber = 4
    VendorID = 5
    EntityLocalTime = 6
    HighWatermark = 7
    UpdateHighWatermark = 8
    'Also used by xslt export
    XSLTManagerID = 9
    EntityOwnershipID = 10
    ExportEntityId = 11
    AccSystemID = 12
    IntegerKey = 13  ' key value for drill thought
    LongKey = 14 ' key value for drill thought
    ' These Entity ids represent the child Entities for PollPOS
    EntityIDs = 15 ' used to pass multiple entity ids
    StringKey = 16 ' key value for drill thought
    XsltExportTaskId = 17 ' XsltExportTaskId
End Enum

''' <summary>
''' ASC is 1, so a zero SortDirection names no member.
''' </summary>
Public Enum SortDirection
    <EnumDescription("Ascending")> ASC = 1
    <EnumDescription("Descending")> DESC = 2
End Enum

Public Enum EntityType
    None = 0
    Corporate = 1
    Principal = 2
    Master = 3
    Store = 4
End Enum

''' <summary>
''' Unchanged is 0 and is the type's default.
''' </summary>
Public Enum ListObjectState
    Unchanged = 0
    Added = 1
    Edited = 2
    Deleted = 3
End Enum

''' <summary>
''' Monthly (4) is listed before Periodic (3); the values are explicit, so line order does not
''' affect them.
''' </summary>
Public Enum CountType
    <EnumDescription("Spot Check")> SpotCheck = 0
    <EnumDescription("Daily")> Daily = 1
    <EnumDescription("Weekly")> Weekly = 2
    <EnumDescription("Monthly")> Monthly = 4
    <EnumDescription("Periodic")> Periodic = 3
    <EnumDescription("Custom 1")> Custom1 = 5
    <EnumDescription("Custom 2")> Custom2 = 6
    <EnumDescription("Custom 3")> Custom3 = 7
End Enum

''' <summary>
''' The only member is Sha256, at 3; no member takes 0, 1 or 2.
''' </summary>
Public Enum PasswordVersion
    Sha256 = 3
End Enum

''' <summary>
''' CharityDonation is 11 here but 8 in SafeCountType, so values do not carry over between the two
''' enums.
''' </summary>
Public Enum FloatMovementType
    FloatCountMorning = 1
    FloatCountChangeOver = 2
    FloatCountNight = 3
    Banking = 4
    ChangeReceived = 5
    CashOverShort = 6
    RegisterTopup = 7
    ManualAdjustment = 8
    OfflineAdjustment = 9
    RegisterSkim = 10
    CharityDonation = 11
    ChangeReceivedAdjustment = 12
End Enum

Public Enum SafeCountType
    Morning = 1
    ChangeOver = 2
    Night = 3
    SecondChangeOver = 4
    ChangeSwap = 5
    ChangeReceive = 6
    ChangeRebank = 7
    CharityDonation = 8
End Enum

''' <summary>
''' Implicit values run from SafeCount at 0 to AuditMessage at 8.
''' </summary>
Public Enum OfflineSyncType
    SafeCount = 0
    StartingFloatCount
    Banking
    Cashup
    CashReconcilliation
    ChangeRebank
    ChangeReceived
    UserUpdate
    AuditMessage
End Enum

''' <summary>
''' IDatabaseRecordAction holds this type. Unknown is 0, then Add 1, Update 2 and Delete 3.
''' </summary>
Public Enum DatabaseActionResultType
    <EnumDescription("Unknown")> Unknown = 0
    <EnumDescription("Add")> Add
    <EnumDescription("Update")> Update
    <EnumDescription("Delete")> Delete
End Enum

''' <summary>
''' Implicit values run from Purchase at 0 to Missing at 9; Damaged and Missing carry no
''' description.
''' </summary>
Public Enum StockAdjustmentType

    <EnumDescription("Purchase")> Purchase
    <EnumDescription("Purchase Return")> PurchaseReturn
    <EnumDescription("Inventory Waste")> InventoryWaste
    <EnumDescription("Finished Waste")> FinishedWaste
    <EnumDescription("Internal Use")> InternalUse
    <EnumDescription("Production")> Production
    <EnumDescription("Sampling")> Sampling
    <EnumDescription("Inventory Sampling")> InventorySampling
    Damaged
    Missing
    ' The names the adjustment import uses for the kinds above. Enum.GetName may answer a value with either name, so
    ' each carries its kind's description.
    <EnumDescription("Inventory Waste")> NewWasteItem = InventoryWaste
    <EnumDescription("Finished Waste")> NewWasteSalesItem = FinishedWaste
    <EnumDescription("Inventory Sampling")> AddSampleItem = InventorySampling
    <EnumDescription("Sampling")> AddSampleSalesItem = Sampling
    <EnumDescription("Production")> AddProduction = Production

End Enum

''' <summary>
''' Short-backed, running from StartingFloatCount at 1 to RegisterSkim at 7.
''' </summary>
Public Enum RegisterFloatMovementType As Short
    StartingFloatCount = 1
    ClosingFloatCount
    CashOverShort
    RegisterTopup
    ManualAdjustment
    OfflineAdjustment
    RegisterSkim
End Enum

''' <summary>
''' Implicit values follow line order, not the digits in the names: StockTakeUnit2 is 4,
''' StockTakeUnit4 is 5 and ProductionUnit is 6.
''' </summary>
Public Enum UOMUnit
    InventoryUnit
    PurchaseUnit
    StockTakeUnit1
    ReportingUnit
    StockTakeUnit2
    StockTakeUnit4
    ProductionUnit
End Enum
