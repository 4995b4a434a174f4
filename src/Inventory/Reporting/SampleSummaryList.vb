' Holds SampleSummary entities filled from a collection or from every row of an IDataReader,
' converts them to EntityBase items or an MxBusinessObjectDataReader, and can build a copy of
' itself through Copy.
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Inventory.Reporting
    <Serializable()> _
    Public Class SampleSummaryList
        Inherits List(Of SampleSummary)

        Public Sub New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of SampleSummary))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    Me.Add(New SampleSummary(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray())
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of SampleSummary)
            Return New MxBusinessObjectDataReader(Of SampleSummary)(Me, SampleSummary.ReaderPropertyInformation())
        End Function

        ' Make a deep copy of the entity
        Public Function Copy() As SampleSummaryList
            Dim listCopy As New SampleSummaryList()

            ' Each element goes through SampleSummary's copying constructor and the result is
            ' added in the same order, so adding to or removing from the copy leaves this list
            ' unchanged; an empty list gives an empty copy.
            For Each summary As SampleSummary In Me
                listCopy.Add(New SampleSummary(summary))
            Next

            Return listCopy
        End Function
    End Class
End Namespace
