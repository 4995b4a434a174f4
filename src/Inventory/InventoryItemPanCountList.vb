' Holds pan-count rules and picks the applicable one nearest a given piece count, optionally
' narrowed by product rule id and sales item id. It can also copy itself into a base entity list
' or wrap itself in a data reader built from the entity's property information.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Namespace Inventory
''' <summary>
''' A class for holding and managing a list of <see cref="InventoryItemPanCount"></see>
''' </summary>
<Serializable()> _
Public Class InventoryItemPanCountList
    Inherits System.Collections.Generic.List(Of InventoryItemPanCount)
    ''' <summary>
    ''' Example: rules at 10 (GreaterThanOrEqualTo) and 5 (GreaterThan) both apply to a count of 12,
    ''' with distances 2 and 7, so the rule at 10 wins. With no applicable rule the result is
    ''' Nothing, and ties keep list order.
    ''' </summary>
    Public Function GetRuleByPieceCount(ByVal pieceCount As Double) As InventoryItemPanCount
        Return (From rule In Me Where rule.PieceCountDoesApply(pieceCount) Order By Math.Abs(rule.PieceCount - pieceCount)).FirstOrDefault()
    End Function

    Public Function GetRuleByPieceCount(ByVal ruleId As Integer, ByVal pieceCount As Double) As InventoryItemPanCount
        Return (From rule In Me Where rule.ProductRuleId = ruleId AndAlso rule.PieceCountDoesApply(pieceCount) Order By Math.Abs(rule.PieceCount - pieceCount)).FirstOrDefault()
    End Function
    Public Function GetRuleByPieceCount(ByVal ruleId As Integer, ByVal pieceCount As Double, ByVal salesItemId As Long) As InventoryItemPanCount
        ' A rule without a SalesItemId makes the comparison Nothing, which the Where clause treats
        ' as false, so such rules never match here.
        Return (From rule In Me Where rule.ProductRuleId = ruleId AndAlso rule.SalesItemId = salesItemId AndAlso rule.PieceCountDoesApply(pieceCount) Order By Math.Abs(rule.PieceCount - pieceCount)).FirstOrDefault()
    End Function
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of InventoryItemPanCount))
        MyBase.New(collection)
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        ' The new list holds the same rule objects, but adding or removing entries there leaves
        ' this list unchanged.
        Return New System.Collections.Generic.List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryItemPanCount)
        Return New MxBusinessObjectDataReader(Of InventoryItemPanCount)(Me, InventoryItemPanCount.ReaderPropertyInformation())
    End Function

End Class
End Namespace
