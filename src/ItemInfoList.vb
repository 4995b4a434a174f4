' Builds a list with one ItemInfo per reader row, closes the reader afterward, and can return the
' items as base business objects.
Imports System.Collections.Generic

<Serializable()> _
Public Class ItemInfoList
    Inherits List(Of ItemInfo)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        While reader.Read()
            ' False keeps each item from closing the shared reader before the loop reads the next
            ' row.
            MyBase.Add(New ItemInfo(reader, False))
        End While
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub
#End Region

#Region "Public members"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function


#End Region

End Class
