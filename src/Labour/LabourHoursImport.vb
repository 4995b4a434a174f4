Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Labour
    ''' <summary>
    ''' One imported row of hours worked: an employee's hours on a job at an entity on a business day.
    ''' </summary>
    <Serializable()> _
    Public Class LabourHoursImport
        Inherits EntityBase

        Public Property EntityID As Long
        Public Property EmployeeID As Long
        Public Property JobID As Long
        Public Property BusinessDay As Date
        Public Property Hours As Double

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads the current row only; pass closeAfterRead False while more rows follow.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            EntityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            EmployeeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue)
            JobID = DataHelper.TryGetValueFromReader(Of Long)(reader, "JobID", Long.MinValue)
            BusinessDay = DataHelper.TryGetValueFromReader(Of Date)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
            Hours = DataHelper.TryGetValueFromReader(Of Double)(reader, "Hours", 0.0)
            If closeAfterRead Then reader.Close()
        End Sub

        Public Sub New(ByVal source As LabourHoursImport)
            EntityID = source.EntityID
            EmployeeID = source.EmployeeID
            JobID = source.JobID
            BusinessDay = source.BusinessDay
            Hours = source.Hours
        End Sub

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection()
            For Each name As String In New String() {"EntityID", "EmployeeID", "JobID", "BusinessDay", "Hours"}
                info.Add(GetType(LabourHoursImport).GetProperty(name))
            Next
            Return info
        End Function

    End Class
End Namespace
