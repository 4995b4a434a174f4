' Wraps a list of TransactionSalesOrderDetail that can be filled from a data reader or a
' DataTable, widened to a list of EntityBase, or exposed again through a data reader over its own
' items. Reader filling builds one element per row and closes the reader only when closeAfterRead
' is True, which the one-argument form passes.
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
<Serializable()> Public Class TransactionSalesOrderDetailList
    Inherits List(Of TransactionSalesOrderDetail)
#Region " Constructors "
    Public Sub New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of TransactionSalesOrderDetail))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            ' Each element is built from the row Read just advanced to, so an empty result set
            ' leaves the list empty.
            While reader.Read
                Me.Add(New TransactionSalesOrderDetail(reader, False))
            End While
        Finally
            ' The Finally block runs even if an element constructor throws, so the reader is
            ' closed on failure too when closeAfterRead is True.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ' Adding this constructor for reports
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New TransactionSalesOrderDetail(row))
        Next
    End Sub
#End Region

#Region " Methods "
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
#End Region

#Region " Interface Implementations "
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSalesOrderDetail)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSalesOrderDetail)(Me, TransactionSalesOrderDetail.ReaderPropertyInformation)
    End Function
#End Region
End Class
