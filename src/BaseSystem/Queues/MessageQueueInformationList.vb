' Collects one MessageQueueInformation per row of a data reader. The list is exposed as a list of
' EntityBase or through a reader over the QueueName property set.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace BaseSystem.Queues
    <Serializable()>
    Public Class MessageQueueInformationList
        Inherits List(Of MessageQueueInformation)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            ' The one-argument form closes the reader after loading.
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read()
                    Me.Add(New MessageQueueInformation(reader, False))
                End While
            Finally
                ' Runs after the last row or after a failing row; a reader that is already closed
                ' is left as it is.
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

        Public Function CreateReader() As MxBusinessObjectDataReader(Of MessageQueueInformation)
            Return New MxBusinessObjectDataReader(Of MessageQueueInformation)(Me, MessageQueueInformation.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
