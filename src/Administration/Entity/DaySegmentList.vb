Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

Namespace Administration.Entity
''' <summary>
''' Class used to represent a collection of DaySegment objects.
''' </summary>
<System.SerializableAttribute()> _
Public Class DaySegmentList
	Inherits System.Collections.Generic.List(Of Brinofen.BusinessObjects.Administration.Entity.DaySegment)

	Public Sub New()
	End Sub

	''' <summary>
	''' Initializes a new instance of DaySegmentList using the values in the collection
	''' </summary>
	''' <param name="collection">DaySegment values to be entered in the list</param>
	Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of Brinofen.BusinessObjects.Administration.Entity.DaySegment))
		MyBase.New(collection)
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Consumes every remaining row, one DaySegment each. Elements are built with False so the
	''' reader stays open until the loop ends.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Try
			While reader.Read()
				Me.Add(New DaySegment(reader, False))
			End While
		Finally
			' Closes only a reader that is still open, and only when asked. With False the caller owns
			' closing it.
			If reader.IsClosed = False Then
				If closeAfterRead = True Then reader.Close()
			End If
		End Try
	End Sub

	Public Sub New(ByVal table As DataTable)
		' One element per row, in table order. An empty table gives an empty list.
		For Each ItemDataRow As DataRow In table.Rows
			Me.Add(New DaySegment(ItemDataRow))
		Next
	End Sub

	Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
		Dim baseList As New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
		Return baseList
	End Function
	
	''' <summary>
	''' Extends business object list to include a method for creating a data reader that 
	'''         meets the standards required by the framework
	''' </summary>
	''' <returns>A base data reader for the list</returns>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.Administration.Entity.DaySegment)
		Return New MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.Administration.Entity.DaySegment)(Me, Brinofen.BusinessObjects.Administration.Entity.DaySegment.ReaderPropertyInformation())
	End Function
End Class
End Namespace
