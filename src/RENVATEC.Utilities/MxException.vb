Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' Base of the application's own exceptions.
    ''' </summary>
    <Serializable()> _
    Public Class MxException
        Inherits Exception

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

End Namespace
