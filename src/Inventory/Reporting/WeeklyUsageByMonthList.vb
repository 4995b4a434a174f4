' Reads WeeklyUsageByMonth objects from a data reader into a list, one per row, and exposes them
' as an EntityBase list or as an MxBusinessObjectDataReader using
' WeeklyUsageByMonth.ReaderPropertyInformation.
Namespace Inventory.Reporting
	<Serializable()> _
	Public Class WeeklyUsageByMonthList
		Inherits System.Collections.Generic.List(Of WeeklyUsageByMonth)

#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of WeeklyUsageByMonth))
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
					' With False each element leaves the reader open, so the loop keeps calling
					' Read until the rows run out; a reader with no rows gives an empty list.
					Me.Add(New WeeklyUsageByMonth(reader, False))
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

		Public Function ToBaseList() As System.Collections.Generic.List(Of Common.Domain.EntityBase)
			Return New System.Collections.Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
		End Function

		''' <summary>
		''' Builds a new reader on every call.
		''' </summary>
		Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklyUsageByMonth)
			Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklyUsageByMonth)(Me, WeeklyUsageByMonth.ReaderPropertyInformation())
		End Function

	End Class
End Namespace
