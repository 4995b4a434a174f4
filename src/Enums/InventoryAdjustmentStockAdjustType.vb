Namespace Enums
''' <summary>
''' No zero member, so the type's default value is not a valid adjustment type.
''' </summary>
Public Enum InventoryAdjustmentStockAdjustType As Short
    <RENVATEC.Utilities.EnumDescription("Giveaway")> Giveaway = 1
    <RENVATEC.Utilities.EnumDescription("TRX_SAMPLING_TYPE")> Sample = 2
    <RENVATEC.Utilities.EnumDescription("TRX_SPOILAGE_TYPE")> Waste = 3
End Enum
End Namespace
