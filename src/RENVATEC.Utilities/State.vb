Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' One state of a state engine: its id, the text shown for it and the colour it is drawn in.
    ''' </summary>
    <Serializable()> _
    Public Class State

        Private ReadOnly _id As Short
        Private ReadOnly _description As String
        Private ReadOnly _colour As String

        Public Sub New(ByVal id As Short, ByVal description As String, ByVal colour As String)
            _id = id
            _description = description
            _colour = colour
        End Sub

        Public ReadOnly Property Id() As Short
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return _description
            End Get
        End Property

        Public ReadOnly Property Colour() As String
            Get
                Return _colour
            End Get
        End Property

    End Class

    ''' <summary>
    ''' An object whose status is a State of a state engine.
    ''' </summary>
    Public Interface IStateEngineObject

        Property State() As State

    End Interface

End Namespace
