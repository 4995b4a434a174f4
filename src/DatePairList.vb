' Collects DatePair objects, one per reader row, keeping the reader open between rows and closing
' it afterward; can copy its entries into an MxBusinessObject list.
<Serializable()> Partial Public Class DatePairList
    Inherits List(Of DatePair)

#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        While reader.Read()
            MyBase.Add(New DatePair(reader, False))
        End While
        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

#End Region

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function
End Class
