' A serializable list of ComboItemImport rows. It fills itself from a reader row by row, converts
' to an EntityBase list, exposes a reader over the item properties and makes item-by-item copies.
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ComboItemImportList
	Inherits List(Of ComboItemImport)

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Each row is read with False so the reader stays open; the Finally block closes it when
	''' requested, even after an error.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Try
			While reader.Read
				MyBase.Add(New ComboItemImport(reader, False))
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

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.ComboItemImport)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.ComboItemImport)(Me, ComboItemImport.ReaderPropertyInformation)
	End Function

	''' <summary>
	''' Builds each element anew with New ComboItemImport(_item), so the copy does not share item
	''' instances with this list.
	''' </summary>
	Public Function Copy() As ComboItemImportList

		Dim _list As New ComboItemImportList
		For Each _item As ComboItemImport In Me
			_list.Add(New ComboItemImport(_item))
		Next

		Return _list
	End Function

End Class
