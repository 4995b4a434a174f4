' The same list pattern for Brand. It fills itself row by row from a reader, upcasts to
' EntityBase, exposes a reader over Brand's properties and copies each element into a new Brand.
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class BrandList
	Inherits List(Of Brand)

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Items get False so that the reader survives between rows; the Finally block closes it only
	''' if asked to and still open.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Try
			While reader.Read
				MyBase.Add(New Brand(reader, False))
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

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.Brand)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.Brand)(Me, Brand.ReaderPropertyInformation)
	End Function

	Public Function Copy() As BrandList

		Dim _list As New BrandList
		For Each _item As Brand In Me
			_list.Add(New Brand(_item))
		Next

		Return _list
	End Function

End Class
