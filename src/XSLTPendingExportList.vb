''' <summary>
''' A generic List of <see cref="XSLTPendingExport" />.  Has methods to convert itself to a List of <see cref="MxBusinessObject" /> 
''' objects.
''' </summary>
<Serializable()> _
Public Class XSLTPendingExportList
    Inherits List(Of XSLTPendingExport)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Always closes the reader after the last row, so the caller cannot read further result sets
    ''' from it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read()
            Add(New XSLTPendingExport(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Converts this List into an List of BaseBusinessObjects
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Result is a ToArray snapshot, not a live view.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function
End Class
