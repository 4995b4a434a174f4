''' <summary>
''' Serializable list of WeeklySellThroughByColour objects, loaded from an IDataReader or a
''' DataTable and handed out as a data reader, EntityBase items or a copy.
''' </summary>
<System.Serializable()> _
Public Class WeeklySellThroughByColourList
    Inherits List(Of WeeklySellThroughByColour)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' The single-argument overload passes True here; each item gets False so it doesn't close the
    ''' reader mid-loop, and the Finally closes it only after reading, failed or not.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New WeeklySellThroughByColour(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    Public Sub New(ByVal table As System.Data.DataTable)
        For Each row As System.Data.DataRow In table.Rows()
            MyBase.Add(New WeeklySellThroughByColour(row))
        Next
    End Sub
    Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
        Return New List(Of Common.Domain.EntityBase)(Me.ToArray())
    End Function
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySellThroughByColour)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySellThroughByColour)(Me, WeeklySellThroughByColour.ReaderPropertyInformation())
    End Function
    ''' <summary>
    ''' Each element of the copy is a new instance built from the matching item, so the two lists
    ''' can gain or lose items independently.
    ''' </summary>
    Public Function Copy() As WeeklySellThroughByColourList
        Dim clone As New WeeklySellThroughByColourList()
        For Each item As WeeklySellThroughByColour In Me
            clone.Add(New WeeklySellThroughByColour(item))
        Next
        Return clone
    End Function
End Class
