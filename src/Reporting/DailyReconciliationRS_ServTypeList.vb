Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Namespace Reporting
<System.Serializable()> _
Public Class DailyReconciliationRS_ServTypeList
	Inherits List(Of DailyReconciliationRS_ServType)

	Public Sub New()
	End Sub

	Public Sub New(ByVal collection As IEnumerable(Of DailyReconciliationRS_ServType))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Each item is built with closeAfterRead False so the shared reader stays open for the next
	''' Read. It is closed at most once, after the loop. An empty result gives an empty list.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' loop thru the reader and create objects from each entry
		Try
			Do While reader.Read
				Me.Add(New DailyReconciliationRS_ServType(reader, False))
			Loop
		Finally
			' if the DataReader is not closed and we should close after read, close it.
			' if the DataReader is already closed it was closed in the iterator so no need to close again.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try
	End Sub


	Public Sub New(ByVal table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New DailyReconciliationRS_ServType(row))
		Next
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		' ToArray copies the current items, so later changes to this list do not reach the
		' returned list.
		Return New List(Of EntityBase)(ToArray)
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyReconciliationRS_ServType)
		Return New MxBusinessObjectDataReader(Of DailyReconciliationRS_ServType)(Me, DailyReconciliationRS_ServType.ReaderPropertyInformation)
	End Function
End Class
End Namespace
