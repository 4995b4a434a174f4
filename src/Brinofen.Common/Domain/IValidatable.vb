Namespace Global.Brinofen.Common.Domain

    ''' <summary>
    ''' An object that can say whether it is valid and hold the results of the checks made on it.
    ''' </summary>
    Public Interface IValidatable

        Function IsValid() As Boolean

        ReadOnly Property ValidationResults() As List(Of ValidationResult)

    End Interface

    ''' <summary>
    ''' Checks a target, adding what it finds to the target; True when the target passed.
    ''' </summary>
    Public Interface IValidator(Of T)

        Function Validate(ByVal target As T) As Boolean

    End Interface

End Namespace
