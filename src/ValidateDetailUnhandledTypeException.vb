Option Strict On
Option Explicit On


Public Class ValidateDetailUnhandledTypeException
    Inherits System.Exception

    ' If we do not or we cannot create a more specific 
    ' exception subclass for this error, 
    ' then we at the very least will set the additional 
    ' custom property ValidationCode of the exception so
    ' it can be evaluated programmatically somewhere in 
    ' the process to take the appropriate action.
    Private _validationCode As String
    ''' <summary>
    ''' Set only by the constructor and never changed afterwards.
    ''' </summary>
    Public ReadOnly Property ValidationCode() As String
        Get
            Return _validationCode
        End Get
    End Property

    ''' <summary>
    ''' The message is left at the base default. Only the code identifies the validation
    ''' failure.
    ''' </summary>
    Public Sub New(ByVal validationCode As String)
        MyBase.New()
        _validationCode = validationCode
    End Sub
End Class
