Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' One loyalty employee import row, with the members its list calls.
''' </summary>
<Serializable()> _
Public Class LoyaltyEmployeeImport
    Inherits EntityBase

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal source As LoyaltyEmployeeImport)
    End Sub

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return New PropertyInfoCollection
    End Function

End Class
