' Loads OrderCategory rows from a reader into a list and exposes the list again as a reader built
' from OrderCategory.ReaderPropertyInformation, or as base business objects.
Imports System.Data

#Region " OrderCategoryList Class "

<Serializable()> _
Public Class OrderCategoryList
	Inherits System.Collections.Generic.List(Of OrderCategory)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Dim item As OrderCategory
		Try
			While (reader.Read())
				item = New OrderCategory(reader, False)
				Add(item)
			End While
		Finally
			' Skipped when the reader is already closed or closeAfterRead is False; otherwise it
			' runs even if building a row throws.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
		Return New Generic.List(Of MxBusinessObject)(ToArray())
	End Function

	' Create a new DataReader for this list
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of OrderCategory)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of OrderCategory)(Me, OrderCategory.ReaderPropertyInformation)
	End Function
End Class

#End Region
