' Holds TransactionSupplyOrderContainer objects loaded from every row of an IDataReader or a
' DataTable. Exposes them as a base-class list or as a data reader over the entities.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionSupplyOrderContainerList
	Inherits List(Of TransactionSupplyOrderContainer)

	Public Sub New()
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)

		Try
			Do While (reader.Read())
				' False keeps the reader open for the next Read; the Finally block closes it.
				Me.Add(New TransactionSupplyOrderContainer(reader, False))
			Loop
		Finally
			If (reader.IsClosed = False) Then
				If (closeAfterRead = True) Then reader.Close()
			End If
		End Try
	End Sub

	Public Sub New(table As DataTable)
		' Each DataRow goes to the row constructor in table order, and there is no reader to
		' close.
		For Each row As DataRow In table.Rows
			Me.Add(New TransactionSupplyOrderContainer(row))
		Next
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionSupplyOrderContainer)
		Return New MxBusinessObjectDataReader(Of TransactionSupplyOrderContainer)(Me, TransactionSupplyOrderContainer.ReaderPropertyInformation())
	End Function
End Class
