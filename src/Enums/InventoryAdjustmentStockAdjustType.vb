Namespace Enums
''' <summary>
''' Adjustment, a plain stock adjustment, is the zero member: the type's default and the mobile header's fallback.
''' </summary>
Public Enum InventoryAdjustmentStockAdjustType As Short
    <RENVATEC.Utilities.EnumDescription("Adjustment")> Adjustment = 0
    <RENVATEC.Utilities.EnumDescription("Giveaway")> Giveaway = 1
    <RENVATEC.Utilities.EnumDescription("TRX_SAMPLING_TYPE")> Sample = 2
    <RENVATEC.Utilities.EnumDescription("TRX_SPOILAGE_TYPE")> Waste = 3
End Enum
End Namespace
