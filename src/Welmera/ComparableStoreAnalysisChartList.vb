' Holds ComparableStoreAnalysisChart items as a List. It can be filled by looping an IDataReader
' one row at a time, copied into a List(Of EntityBase), or exposed again as a reader through
' CreateReader.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera
<Serializable()> _
Public Class ComparableStoreAnalysisChartList
    Inherits Generic.List(Of ComparableStoreAnalysisChart)

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As Generic.IEnumerable(Of ComparableStoreAnalysisChart))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each item is built with closeAfterRead False so the reader stays open for the next Read. The
    ''' Finally block closes it once, only when asked and only if it is still open, even when a row
    ''' throws part way.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add(New ComparableStoreAnalysisChart(reader, False))
            End While
        Finally
            If (reader.IsClosed = False) Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region " ToBaseList "
    ''' <summary>
    ''' ToArray copies the element references, so adding or removing in the new list leaves this one
    ''' alone, while edits to an item show in both.
    ''' </summary>
    Public Function ToBaseList() As Generic.List(Of EntityBase)
        Return New Generic.List(Of EntityBase)(Me.ToArray)
    End Function

#End Region

#Region " Created Reader "
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ComparableStoreAnalysisChart)
        Return New MxBusinessObjectDataReader(Of ComparableStoreAnalysisChart)(Me, ComparableStoreAnalysisChart.ReaderPropertyInformation)
    End Function
#End Region

End Class
End Namespace
