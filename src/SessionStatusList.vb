''' <summary>
''' Fills a list of SessionStatus from every remaining row of a reader, then closes the reader after
''' the last row without a Finally block. It can also copy its items into a list of
''' MxBusinessObject.
''' </summary>
<Serializable()> _
Public Class SessionStatusList
    Inherits System.Collections.Generic.List(Of SessionStatus)

#Region "Constructors\Destructor"

    Public Sub New()

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Do While (reader.Read)
            MyBase.Add(New SessionStatus(reader, False))
        Loop
        If Not reader.IsClosed Then reader.Close()
    End Sub

#End Region

    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class
