' Gathers QueuePacingConfiguration objects into a list, either copied from an existing sequence or
' read one per row from a data reader. The list is exposed as EntityBase items or through a reader
' over the five properties QueuePacingConfiguration lists.
Imports System.Data.SqlClient
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


Namespace BaseSystem.Queues
    <Serializable()>
    Public Class QueuePacingConfigurationList
        Inherits List(Of QueuePacingConfiguration)


        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of QueuePacingConfiguration))
            ' Copies the sequence's references into a new list; the items themselves are shared,
            ' not cloned.
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read()
                    ' False keeps the reader open for the loop; the Finally block closes it once,
                    ' even after a failing row, when closeAfterRead is True.
                    Me.Add(New QueuePacingConfiguration(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of QueuePacingConfiguration)
            Return New MxBusinessObjectDataReader(Of QueuePacingConfiguration)(Me, QueuePacingConfiguration.ReaderPropertyInformation)
        End Function

    End Class
End Namespace
