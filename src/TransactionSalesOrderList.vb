' Holds TransactionSalesOrder items built from another collection, from each row of an IDataReader
' or from each DataTable row, and turns them back into an EntityBase list or a data reader.
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Domain.Interfaces
Imports Brinofen.Common.Domain


<Serializable()> _
Public Class TransactionSalesOrderList
  Inherits List(Of TransactionSalesOrder)

  Public Sub New()
    MyBase.new()
  End Sub

  Public Sub New(ByVal collection As IEnumerable(OF TransactionSalesOrder))
    MyBase.New(collection)
  End Sub

  Public Sub New(reader As IDataReader)
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' The Finally block runs even when loading a row fails, but closes the reader only if
  ''' closeAfterRead is True and it is still open.
  ''' </summary>
  Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
    Try
      While reader.Read
        Me.Add(New TransactionSalesOrder(reader, False))
      End While
    Finally
      If Not reader.IsClosed Then
        If closeAfterRead Then
          reader.Close()
        End If
      End If
    End Try
  End Sub

  Public Sub New(table As Datatable)
    For Each row as Datarow In table.Rows
      me.Add(new TransactionSalesOrder(row))
    Next
  End Sub

  ''' <summary>
  ''' Copies the items into a separate list, so adding or removing entries there leaves this list
  ''' unchanged.
  ''' </summary>
  Public Function ToBaseList() As List(Of EntityBase)
    Return New List(Of EntityBase)(ToArray())
  End Function

  ''' <summary>
  ''' Reads the current items through the column layout from
  ''' TransactionSalesOrder.ReaderPropertyInformation.
  ''' </summary>
  Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSalesOrder)
    Return New MxBusinessObjectDataReader(Of TransactionSalesOrder)(Me, TransactionSalesOrder.ReaderPropertyInformation())
  End Function

End Class
