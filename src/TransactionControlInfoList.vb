' Holds TransactionControlInfo objects taken from another sequence or built from every row of an
' IDataReader. Exposes them as a base-class list, or as a data reader that uses
' TransactionControlInfo.ReaderPropertyInformation.
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionControlInfoList
	Inherits List(Of TransactionControlInfo)

	Public Sub New()
	End Sub

	Public Sub New(collection As IEnumerable(Of TransactionControlInfo))
		MyBase.New(collection)
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)

		Try
			Do While (reader.Read())
				' Passes False so the per-row constructor leaves the reader open for the next
				' Read; the Finally block does the closing.
				Me.Add(New TransactionControlInfo(reader, False))
			Loop
		Finally
			If (reader.IsClosed = False) Then
				If (closeAfterRead = True) Then reader.Close()
			End If
		End Try
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionControlInfo)
		Return New MxBusinessObjectDataReader(Of TransactionControlInfo)(Me, TransactionControlInfo.ReaderPropertyInformation())
	End Function
End Class
