''' <summary>
''' Typed list of AccountExport rows, filled from an IDataReader in one pass that closes the reader,
''' and copied into an MxBusinessObject list on request.
''' </summary>
<Global.System.Serializable()> _
 Public Class AccountExportList
	Inherits List(Of AccountExport)
	Public Sub New()
	End Sub
	Public Sub New(reader As IDataReader)
		While reader.Read()
			Add(New AccountExport(reader, False))
		End While
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(ToArray())
	End Function

End Class
