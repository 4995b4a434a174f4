' List of MxDay entries that can be filled from every row of a data reader or a DataTable. It can
' be searched by ID and exposed again as a data reader over its items.
Imports Brinofen.Common.Domain
Imports System.Data
Imports System.Web.HttpUtility
Imports RENVATEC.Utilities

<Serializable()> _
Public Class MxDayList
	Inherits List(Of MxDay)

	Public Function FindById(ByVal id As Int64) As MxDay
		' Linear scan that returns the first match, or Nothing when no day has that ID.
		For Each s As MxDay In Me
			If s.MXDayID = id Then Return s
		Next
		Return Nothing
	End Function

	Public Sub New()

	End Sub

	Public Sub New(ByVal collection As IEnumerable(Of MxDay))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				' Passing False keeps the reader open so the loop can read the next row. When
				' closeAfterRead is set, the Finally block closes the reader once, even if a row
				' fails.
				Me.Add(New MxDay(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
				If (closeAfterRead) Then
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Sub New(ByVal table As DataTable)
		For Each r As DataRow In table.Rows
			Me.Add(New MxDay(r))
		Next
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(CType(Me.ToArray(), IEnumerable(Of EntityBase)))
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of MxDay)
		Return New MxBusinessObjectDataReader(Of MxDay)(Me, MxDay.ReaderPropertyInformation)
	End Function
End Class
