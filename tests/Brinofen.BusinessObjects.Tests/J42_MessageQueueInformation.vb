Imports System.Configuration
Imports System.IO
Imports Brinofen.BusinessObjects.BaseSystem.Queues

''' <summary>J42: a queue's length is asked of the queue (through the MSMQ stand-in) once, and the size check is strictly
''' greater.</summary>
Public Class J42_MessageQueueInformation

    <Fact>
    Public Sub J42_Length_is_read_once_from_the_local_queue_and_only_a_longer_queue_exceeds_the_maximum()
        Dim root As String = If(ConfigurationManager.AppSettings("MessageQueueStandInRoot"), "queues")
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, root, "j42orders")
        Directory.CreateDirectory(folder)
        For Each message As String In Directory.GetFiles(folder)
            File.Delete(message)
        Next
        For i As Integer = 1 To 3
            File.WriteAllText(Path.Combine(folder, i & ".msg"), "message " & i)
        Next

        Dim info As New MessageQueueInformation("j42orders")
        Assert.Equal(".\j42orders", info.QueueFormatName)
        Assert.False(info.MaximumQueueSizeExceeded(3))
        Assert.True(info.MaximumQueueSizeExceeded(2))

        File.WriteAllText(Path.Combine(folder, "4.msg"), "message 4")
        Assert.Equal(3, info.Length)
        Assert.Equal(4, New MessageQueueInformation("j42orders").Length)

        ' Without a queue name there is no path to ask.
        Assert.Equal(String.Empty, New MessageQueueInformation(New Hashtable()).QueueFormatName)
    End Sub

End Class
