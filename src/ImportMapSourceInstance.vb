Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' One import map source instance row, with the members its list calls.
''' </summary>
<Serializable()> _
Public Class ImportMapSourceInstance
    Inherits MxBusinessObject

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal source As ImportMapSourceInstance)
    End Sub

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return New PropertyInfoCollection
    End Function

End Class
