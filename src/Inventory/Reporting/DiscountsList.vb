' Loads Discounts objects from a data reader, one per row until Read returns False, and returns
' them as an EntityBase list or as a data reader over Discounts.ReaderPropertyInformation.
Imports Brinofen.BusinessObjects.Common.Interfaces
Imports RENVATEC.Utilities

Namespace Inventory.Reporting
	<Serializable()> _
	Public Class DiscountsList
		Inherits System.Collections.Generic.List(Of Discounts)
#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of Discounts))
			MyBase.New(collection)
		End Sub

		Public Sub New(ByVal reader As System.Data.IDataReader)
			' Closes the reader when done; use the two-argument form with False to keep it open.
			Me.New(reader, True)
		End Sub

		Public Sub New( _
			ByVal reader As System.Data.IDataReader, _
			ByVal closeAfterRead As Boolean _
		)
			MyBase.New()
			Try
				While reader.Read
					Me.Add(New Discounts(reader, False))
				End While
			Finally
				' A reader that is already closed is not closed again.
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

        Public Function CreateReader() As MxBusinessObjectDataReader(Of Discounts)
            Return New MxBusinessObjectDataReader(Of Discounts)(Me, Discounts.ReaderPropertyInformation)
		End Function

	End Class
End Namespace
