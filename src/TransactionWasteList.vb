' Collects TransactionWaste objects read row by row from a data reader or taken from an existing
' sequence, and can expose them as a base-entity list or a business-object data reader.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

<Serializable()> _
Public Class TransactionWasteList
	Inherits List(Of TransactionWaste)

	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' List(Of T) copies the references, so the new list shares its TransactionWaste objects with
	''' collection.
	''' </summary>
	Public Sub New(collection As IEnumerable(Of TransactionWaste))
		MyBase.New(collection)
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		Try
			While reader.Read()
				MyBase.Add(New TransactionWaste(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If closeAfterRead = True Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionWaste)
		Return New MxBusinessObjectDataReader(Of TransactionWaste)(Me, TransactionWaste.ReaderPropertyInformation())
	End Function
End Class
