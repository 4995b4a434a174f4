Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' The text shown for an enum value, with an optional second text (a detail or a resource key).
    ''' </summary>
    <AttributeUsage(AttributeTargets.Field, AllowMultiple:=False)> _
    Public Class EnumDescriptionAttribute
        Inherits Attribute

        Private ReadOnly _description As String
        Private ReadOnly _detail As String

        Public Sub New(ByVal description As String)
            Me.New(description, Nothing)
        End Sub

        Public Sub New(ByVal description As String, ByVal detail As String)
            _description = description
            _detail = detail
        End Sub

        Public ReadOnly Property Description() As String
            Get
                Return _description
            End Get
        End Property

        Public ReadOnly Property Detail() As String
            Get
                Return _detail
            End Get
        End Property

    End Class

End Namespace
