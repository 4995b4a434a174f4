' Loads FeeSetting rows from a reader into a list and exposes it again as a reader built from
' FeeSetting.ReaderPropertyInformation.
Imports System.Data

#Region " FeeSettingList Class "

<Serializable()> _
Public Class FeeSettingList
	Inherits System.Collections.Generic.List(Of FeeSetting)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Dim item As FeeSetting
		Try
			While (reader.Read())
				' False keeps each item from closing the shared reader mid-loop.
				item = New FeeSetting(reader, False)
				Add(item)
			End While
		Finally
			' Runs even when a row fails; callers that still need the reader afterwards pass
			' closeAfterRead as False.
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
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FeeSetting)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of FeeSetting)(Me, FeeSetting.ReaderPropertyInformation)
	End Function

End Class

#End Region
