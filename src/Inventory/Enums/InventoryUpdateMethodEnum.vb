' Inventory updates come from sales (0, the default) or from production (1).
Namespace Inventory.Enums
Public Enum InventoryUpdateMethodEnum
    Sales
    Production
End Enum
End Namespace
