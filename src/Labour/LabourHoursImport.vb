Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Labour
    ''' <summary>
    ''' One imported row of hours worked, with the members its list calls. No file of this code names its columns, so it
    ''' loads none.
    ''' </summary>
    <Serializable()> _
    Public Class LabourHoursImport
        Inherits EntityBase

        Public Sub New()
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            If closeAfterRead Then reader.Close()
        End Sub

        Public Sub New(ByVal source As LabourHoursImport)
        End Sub

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return New PropertyInfoCollection()
        End Function

    End Class
End Namespace
