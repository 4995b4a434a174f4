Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' One fully costed labour import row, with the members its list calls.
''' </summary>
<Serializable()> _
Public Class FullyCostedLabourImport
    Inherits EntityBase

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal source As FullyCostedLabourImport)
    End Sub

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return New PropertyInfoCollection
    End Function

End Class
