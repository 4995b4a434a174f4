' Collects WeeklySummary objects read from a data reader and makes them available as an EntityBase
' list or as an MxBusinessObjectDataReader over WeeklySummary.ReaderPropertyInformation.
Namespace Inventory.Reporting
	<Serializable()> _
	Public Class WeeklySummaryList
		Inherits System.Collections.Generic.List(Of WeeklySummary)
#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of WeeklySummary))
			MyBase.New(collection)
		End Sub

		Public Sub New(ByVal reader As System.Data.IDataReader)
			' Defaults to closing the reader.
			Me.New(reader, True)
		End Sub

		Public Sub New( _
			ByVal reader As System.Data.IDataReader, _
			ByVal closeAfterRead As Boolean _
		)
			MyBase.New()
			' Try/Finally ensures the reader-closing decision still runs if reading a row fails
			' partway.
			Try
				While reader.Read
					Me.Add(New WeeklySummary(reader, False))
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
		''' The EntityBase list is separate from this one but shares the element objects.
		''' </summary>
		Public Function ToBaseList() As System.Collections.Generic.List(Of Common.Domain.EntityBase)
			Return New System.Collections.Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
		End Function

		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySummary)
			Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySummary)(Me, WeeklySummary.ReaderPropertyInformation())
		End Function

	End Class
End Namespace
