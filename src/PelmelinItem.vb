''' <summary>
''' An item tracked for the Pelmelin projection, with the members its list calls. No file of this code names its
''' columns, so it loads none.
''' </summary>
<Serializable()> _
Public Class PelmelinItem
    Inherits MxBusinessObject

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        If closeAfterRead Then reader.Close()
    End Sub

End Class
