''' <summary>
''' A List of TransactionSalesItemProductMix that loads either the remaining rows of an IDataReader
''' or every row of a DataTable, one entity per row. It can also hand its contents out as an
''' EntityBase list or wrap itself in an MxBusinessObjectDataReader.
''' </summary>
<System.Serializable()> _
  Public Class TransactionSalesItemProductMixList
          Inherits System.Collections.Generic.List(Of TransactionSalesItemProductMix)

             Public Sub New()
      'do nothing
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      'load reader to list
      Try
        While reader.Read
          ' False stops each entity from closing the reader, so the next Read can continue.
          Add(New TransactionSalesItemProductMix(reader, False))
        End While
      Finally
        ' Runs even if building a row throws, closing the reader when requested and skipping the
        ' Close call when it is already closed.
        If Not reader.IsClosed Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
      For Each row As DataRow In table.Rows
        Add(New TransactionSalesItemProductMix(row))
      Next
    End Sub

    Public Function ToBaseList() As Generic.List(Of Common.Domain.EntityBase)
      ' A new list holding the same entity references, not copies of them.
      Return New Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSalesItemProductMix)
      Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSalesItemProductMix)(Me, TransactionSalesItemProductMix.ReaderPropertyInformation)
    End Function

  End Class
