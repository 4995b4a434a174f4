' Gathers CountReportByApplyDate objects, one per reader row or DataTable row, and returns them
' either as an EntityBase list or as an MxBusinessObjectDataReader over the element's reader
' property set.
Namespace Inventory.Reporting
	<Serializable()> _
	Public Class CountReportByApplyDateList
		Inherits System.Collections.Generic.List(Of CountReportByApplyDate)
#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal collection As IEnumerable(Of CountReportByApplyDate))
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
					' False keeps each element from closing the shared reader, so only the Finally
					' block closes it, even if building a row throws.
					Me.Add(New CountReportByApplyDate(reader, False))
				End While
			Finally
				If Not reader.IsClosed Then
					If closeAfterRead Then
						reader.Close()
					End If
				End If
			End Try
		End Sub

        Public Sub New(ByVal table As System.Data.DataTable)
            ' One element per DataRow, in table order.
            For Each row As System.Data.DataRow In table.Rows
                Me.Add(New CountReportByApplyDate(row))
            Next
        End Sub
#End Region

        ''' <summary>
        ''' A new list holding the same elements, so adding or removing items there doesn't change
        ''' this list.
        ''' </summary>
        Public Function ToBaseList() As System.Collections.Generic.List(Of Common.Domain.EntityBase)
            Return New System.Collections.Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CountReportByApplyDate)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CountReportByApplyDate)(Me, CountReportByApplyDate.ReaderPropertyInformation())
        End Function

    End Class
End Namespace
