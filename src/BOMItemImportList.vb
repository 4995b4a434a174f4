' A serializable list of BOMItemImport rows. It can be filled from a data reader, exposed as base
' entities or as a reader over its items, and copied item by item into a new list.
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class BOMItemImportList
	Inherits List(Of BOMItemImport)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal collection As IEnumerable(Of BOMItemImport))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Each item is built with False so that the reader stays open across rows. The Finally block
	''' still closes it, when asked to and not already closed, even if building an item throws
	''' partway through.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read
				MyBase.Add(New BOMItemImport(reader, False))
			End While
		Finally
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Try
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.BOMItemImport)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.BOMItemImport)(Me, BOMItemImport.ReaderPropertyInformation)
	End Function

	Public Function Copy() As BOMItemImportList

		Dim _list As New BOMItemImportList
		For Each _item As BOMItemImport In Me
			_list.Add(New BOMItemImport(_item))
		Next

		Return _list
	End Function

End Class
