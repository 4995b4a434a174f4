''' <summary>
''' Loads transfer rows from a data reader, closing it afterwards, and copies the rows into a list
''' of MxBusinessObject.
''' </summary>
<Serializable()> _
Public Class EmployeeTransferList
	Inherits List(Of EmployeeTransfer)

#Region " Constructor Region "

	Public Sub New()
	End Sub

	Public Sub New(reader As System.Data.IDataReader)

		While reader.Read
			MyBase.Add(New EmployeeTransfer(reader, False))
		End While

		' There is no Finally, so this close runs only when the loop finishes without an
		' exception.
		If Not reader.IsClosed Then
			reader.Close()
		End If

	End Sub
#End Region

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(ToArray())
	End Function

End Class
