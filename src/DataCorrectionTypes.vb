''' <summary>
''' Names two sales corrections with implicit values: ReverseSale is 0 and InjectSale is 1.
''' </summary>
Public Enum DataCorrectionTypes
    ReverseSale
    InjectSale
End Enum
