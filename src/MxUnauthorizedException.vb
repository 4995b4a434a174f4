''' -----------------------------------------------------------------------------
''' <summary>
''' The application exception to indicate that the requester is unauthorized to 
''' perform an operation.
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class MxUnauthorizedException
    Inherits RENVATEC.Utilities.MxException

#Region " Construction "

    Public Sub New()
        ' MyClass.New always calls this class's own message constructor, supplying the default
        ' text.
        MyClass.New("You are not authorized to complete this operation.")

    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)

    End Sub

#End Region


End Class
