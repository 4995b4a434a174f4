Imports System.Configuration

Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' The application settings (appSettings of the application's .config file) that the business objects read.
    ''' </summary>
    Public Class MxAppSettings

        ''' <summary>
        ''' The machine whose message queues the application reads (key MessageQueueServer); empty, "." or "localhost"
        ''' for this machine.
        ''' </summary>
        Public Shared ReadOnly Property MessageQueueServer() As String
            Get
                Return ConfigurationManager.AppSettings("MessageQueueServer")
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Marks the members (of an enum of notifications, say) whose output can go through an XSLT transformation.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Field, AllowMultiple:=False)> _
    Public Class SupportsXSLTTransformationAttribute
        Inherits Attribute

    End Class

End Namespace
