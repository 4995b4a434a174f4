''' <summary>
''' A generic List of <see cref="XSLTManagerDetails" />.  Has methods to convert itself to a List of <see cref="MxBusinessObject" /> 
''' objects.
''' </summary>
<Serializable()> _
Public Class XSLTManagerDetailsList
    Inherits List(Of XSLTManagerDetails)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        While reader.Read()
            Add(New XSLTManagerDetails(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Converts this List into an List of BaseBusinessObjects
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function
End Class
