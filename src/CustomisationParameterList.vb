''' <summary>
''' Fills a serializable list of CustomisationParameter from every remaining reader row, then closes
''' the reader if it is still open; ToBusinessObjectList returns the same items in a new
''' MxBusinessObject list.
''' </summary>
<Serializable()> _
Public Class CustomisationParameterList
	Inherits System.Collections.Generic.List(Of CustomisationParameter)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Do While reader.Read()
			MyBase.Add(New CustomisationParameter(reader, False))
		Loop
		'close the reader here
		If reader.IsClosed = False Then
			reader.Close()
		End If
	End Sub

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

End Class
