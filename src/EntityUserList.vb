''' <summary>
''' The sites (EntityUser rows) a user may work at.
''' </summary>
<Serializable()> _
Public Class EntityUserList
    Inherits List(Of EntityUser)
End Class
