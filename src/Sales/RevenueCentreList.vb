' Collects RevenueCentreInfo items from an IDataReader or a DataTable in source order, and exposes
' them as a base-typed list or as an MxBusinessObjectDataReader.
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities

Namespace Sales

	<Global.System.Serializable()> _
	Public Class RevenueCentreList
		Inherits List(Of RevenueCentreInfo)

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

			Try
				While (reader.Read())
					' Passing False keeps each item from closing the shared reader mid-loop; an
					' empty result set leaves the list empty.
					Me.Add(New RevenueCentreInfo(reader, False))
				End While
			Finally
				' Runs even when an item constructor throws, so the reader is closed whenever
				' closeAfterRead is True and it is still open.
				If (Not reader.IsClosed) Then
					If (closeAfterRead) Then
						reader.Close()
					End If
				End If
			End Try
		End Sub
		Public Sub New(ByVal table As DataTable)
			For Each row As DataRow In table.Rows
				Me.Add(New RevenueCentreInfo(row))
			Next
		End Sub
		Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
			Return New List(Of MxBusinessObject)(Me.ToArray)
		End Function

		Public Function CreateReader() As MxBusinessObjectDataReader(Of RevenueCentreInfo)
			Return New MxBusinessObjectDataReader(Of RevenueCentreInfo)(Me, RevenueCentreInfo.ReaderPropertyInformation)
		End Function
	End Class
End Namespace
