Namespace Global.Brinofen.Common.Domain

    ''' <summary>
    ''' The controller of the task that runs a piece of work (an import, say), handed along with it.
    ''' </summary>
    Public Interface ITaskController
    End Interface

End Namespace
