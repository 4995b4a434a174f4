' Holds HO_DetailDiscounts items built row by row from a DataTable, and exposes them as a
' business-object list or through a reader.
Imports System.Data

Namespace Sales

    <Serializable()> _
    Public Class HO_DetailDiscountsList
        Inherits List(Of HO_DetailDiscounts)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal table As DataTable)
            MyBase.New()
            ' Each row yields one item, in table order, and a table with no rows leaves the list
            ' empty.
            For Each aRow As DataRow In table.Rows
                Add(New HO_DetailDiscounts(aRow))
            Next
        End Sub

        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            ' Copies the items into a new list, so later adds or removes on this list don't reach
            ' it.
            Return New List(Of MxBusinessObject)(ToArray())
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of HO_DetailDiscounts)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of HO_DetailDiscounts)(Me, HO_DetailDiscounts.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
