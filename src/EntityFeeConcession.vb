Imports RENVATEC.Utilities

''' <summary>
''' A concession on a store fee, with the members its list calls. No file of this code names its columns, so it loads
''' none.
''' </summary>
<Serializable()> _
Public Class EntityFeeConcession
    Inherits MxBusinessObject

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Return New PropertyInfoCollection()
    End Function

End Class
