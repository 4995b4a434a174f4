' Lets a list of ProductItemMappingRule be copied into a List(Of EntityBase) or read through a
' data reader driven by ProductItemMappingRule.ReaderPropertyInformation.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory
<Serializable()> Public Class ProductItemMappingRuleList
    Inherits List(Of ProductItemMappingRule)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ProductItemMappingRule))
        MyBase.New(collection)
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' The result is a new list over the same rule objects, not copies of them.
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ProductItemMappingRule)
        Return New MxBusinessObjectDataReader(Of ProductItemMappingRule)(Me, ProductItemMappingRule.ReaderPropertyInformation)
    End Function
End Class
End Namespace
