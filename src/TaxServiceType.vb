' Tax enum whose values 0 to 4 share their numbers with the first five PosServiceType members, and
' whose default Tax uses 9, the number of AllNotUsed there.
Imports RENVATEC.Utilities

Partial Public Class MxEnums

    Public Enum TaxServiceType
        <EnumDescription("Take Out Tax")> _
        TaxTakeOut = 0
        <EnumDescription("Pickup Tax")> _
                TaxPickUp = 1
        <EnumDescription("Delivery Tax")> _
                TaxDelivery = 2
        <EnumDescription("Eat In Tax")> _
                TaxEatIn = 3
        <EnumDescription("Drive Thru Tax")> _
                TaxDriveThru = 4
        <EnumDescription("Default Tax")> _
        Tax = 9
    End Enum

End Class
