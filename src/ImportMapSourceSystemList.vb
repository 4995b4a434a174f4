''' <summary>
''' Fills a serializable list of ImportMapSourceSystem from reader rows, closes the reader at the
''' end, and can wrap itself in a business-object reader.
''' </summary>
<Serializable()> _
Public Class ImportMapSourceSystemList
	Inherits System.Collections.Generic.List(Of ImportMapSourceSystem)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Do While reader.Read()
			MyBase.Add(New ImportMapSourceSystem(reader, False))
		Loop
		'close the reader here
		If reader.IsClosed = False Then
			reader.Close()
		End If
	End Sub

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ImportMapSourceSystem)
		' Passes PropertyInformation, so the reader exposes ImportMapSourceID and SourceSystemName
		' in that order.
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ImportMapSourceSystem)(Me, ImportMapSourceSystem.PropertyInformation)
	End Function

End Class
