''' <summary>
''' A line of a supply order (TransactionSupplyOrderDetailID, item, quantities, prices): the row that
''' Inventory.Ordering.TransactionSupplyOrder holds, under the name that TransactionSupplyOrderDetailList
''' and the mobile ordering client give it.
''' </summary>
<Serializable()> _
Public Class TransactionSupplyOrderDetail
    Inherits Inventory.Ordering.TransactionSupplyOrder

    Public Sub New()
    End Sub

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New(reader, closeAfterRead)
    End Sub

End Class
