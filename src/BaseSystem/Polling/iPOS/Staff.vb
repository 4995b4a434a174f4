Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace BaseSystem.Polling.iPOS

    ''' <summary>
    ''' A staff row of the iPOS polling data (StaffList). No file of this code names its columns, so it loads none.
    ''' </summary>
    <Serializable()> _
    Public Class Staff
        Inherits MxBusinessObject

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
