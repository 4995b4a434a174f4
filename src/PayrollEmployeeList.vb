''' <summary>
''' Fills a serializable list with one PayrollEmployee per row read from a data reader, then closes
''' it; also copies into an MxBusinessObject list.
''' </summary>
<Serializable()> Public Class PayrollEmployeeList
    Inherits List(Of PayrollEmployee)
    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read
            Me.Add(New PayrollEmployee(reader, False))
        Loop
        ' The reader ends closed after construction, even when empty.
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function
End Class
