''' <summary>
''' Fills a serializable list of DataImportTask from a data reader. Each row's object is created
''' with its close flag off, so only this constructor decides when the reader closes.
''' </summary>
<Serializable()> _
Public Class DataImportTaskList
     Inherits System.Collections.Generic.List(Of DataImportTask)

    Public Sub New()
        MyBase.New()
    End Sub

Public Sub New(ByVal collection As IEnumerable(Of DataImportTask))
MyBase.New(collection)
End Sub

Public Sub New(ByVal reader As IDataReader)
Me.New(reader, True)
End Sub

Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
Try
 Do While reader.Read()
  ' Passing False keeps each row object from closing the reader that the loop still needs for the
  ' next row.
  MyBase.Add(New DataImportTask(reader, False))
 Loop
Finally
 'close the reader here
 If reader.IsClosed = False Then
  If closeAfterRead Then
 	 reader.Close()
  End If
 End If
End Try
End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
End Function

Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of DataImportTask)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of DataImportTask)(Me, DataImportTask.ReaderPropertyInformation)
End Function

    Public Function Copy() As DataImportTaskList
        Dim objList As DataImportTaskList = New DataImportTaskList()
        For Each obj In Me
            ' Each element is rebuilt through the DataImportTask copy constructor, so the new list
            ' does not share element objects with this one.
            objList.Add(New DataImportTask(obj))
        Next
        Return objList
    End Function

End Class
