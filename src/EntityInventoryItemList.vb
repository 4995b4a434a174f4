' Holds EntityInventoryItem records filled row by row from a reader or a DataTable, and converts
' them to a base-entity list or to a reader over the items.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System, System.Data, System.Data.SqlClient, System.Text, System.Web
<Serializable()>
Public Class EntityInventoryItemList
	Inherits List(Of EntityInventoryItem)
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Sub New(collection As  IEnumerable(Of EntityInventoryItem))
		MyBase.New(collection)
	End Sub
	
	Public Sub New(reader As IDataReader)
		Me.New(reader, true)
	End Sub
	''' <summary>
	''' The Finally runs whether or not mapping a row throws. A reader that is already closed, or
	''' that the caller wants kept open, is left alone.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead as Boolean)
		Try
			While reader.Read()
				Me.Add(New EntityInventoryItem (reader, False))
			End While
		Finally
			If Not reader.IsClosed
				If closeAfterRead
					reader.Close()
				End If
			End If
		End Try
	End Sub
	
	Public Sub New(table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New EntityInventoryItem(row))
		Next row
	End Sub
	
	''' <summary>
	''' Returns a separate list, so adding or removing entries there leaves this list unchanged.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityInventoryItem)
		Return New MxBusinessObjectDataReader(Of EntityInventoryItem)(Me, EntityInventoryItem.ReaderPropertyInformation())
	End Function
End Class
