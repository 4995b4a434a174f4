''' <summary>
''' A cash deposit row of the cash report: the deposits of a store and day summed into the columns
''' of a single deposit.
''' </summary>
<Serializable()> _
Public Class TransactionCashDepositSummary
    Inherits TransactionCashDeposit

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New(reader, closeAfterRead)
    End Sub

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
    End Sub

    Public Sub New(ByVal source As TransactionCashDepositSummary)
        MyBase.New(source)
    End Sub

End Class
