' Provides two containers for TransactionEntityPaymentSummary rows read from a data reader. One is
' a plain list that can also be turned into a base-type list, and the other is a keyed collection
' indexed by AccountsLinkID. Both close the reader after the last row and can expose their items
' through a data reader over the summary's property information.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
<Serializable()> _
Public Class TransactionEntityPaymentSummaryList
    Inherits List(Of TransactionEntityPaymentSummary)

    Public Sub New()
        'intentionally left blank
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Me.Add(New TransactionEntityPaymentSummary(reader, False))
        End While
        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionEntityPaymentSummary)
        Return New MxBusinessObjectDataReader(Of TransactionEntityPaymentSummary)(Me, TransactionEntityPaymentSummary.PropertyInformation)
    End Function

End Class

<Serializable()> _
Public Class TransactionEntityPaymentSummaryCollection
    Inherits ObjectModel.KeyedCollection(Of Long, TransactionEntityPaymentSummary)

    Public Sub New()
        'intentionally left blank
    End Sub

    ''' <summary>
    ''' KeyedCollection rejects duplicate keys with an ArgumentException, so two rows that share an
    ''' AccountsLinkID make the reader constructor throw at the second one.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As TransactionEntityPaymentSummary) As Long
        Return item.AccountsLinkID
    End Function

    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Me.Add(New TransactionEntityPaymentSummary(reader, False))
        End While
        If Not reader.IsClosed Then reader.Close()
    End Sub

    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionEntityPaymentSummary)
        Return New MxBusinessObjectDataReader(Of TransactionEntityPaymentSummary)(Me, TransactionEntityPaymentSummary.PropertyInformation)
    End Function

End Class
