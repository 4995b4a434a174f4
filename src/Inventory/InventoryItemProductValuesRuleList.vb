' Lets a list of InventoryItemProductValuesRule be copied into a List(Of EntityBase) or read
' through a data reader that uses the rule type's ReaderPropertyInformation.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory
<Serializable()> Public Class InventoryItemProductValuesRuleList
    Inherits List(Of InventoryItemProductValuesRule)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of InventoryItemProductValuesRule))
        MyBase.New(collection)
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray gives a new list holding the same rule objects, so adding to or removing from
        ' the result leaves this list as it was.
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryItemProductValuesRule)
        Return New MxBusinessObjectDataReader(Of InventoryItemProductValuesRule)(Me, InventoryItemProductValuesRule.ReaderPropertyInformation)
    End Function
End Class
End Namespace
