''' <summary>
''' The lines of a SimpleOrder: one SimpleOrderReceive row (TransactionSupplyOrderID,
''' TransactionSupplyOrderDetailID, item and quantities) a line.
''' </summary>
<Serializable()> _
Public Class SimpleOrderDetailList
    Inherits List(Of SimpleOrderReceive)

End Class
