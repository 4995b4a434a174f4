' Collects TransactionSummaryBulk items, either empty or filled from every row of an IDataReader,
' and exposes them as a base-type list, a data reader, or a list of new copies.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionSummaryBulkList
  Inherits List(Of TransactionSummaryBulk)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
    MyBase.New()
    Try
      While reader.Read()
        Me.Add(New TransactionSummaryBulk(reader, False))
      End While
    Finally
      ' Runs even if a row fails to load; closes the reader only when it is still open and
      ' closeAfterRead is True, and otherwise leaves it to the caller.
      If reader.IsClosed = False Then
        If closeAfterRead = True Then
          reader.Close()
        End If
      End If
    End Try
  End Sub
  
  Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
    ' ToArray snapshots the current items, so the new list holds the same instances.
    Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray())
  End Function

  Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSummaryBulk)
    Return New MxBusinessObjectDataReader(Of TransactionSummaryBulk)(Me, TransactionSummaryBulk.ReaderPropertyInformation())
  End Function

  Public Function Copy() As TransactionSummaryBulkList
    Dim retv As New TransactionSummaryBulkList
    For Each q As TransactionSummaryBulk In Me
      retv.Add(New TransactionSummaryBulk(q))
    Next
    Return retv
  End Function
End Class
