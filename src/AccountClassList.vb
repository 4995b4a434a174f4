''' <summary>
''' Plain list of AccountClass objects filled from every remaining reader row, which closes the
''' reader afterward; unlike the keyed collection, it accepts duplicate IDs.
''' </summary>
<Serializable()> _
Public Class AccountClassList
    Inherits List(Of AccountClass)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        While reader.Read()
            Me.Add(New AccountClass(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The new list holds the same object references, not copies.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
