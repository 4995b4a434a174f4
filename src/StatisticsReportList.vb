''' <summary>
''' Holds StatisticsReport items, filled row by row from an open data reader or a DataTable. It can
''' also return them as a general business-object list, expose them through a typed data reader, or
''' build a copy in which each item is passed to a new StatisticsReport.
''' </summary>
<Serializable()> Public Class StatisticsReportList
    Inherits System.Collections.Generic.List(Of StatisticsReport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read
                Me.Add(New StatisticsReport(reader, False))
            Loop
        Finally
            ' This runs even if Read or an item's construction throws, so the reader is closed
            ' whenever closeAfterRead is True and it is still open.
            If reader.IsClosed = False Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each dr As DataRow In table.Rows
            Me.Add(New StatisticsReport(dr))
        Next
    End Sub

    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        ' ToArray takes a snapshot, so adding or removing entries in the returned list leaves this
        ' list unchanged, though both hold the same item objects.
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of StatisticsReport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of StatisticsReport)(Me, StatisticsReport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As StatisticsReportList
        Dim newList As New StatisticsReportList

        ' An empty list yields an empty copy.
        For Each item As StatisticsReport In Me
            newList.Add(New StatisticsReport(item))
        Next

        Return newList
    End Function
End Class
