' Builds a list of TransactionStockCountLocation objects from the rows of an IDataReader, and can
' expose it as a base-type list or as a data reader over its items.
Imports Brinofen.Common.Collections
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports System.Collections.ObjectModel

<Serializable()>
Public Class TransactionStockCountLocationList
	Inherits List(Of TransactionStockCountLocation)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal collection As IEnumerable(Of TransactionStockCountLocation))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' False is passed for every row, and the reader is closed only in this Finally block, so it
	''' closes even when a row throws. Passing closeAfterRead False leaves an open reader with the
	''' caller.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read
				Me.Add(New TransactionStockCountLocation(reader, False))
			End While
		Finally
			If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
		End Try
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray)
	End Function

	''' <summary>
	''' The reader's columns come from TransactionStockCountLocation.ReaderPropertyInformation.
	''' </summary>
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionStockCountLocation)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TransactionStockCountLocation)(Me, TransactionStockCountLocation.ReaderPropertyInformation)
	End Function
End Class
