' Holds ComparableStoreAnalysisColumnChart items as a List. It can be filled by reading an
' IDataReader to its end, copied into a List(Of EntityBase), or exposed as a reader through
' CreateReader.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera
<Serializable()> _
Public Class ComparableStoreAnalysisColumnChartList
    Inherits Generic.List(Of ComparableStoreAnalysisColumnChart)

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As Generic.IEnumerable(Of ComparableStoreAnalysisColumnChart))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Builds one item per row with closeAfterRead False so the loop can keep calling Read. The
    ''' Finally block then closes the reader once, only if closeAfterRead is True and it is still
    ''' open, even when a row constructor throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add(New ComparableStoreAnalysisColumnChart(reader, False))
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
    ''' ToArray copies the references, so the new list can be changed without touching this one, but
    ''' both lists share the same item objects.
    ''' </summary>
    Public Function ToBaseList() As Generic.List(Of EntityBase)
        Return New Generic.List(Of EntityBase)(Me.ToArray)
    End Function

#End Region

#Region " Created Reader "
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ComparableStoreAnalysisColumnChart)
        Return New MxBusinessObjectDataReader(Of ComparableStoreAnalysisColumnChart)(Me, ComparableStoreAnalysisColumnChart.ReaderPropertyInformation)
    End Function
#End Region

End Class
End Namespace
