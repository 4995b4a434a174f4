' Reads InvoiceSummary rows from a data reader into a list and exposes them as EntityBase items or
' through an MxBusinessObjectDataReader whose columns come from
' InvoiceSummary.ReaderPropertyInformation.
Namespace Inventory.Reporting
	<Serializable()> _
	Public Class InvoiceSummaryList
		Inherits System.Collections.Generic.List(Of InvoiceSummary)
#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of InvoiceSummary))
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
					' Passes False because InvoiceSummary's one-argument reader constructor closes
					' the reader, which would happen after the first row.
					Me.Add(New InvoiceSummary(reader, False))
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
		''' Returns a new list of the same objects, typed as their EntityBase base class.
		''' </summary>
		Public Function ToBaseList() As System.Collections.Generic.List(Of Common.Domain.EntityBase)
			Return New System.Collections.Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
		End Function

		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of InvoiceSummary)
			Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of InvoiceSummary)(Me, InvoiceSummary.ReaderPropertyInformation())
		End Function

	End Class
End Namespace
