' Enum of service modes whose numbers are fixed by explicit values, each member carrying an
' EnumDescription label that can differ from its name, such as CarryTakeout labelled "Take out".
Imports RENVATEC.Utilities

Partial Public Class MxEnums

    Public Enum PosServiceType
        'Mirrors code in MMS MxEnumerators in RENVATEC.Utilities. This allows us to cast
        'from BO to the utilities Enum
        <EnumDescription("Take out")> CarryTakeout = 0
        <EnumDescription("Pickup")> Pickup = 1
        <EnumDescription("Delivery")> Delivery = 2
        <EnumDescription("Eat In")> TableEatIn = 3
        <EnumDescription("Drive Thru")> DriveThru = 4
        <EnumDescription("Catering")> Catering = 5
        <EnumDescription("Online Pickup")> OnlinePickup = 6
        <EnumDescription("Online Delivery")> OnlineDelivery = 7
        ''' <summary>
        ''' The number 8 is skipped, so casting 8 to this enum yields a value with no named member;
        ''' 9 is the next defined value.
        ''' </summary>
        <EnumDescription("All")> AllNotUsed = 9
        ''' <summary>
        ''' Values resume at 10 after AllNotUsed and run without further gaps up to 37.
        ''' </summary>
        <EnumDescription("Kiosk Dine In")> KioskDineIn = 10
        <EnumDescription("Kiosk Take Out")> KioskTakeOut = 11
        <EnumDescription("Full Service")> FullService = 12
        <EnumDescription("Alt Tax Jurisdiction")> AltTaxJurisdiction = 13
        <EnumDescription("Mobile Delivery")> MobileDelivery = 14
        <EnumDescription("Mobile Dine In")> MobileDineIn = 15
        <EnumDescription("Mobile Take out")> MobileTakeout = 16
        <EnumDescription("Mobile")> Mobile = 17

        ''' <summary>
        ''' Custom members follow the rule CustomN = N + 17; for example, Custom1 = 18 and Custom5 =
        ''' 22, ending at Custom20 = 37.
        ''' </summary>
        <EnumDescription("Custom1")> Custom1 = 18
        <EnumDescription("Custom2")> Custom2 = 19
        <EnumDescription("Custom3")> Custom3 = 20
        <EnumDescription("Custom4")> Custom4 = 21
        <EnumDescription("Custom5")> Custom5 = 22
        <EnumDescription("Custom6")> Custom6 = 23
        <EnumDescription("Custom7")> Custom7 = 24
        <EnumDescription("Custom8")> Custom8 = 25
        <EnumDescription("Custom9")> Custom9 = 26
        <EnumDescription("Custom10")> Custom10 = 27
        <EnumDescription("Custom11")> Custom11 = 28
        <EnumDescription("Custom12")> Custom12 = 29
        <EnumDescription("Custom13")> Custom13 = 30
        <EnumDescription("Custom14")> Custom14 = 31
        <EnumDescription("Custom15")> Custom15 = 32
        <EnumDescription("Custom16")> Custom16 = 33
        <EnumDescription("Custom17")> Custom17 = 34
        <EnumDescription("Custom18")> Custom18 = 35
        <EnumDescription("Custom19")> Custom19 = 36
        <EnumDescription("Custom20")> Custom20 = 37
    End Enum

End Class
