Option Strict On
Option Explicit On 

Imports Brinofen.BusinessObjects.Utilities
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

Namespace ElvoLio

''' <summary>
''' Holds ReportStatistic rows. Each constructor adds rows in source order, and an empty source
''' gives an empty list.
''' </summary>
<Serializable()> _
Public Class ReportStatisticList
	Inherits List(Of ReportStatistic)

	''' <summary>
	''' Default Constructor
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Constructor creates a collection from the data in any open IDataReader
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		Try
			While (reader.Read())
				' False stops each ReportStatistic from closing the shared reader after its own row,
				' which would break the next Read.
				Me.Add(New ReportStatistic(reader, False))
			End While
		Finally
			' When closeAfterRead is False, the reader stays open and the caller must close it.
			If (Not (reader.IsClosed)) Then
				If (closeAfterRead) Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	''' <summary>
	''' Constructor creates a collection from the data in a DataTable.
	''' </summary>
	Public Sub New(ByVal table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New ReportStatistic(row))
		Next
	End Sub

	''' <summary>
	''' Convert the list to a list of MxBusinessObject objects.
	''' </summary>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		' ToArray copies the references, so items added to this list later do not appear in the
		' returned list.
		Return New List(Of MxBusinessObject)(ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of ReportStatistic)
		Return New MxBusinessObjectDataReader(Of ReportStatistic)(Me, ReportStatistic.ReaderPropertyInformation)
	End Function

End Class

End Namespace
