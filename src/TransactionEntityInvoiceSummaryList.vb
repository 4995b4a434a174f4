' Loads TransactionEntityInvoiceSummary rows from a data reader and exposes them either as a list
' of the MxBusinessObject base type or as a data reader built from the summary type's property
' information.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
<Serializable()> _
Public Class TransactionEntityInvoiceSummaryList
    Inherits List(Of TransactionEntityInvoiceSummary)

    Public Sub New()
        ' intentionally left blank
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Me.Add(New TransactionEntityInvoiceSummary(reader, False))
        End While
        ' The reader is closed only after Read has returned False.
        If Not reader.IsClosed Then reader.Close()
    End Sub


    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionEntityInvoiceSummary)
        Return New MxBusinessObjectDataReader(Of TransactionEntityInvoiceSummary)(Me, TransactionEntityInvoiceSummary.PropertyInformation)
    End Function

End Class
