' Collects TransactionSalesItemBulk entries, filled row by row from an IDataReader or from each
' DataTable row, and hands them on as an EntityBase list, a MxBusinessObjectDataReader or a
' separate copy.
Option Strict On

Imports System
Imports System.Collections.Generic



#Region "TransactionSalesItemBulkList"

<Serializable()> _
Public Class TransactionSalesItemBulkList
	Inherits List(Of TransactionSalesItemBulk)

	Public Sub New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' Defaults to closing the reader afterwards, even if a row constructor throws.
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New TransactionSalesItemBulk(reader, False))
			End While
		Finally
			' The reader is closed only when it is still open and the caller asked for it;
			' otherwise the caller keeps ownership.
			If Not reader.IsClosed Then
				If closeAfterRead = True Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

	Public Sub New(ByVal table As System.Data.DataTable)
		Dim row As DataRow
		For Each row In table.Rows
			Me.Add(New TransactionSalesItemBulk(row))
		Next
	End Sub

	Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
		Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
	End Function

	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSalesItemBulk)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSalesItemBulk)(Me, TransactionSalesItemBulk.ReaderPropertyInformation())
	End Function

	Public Function Copy() As TransactionSalesItemBulkList
		Dim result As New TransactionSalesItemBulkList()
		For Each item As TransactionSalesItemBulk In Me
			' Each entry is rebuilt from the original, so adding or removing entries in the copy
			' leaves this list unchanged.
			result.Add(New TransactionSalesItemBulk(item))
		Next
		Return result
	End Function
End Class

#End Region
