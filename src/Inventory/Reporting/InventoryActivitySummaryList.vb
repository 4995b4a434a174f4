' Turns the rows of a data reader into InventoryActivitySummary objects and offers them back as a
' list of EntityBase or as an MxBusinessObjectDataReader using the element's
' ReaderPropertyInformation.
Namespace Inventory.Reporting
	<Serializable()> _
	Public Class InventoryActivitySummaryList
		Inherits System.Collections.Generic.List(Of InventoryActivitySummary)
#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of InventoryActivitySummary))
			MyBase.New(collection)
		End Sub

		Public Sub New(ByVal reader As System.Data.IDataReader)
			Me.New(reader, True)
		End Sub

		Public Sub New( _
			ByVal reader As System.Data.IDataReader, _
			ByVal closeAfterRead As Boolean _
		)
			MyBase.New()
			Try
				While reader.Read
					' Each element reads only the current row and, given False, leaves the reader
					' open for the next Read.
					Me.Add(New InventoryActivitySummary(reader, False))
				End While
			Finally
				If Not reader.IsClosed Then
					If closeAfterRead Then
						reader.Close()
					End If
				End If
			End Try
		End Sub
#End Region

		''' <summary>
		''' ToArray then the List constructor give a separate list over the same element objects.
		''' </summary>
		Public Function ToBaseList() As System.Collections.Generic.List(Of Common.Domain.EntityBase)
			Return New System.Collections.Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
		End Function

		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryActivitySummary)
			Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryActivitySummary)(Me, InventoryActivitySummary.ReaderPropertyInformation())
		End Function

	End Class
End Namespace
