''' <summary>
''' A sold-item line as TransactionSalesItemBulkList loads many of them at once and hands them back
''' through its data reader: the columns of <see cref="TransactionSalesItem" />, which it reads and
''' lists through the same loaders and PropertyInformation.
''' </summary>
<Serializable()> _
Public Class TransactionSalesItemBulk
    Inherits TransactionSalesItem

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal row As DataRow)
        MyBase.New(row)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New(reader, closeAfterRead)
    End Sub

    ''' <summary>
    ''' A copy through the source's Items, so it shares no cached state with the source.
    ''' </summary>
    Public Sub New(ByVal source As TransactionSalesItemBulk)
        MyBase.New(source.Items)
    End Sub

End Class
