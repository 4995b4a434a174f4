' Holds InventoryActivity entities copied from a collection or read row by row from an
' IDataReader, and converts them to a List(Of EntityBase) or to an MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory.Reporting
	<Serializable()> _
	Public Class InventoryActivityList
		Inherits List(Of InventoryActivity)

		Public Sub New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of InventoryActivity))
			' List(Of T)'s copying constructor takes the elements in enumeration order and throws
			' ArgumentNullException when collection is Nothing.
			MyBase.New(collection)
		End Sub

		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Try
				While reader.Read()
					Me.Add(New InventoryActivity(reader, False))
				End While
			Finally
				If reader.IsClosed = False Then
					If closeAfterRead Then
						reader.Close()
					End If
				End If
			End Try
		End Sub

		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(ToArray())
		End Function

		Public Function CreateReader() As MxBusinessObjectDataReader(Of InventoryActivity)
			Return New MxBusinessObjectDataReader(Of InventoryActivity)(Me, InventoryActivity.ReaderPropertyInformation())
		End Function
	End Class
End Namespace
