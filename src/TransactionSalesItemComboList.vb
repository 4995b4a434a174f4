' Builds a list of TransactionSalesItemCombo objects from the remaining rows of an IDataReader,
' and can hand the list on as a base-type list or as a data reader over the same objects.
Imports Brinofen.Common.Collections
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.Collections.ObjectModel

<Serializable()>
Public Class TransactionSalesItemComboList
	Inherits List(Of TransactionSalesItemCombo)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal collection As IEnumerable(Of TransactionSalesItemCombo))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Each row is built with closeAfterRead False so the shared reader stays open for the next
	''' Read. The Finally block closes it even when a row throws, unless the caller keeps ownership
	''' by passing False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read
				Me.Add(New TransactionSalesItemCombo(reader, False))
			End While
		Finally
			If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
		End Try
	End Sub

	''' <summary>
	''' A new list that holds the same object references, not copies.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray)
	End Function

	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSalesItemCombo)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionSalesItemCombo)(Me, TransactionSalesItemCombo.ReaderPropertyInformation)
	End Function
End Class
