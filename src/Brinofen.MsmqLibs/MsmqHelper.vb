Imports System.Messaging

Namespace Global.Brinofen.MsmqLibs

    Public Class MsmqHelper

        ''' <summary>
        ''' The number of messages in the queue, given by its path or format name (".\orders",
        ''' "FORMATNAME:DIRECT=OS:server\orders").
        ''' </summary>
        Public Shared Function GetCount(ByVal queuePath As String) As Integer
            Dim count As Integer = 0
            Using queue As New MessageQueue(queuePath)
                Using messages As MessageEnumerator = queue.GetMessageEnumerator2()
                    While messages.MoveNext()
                        count += 1
                    End While
                End Using
            End Using
            Return count
        End Function

    End Class

End Namespace
