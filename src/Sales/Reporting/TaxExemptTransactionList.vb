' Holds TaxExemptTransaction items that are loaded from a reader or table, copied from a sequence,
' or built from one TransactionSummary. Loading, the base-list copy and reader creation follow the
' same pattern as the sales-item list.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Sales.Reporting

<Serializable>
Public Class TaxExemptTransactionList
 Inherits List(Of TaxExemptTransaction)

 ''' <summary>
 ''' Produces a one-item list in which the summary's OtherInfo2 becomes TaxExemptID, OtherInfo3
 ''' becomes CustomerName and Sales_Incl_GST_EXCL becomes Amount. EntityID, TransactionDate and
 ''' InOutDel are copied under their own names.
 ''' </summary>
 Public Sub New(taxExemptTransactionSummary As TransactionSummary)
  Dim exemptTransaction = New TaxExemptTransaction()
  exemptTransaction.EntityID = taxExemptTransactionSummary.EntityID
  exemptTransaction.TaxExemptID = taxExemptTransactionSummary.OtherInfo2
  exemptTransaction.CustomerName = taxExemptTransactionSummary.OtherInfo3
  exemptTransaction.Amount = taxExemptTransactionSummary.Sales_Incl_GST_EXCL
  exemptTransaction.TransactionDate = taxExemptTransactionSummary.TransactionDate
  exemptTransaction.InOutDel = taxExemptTransactionSummary.InOutDel
  MyBase.Add(exemptTransaction)
 End Sub

 Public Sub New()
  ' make an empty list (need this for the Intellisense to work correctly).
 End Sub

 Public Sub New(ByVal collection As IEnumerable(Of TaxExemptTransaction))
  MyBase.New(collection)
 End Sub

 Public Sub New(ByVal reader As IDataReader)
  Me.New(reader, True)
 End Sub

 ''' <summary>
 ''' Reads every remaining record, building each item without closing the reader. The Finally block
 ''' closes the reader only when it is still open and closeAfterRead is True.
 ''' </summary>
 Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
  Try
   While (reader.Read())
    MyBase.Add(New TaxExemptTransaction(reader, False))
   End While
  Finally
   If (reader.IsClosed = False) Then
    If (closeAfterRead = True) Then
     reader.Close()
    End If
   End If
  End Try
 End Sub

 Public Sub New(ByVal table As DataTable)
  For Each row As DataRow In table.Rows
   MyBase.Add(New TaxExemptTransaction(row))
  Next
 End Sub

 ''' <summary>
 ''' Copies the item references into a new EntityBase list, so both lists share the same objects.
 ''' </summary>
 Public Function ToBaseList() As List(Of EntityBase)
  Return New List(Of EntityBase)(ToArray())
 End Function


 Public Function CreateReader() As MxBusinessObjectDataReader(Of TaxExemptTransaction)
  Return New MxBusinessObjectDataReader(Of TaxExemptTransaction)(Me, TaxExemptTransaction.ReaderPropertyInformation)
 End Function
End Class
End Namespace
