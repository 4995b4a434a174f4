Imports System.Xml.Serialization

Namespace Global.Brinofen.Common.Domain

    ''' <summary>
    ''' A business object that keeps the results of the validations run on it; it is valid while it holds none.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class ValidatableEntityBase
        Inherits EntityBase
        Implements IValidatable

        Private ReadOnly _validationResults As New List(Of ValidationResult)

        Public Overridable Function IsValid() As Boolean Implements IValidatable.IsValid
            Return _validationResults.Count = 0
        End Function

        <XmlIgnore()> _
        Public ReadOnly Property ValidationResults() As List(Of ValidationResult) Implements IValidatable.ValidationResults
            Get
                Return _validationResults
            End Get
        End Property

    End Class

End Namespace
