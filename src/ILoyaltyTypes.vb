' Defines loyalty-scheme enums with display descriptions: scheme kinds, levels, review handling,
' voucher timing, periods and points rounding.
Imports Brinofen.BusinessObjects.Custom.BaseSystem

''' <summary>
''' No member is 0, so a default SchemeType names none; the values step by ten.
''' </summary>
Public Enum SchemeType
    <RENVATEC.Utilities.EnumDescription("Cash")> Cash = 10
    <RENVATEC.Utilities.EnumDescription("Discount")> Discount = 20
    <RENVATEC.Utilities.EnumDescription("Message")> Message = 30
    <RENVATEC.Utilities.EnumDescription("Points")> Points = 40
    <RENVATEC.Utilities.EnumDescription("Product")> Product = 50
    <RENVATEC.Utilities.EnumDescription("Upsell")> Upsell = 60
End Enum

''' <summary>
''' Level1 to Level4 equal 1 to 4, so the number matches the level.
''' </summary>
Public Enum SchemeLevelType As Integer
    <RENVATEC.Utilities.EnumDescription("Level 1")> Level1 = 1
    <RENVATEC.Utilities.EnumDescription("Level 2")> Level2 = 2
    <RENVATEC.Utilities.EnumDescription("Level 3")> Level3 = 3
    <RENVATEC.Utilities.EnumDescription("Level 4")> Level4 = 4
End Enum

''' <summary>
''' NotSet is 0 and is the type's default.
''' </summary>
Public Enum ReviewType As Integer
    <RENVATEC.Utilities.EnumDescription("Not Set")> NotSet = 0
    <RENVATEC.Utilities.EnumDescription("Use Points Expiry")> UsePointsExpiry = 1
    <RENVATEC.Utilities.EnumDescription("Clear all Points")> ClearallPoints = 2
End Enum

''' <summary>
''' Never is 0, the default; the other members step by ten from 10.
''' </summary>
Public Enum LoyaltyVoucherCreationPeriod As Integer
    <RENVATEC.Utilities.EnumDescription("Never")> Never = 0
    <RENVATEC.Utilities.EnumDescription("Immediate")> Immediate = 10
    <RENVATEC.Utilities.EnumDescription("Month")> Month = 20
    <RENVATEC.Utilities.EnumDescription("Week")> Week = 30
    <RENVATEC.Utilities.EnumDescription("Day")> Day = 40
End Enum

''' <summary>
''' Month 10, Week 20 and Day 30 use the same numbers as the first three members of
''' LoyaltyReviewPeriod, though the two types are separate.
''' </summary>
Public Enum LoyaltyPeriod As Integer
    <RENVATEC.Utilities.EnumDescription("Month")> Month = 10
    <RENVATEC.Utilities.EnumDescription("Week")> Week = 20
    <RENVATEC.Utilities.EnumDescription("Day")> Day = 30

End Enum

''' <summary>
''' None is 0, the default; Up is 10 and Down is 20.
''' </summary>
Public Enum PointsRounding As Integer
    <RENVATEC.Utilities.EnumDescription("None")> None = 0
    <RENVATEC.Utilities.EnumDescription("Up")> Up = 10
    <RENVATEC.Utilities.EnumDescription("Down")> Down = 20
End Enum
