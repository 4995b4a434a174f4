' Loads FeeApplyObjectControlInfo rows from a reader into a list and turns the list back into a
' reader or into a list of base business objects.
Imports System.Data

#Region " FeeApplyObjectControlInfoList Class "

<Serializable()> _
Public Class FeeApplyObjectControlInfoList
	Inherits System.Collections.Generic.List(Of FeeApplyObjectControlInfo)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Dim item As FeeApplyObjectControlInfo
		While (reader.Read())
			item = New FeeApplyObjectControlInfo(reader, False)
			Add(item)
		End While

		' The reader is closed once every row has been read; each item was built with False so it
		' stayed open until here.
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub

	Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
		Return New Generic.List(Of MxBusinessObject)(ToArray())
	End Function

	' Create a new DataReader for this list
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FeeApplyObjectControlInfo)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FeeApplyObjectControlInfo)(Me, FeeApplyObjectControlInfo.PropertyInformation)
	End Function

End Class

#End Region
