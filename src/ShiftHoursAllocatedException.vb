''' <summary>
''' Exception that carries only a caller-supplied message, passed to the Exception base.
''' </summary>
Public Class ShiftHoursAllocatedException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
