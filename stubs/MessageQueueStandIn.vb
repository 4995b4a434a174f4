' STAND-IN, not the product: no MSMQ server can be had here, so this file stands in for the two System.Messaging classes
' that MsmqHelper uses. It keeps each queue as a folder of message files (one file a message) under a root folder, the
' appSettings key MessageQueueStandInRoot of the application's .config file (default: the folder "queues" beside the
' application), and holds only this machine's queues: a path names ".", "localhost" or this machine's name, or it is
' refused. Declared in MsmqHelper's own namespace, these classes take the place of System.Messaging's there; leave this
' file out of the build (the stubs item of the vbproj) and MsmqHelper asks a real MSMQ server.
Imports System.Configuration
Imports System.IO

Namespace Global.Brinofen.MsmqLibs

    Public Class MessageQueue
        Implements IDisposable

        Private ReadOnly _folder As String

        Public Sub New(ByVal path As String)
            Dim name As String = path
            Const direct As String = "FORMATNAME:DIRECT=OS:"
            If name.StartsWith(direct, StringComparison.OrdinalIgnoreCase) Then name = name.Substring(direct.Length)
            Dim slash As Integer = name.IndexOf("\"c)
            If slash < 0 Then Throw New ArgumentException("A queue path is machine\queue: " & path, "path")
            Dim machine As String = name.Substring(0, slash)
            If machine <> "." AndAlso Not machine.Equals("localhost", StringComparison.OrdinalIgnoreCase) AndAlso _
               Not machine.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("The message queue stand-in holds only this machine's queues: " & path)
            End If
            Dim root As String = ConfigurationManager.AppSettings("MessageQueueStandInRoot")
            If String.IsNullOrEmpty(root) Then root = "queues"
            _folder = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, root, name.Substring(slash + 1).Replace("\"c, System.IO.Path.DirectorySeparatorChar))
        End Sub

        Public Function GetMessageEnumerator2() As MessageEnumerator
            If Not Directory.Exists(_folder) Then Throw New InvalidOperationException("The queue does not exist: " & _folder)
            Return New MessageEnumerator(Directory.GetFiles(_folder))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class MessageEnumerator
        Implements IDisposable

        Private ReadOnly _messages As String()
        Private _position As Integer = -1

        Friend Sub New(ByVal messages As String())
            _messages = messages
        End Sub

        Public Function MoveNext() As Boolean
            If _position < _messages.Length Then _position += 1
            Return _position < _messages.Length
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
