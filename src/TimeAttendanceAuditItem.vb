''' <summary>
''' An audit item of the time and attendance category (AuditItem.AuditCategory.Attendance).
''' </summary>
<Serializable()> _
Public Class TimeAttendanceAuditItem
    Inherits AuditItem

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New(reader, closeAfterRead)
    End Sub

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
