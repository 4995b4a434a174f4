''' <exclude />
<Serializable()>
Public Class DatePatternList
    Inherits List(Of DatePattern)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        ' Each DatePattern is built with closeAfterRead False so the loop can keep calling Read;
        ' the reader is closed once, after the last row.
        Do While reader.Read()
            MyBase.Add(New DatePattern(reader, False))
        Loop

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
