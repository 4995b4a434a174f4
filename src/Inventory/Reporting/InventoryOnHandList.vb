' Fills a list of InventoryOnHand objects from a data reader row by row, then exposes it as an
' EntityBase list or wraps it in an MxBusinessObjectDataReader with
' InventoryOnHand.ReaderPropertyInformation.
Namespace Inventory.Reporting
	<Serializable()> _
	Public Class InventoryOnHandList
		Inherits System.Collections.Generic.List(Of InventoryOnHand)

#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of InventoryOnHand))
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
					Me.Add(New InventoryOnHand(reader, False))
				End While
			Finally
				' Runs even when an element constructor throws, so the reader is still closed when
				' closeAfterRead is True.
				If Not reader.IsClosed Then
					If closeAfterRead Then
						reader.Close()
					End If
				End If
			End Try
		End Sub
#End Region

		Public Function ToBaseList() As System.Collections.Generic.List(Of Common.Domain.EntityBase)
			Return New System.Collections.Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
		End Function

		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryOnHand)
			' The reader is handed this list itself, not a copy.
			Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryOnHand)(Me, InventoryOnHand.ReaderPropertyInformation())
		End Function

	End Class
    
End Namespace
