''' <summary>
''' Builds a serializable list of CustomerInformation from a data reader. Each row is built with its
''' own close flag off, so the shared reader stays open until the loop ends. The list can also widen
''' itself, wrap itself in a reader, or copy itself item by item.
''' </summary>
<Serializable()> _
Public Class CustomerInformationList
    Inherits System.Collections.Generic.List(Of CustomerInformation)

    Public Sub New()
        MyBase.New()
    End Sub

Public Sub New(ByVal collection As IEnumerable(Of CustomerInformation))
MyBase.New(collection)
End Sub

Public Sub New(ByVal reader As IDataReader)
' Defaults to closing the reader once every row has been read.
Me.New(reader, True)
End Sub

Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
Try
Do While reader.Read()
MyBase.Add(New CustomerInformation(reader, False))
Loop
Finally
'close the reader here
If reader.IsClosed = False Then
' Runs even if a row constructor throws; with closeAfterRead False the caller keeps ownership of
' the still-open reader.
If closeAfterRead Then
	reader.Close()
End If
End If
End Try
End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
End Function

Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerInformation)
Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerInformation)(Me, CustomerInformation.ReaderPropertyInformation)
End Function

    Public Function Copy() As CustomerInformationList
        Dim objList As CustomerInformationList = New CustomerInformationList()
        For Each obj In Me
            objList.Add(New CustomerInformation(obj))
        Next
        Return objList
    End Function

End Class
