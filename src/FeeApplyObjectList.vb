' Loads FeeApplyObject rows from a reader into a list, closing the reader afterwards, and can
' present the list again as a reader or as base business objects.
Imports System.Data

#Region " FeeApplyObjectList Class "

<Serializable()> _
Public Class FeeApplyObjectList
	Inherits System.Collections.Generic.List(Of FeeApplyObject)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Dim item As FeeApplyObject
		Try
			While (reader.Read())
				item = New FeeApplyObject(reader, False)
				Add(item)
			End While
		Finally
			If Not reader.IsClosed Then
				reader.Close()
			End If
		End Try
	End Sub

	Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
		' Returns a new list of the same item references; adding or removing there leaves this
		' list unchanged.
		Return New Generic.List(Of MxBusinessObject)(ToArray())
	End Function

	' Create a new DataReader for this list
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FeeApplyObject)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FeeApplyObject)(Me, FeeApplyObject.PropertyInformation)
	End Function

End Class

#End Region
