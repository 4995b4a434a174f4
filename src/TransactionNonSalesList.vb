' Serializable list of TransactionNonSales objects built from another sequence or from every row
' of an IDataReader or DataTable, and exposed as EntityBase items or through a data reader.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

<System.Serializable()> _
Public Class TransactionNonSalesList
	Inherits List(Of TransactionNonSales)
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal collection As IEnumerable(Of TransactionNonSales))
		MyBase.New(collection)
	End Sub
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub
	''' <summary>
	''' Items get False so the reader survives between rows; the Finally closes it only when asked,
	''' even after a failed row.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				MyBase.Add(New TransactionNonSales(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub
	''' <summary>
	''' Adds one item per DataRow in table order, with no reader to close.
	''' </summary>
	Public Sub New(ByVal table As System.Data.DataTable)
		For Each row As System.Data.DataRow In table.Rows()
			MyBase.Add(New TransactionNonSales(row))
		Next
	End Sub
	Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
		Return New List(Of Common.Domain.EntityBase)(Me.ToArray())
	End Function
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionNonSales)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionNonSales)(Me, TransactionNonSales.ReaderPropertyInformation())
	End Function
End Class
