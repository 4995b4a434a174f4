' Byte-backed choice to compare amount and quantity (0, the default), amount only, or quantity
' only.
Namespace DataValidation
Public Enum ValidationDetailTypeMethod As Byte
    AmountAndQuantity = 0
    AmountOnly
    QuantityOnly
End Enum
End NameSpace
