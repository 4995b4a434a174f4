''' <summary>
''' Fills a serializable list of ImportMapSourceInstance from a data reader, closing the reader once
''' all rows are read. The list can also widen itself, wrap itself in a reader, or copy itself.
''' </summary>
<Serializable()> _
Public Class ImportMapSourceInstanceList
	Inherits System.Collections.Generic.List(Of ImportMapSourceInstance)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Do While reader.Read()
			' False stops each row object from closing the reader the loop is still reading.
			MyBase.Add(New ImportMapSourceInstance(reader, False))
		Loop
		'close the reader here
		If reader.IsClosed = False Then
			reader.Close()
		End If
	End Sub

	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ImportMapSourceInstance)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ImportMapSourceInstance)(Me, ImportMapSourceInstance.ReaderPropertyInformation)
	End Function

       Public Function Copy() As ImportMapSourceInstanceList
           Dim objList As ImportMapSourceInstanceList = New ImportMapSourceInstanceList()
           For Each obj In Me
               ' Copy rebuilds every element with the ImportMapSourceInstance copy constructor
               ' rather than sharing references.
               objList.Add(New ImportMapSourceInstance(obj))
           Next
           Return objList
       End Function

End Class
