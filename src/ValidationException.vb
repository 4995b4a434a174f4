Imports System.Text

''' <summary>
''' Base Exception Thrown when Validation Errors are encountered.
''' </summary>
Public Class ValidationException
    Inherits RENVATEC.Utilities.MxException

#Region "private DataMembers"
    ''' <summary>
    ''' Optional. Without it, ToString falls back to the base exception text.
    ''' </summary>
    Private _validationObject As IValidatable
#End Region


#Region "Constructors"

    ''' <summary>
    ''' Base Validation Exception with no additional information.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Base Validation Exception with a Message
    ''' </summary>
    Public Sub New(ByVal message As String)
        MyBase.New(message)

    End Sub

    ''' <summary>
    ''' Base Validation Exception with the Object Holding the Errors
    ''' </summary>
    ''' <param name="validationObject">Object Holding Validation Errors</param>
    Public Sub New(ByVal validationObject As IValidatable)
        MyBase.New()

        Me._validationObject = validationObject

    End Sub

    ''' <summary>
    ''' Base Validation Exception with the Object Holding the Errors
    ''' </summary>
    ''' <param name="message">String Message to Include with the Exception</param>
    ''' <param name="validationObject">Object Holding Validation Errors</param>
    Public Sub New(ByVal message As String, ByVal validationObject As IValidatable)
        MyBase.New(message)

        Me._validationObject = validationObject

    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property ValidationObject() As IValidatable
        Get
            Return Me._validationObject
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns a String of Collection of Errors 
    ''' </summary>
    Public Overrides Function ToString() As String

        ' With no validation object, the base text, including the stack trace, is returned.
        If Me._validationObject Is Nothing Then
            Return MyBase.ToString()
        End If

        Dim sb As New StringBuilder()
        ' Works from a snapshot of the errors at the time ToString is called.
        Dim errors As MxEvent() = Me._validationObject.ValidationErrors.ToArray()
        For Each item As MxEvent In errors
            ' Every message gets a trailing "<BR>", so errors A and B give "A<BR>B<BR>".
            sb.Append(item.Text & "<BR>")
        Next

        ' With a validation object present, the message and stack trace are left out. An empty
        ' error list gives an empty string.
        Return sb.ToString()

    End Function

#End Region

End Class
