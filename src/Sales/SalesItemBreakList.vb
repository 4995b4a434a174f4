' Collects SalesItemBreak records from every row of a data reader, closing the reader once after
' the last row, and can copy them into an MxBusinessObject list.
Namespace Sales
<Serializable()> Public Class SalesItemBreakList
	Inherits List(Of SalesItemBreak)

	Public Sub New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Do While reader.Read
			Me.Add(New SalesItemBreak(reader, False))
		Loop
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

End Class
End Namespace
