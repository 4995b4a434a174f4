Namespace Global.Brinofen.Common.Domain

    ''' <summary>
    ''' One finding of a validation; subclasses carry the details.
    ''' </summary>
    <Serializable()> _
    Public Class ValidationResult
        Inherits EntityBase

    End Class

End Namespace
