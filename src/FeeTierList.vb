' Loads FeeTier rows from a reader into a list, closing the reader when done unless it is already
' closed, and exposes the list again as a reader using FeeTier.PropertyInformation.
Imports System.Data

#Region " FeeTierList Class "

<Serializable()> _
Public Class FeeTierList
	Inherits System.Collections.Generic.List(Of FeeTier)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Dim item As FeeTier
		Try
			While (reader.Read())
				' False stops the item from closing the reader before the next Read.
				item = New FeeTier(reader, False)
				Add(item)
			End While
		Finally
			If Not reader.IsClosed Then
				reader.Close()
			End If
		End Try
	End Sub

	Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
		Return New Generic.List(Of MxBusinessObject)(ToArray())
	End Function

	' Create a new DataReader for this list
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FeeTier)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FeeTier)(Me, FeeTier.PropertyInformation)
	End Function

End Class

#End Region
