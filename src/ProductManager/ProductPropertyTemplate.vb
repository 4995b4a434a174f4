Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace ProductManager

    ''' <summary>
    ''' A product property template row (ProductPropertyTemplateList). No file of this code names its columns, so it loads none.
    ''' </summary>
    <Serializable()> _
    Public Class ProductPropertyTemplate
        Inherits EntityBase

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            If closeAfterRead Then reader.Close()
        End Sub

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return New PropertyInfoCollection()
        End Function

    End Class

End Namespace
