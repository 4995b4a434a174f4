' Declares a generic processor that takes one input of type T and returns nothing.
Namespace BaseSystem.Rules
Public Interface IRuleProcessor(Of T)
    Sub Process(ByVal input As T)
End Interface

End Namespace
