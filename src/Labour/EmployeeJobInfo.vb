Namespace Labour
    ''' <summary>
    ''' An employee's job as the labour analyser sees it: the EmployeeJob with its break pay
    ''' settings. A pay rate of zero or less counts as not set, so PayRate is then Nothing.
    ''' </summary>
    <Serializable()> _
    Public Class EmployeeJobInfo
        Inherits EmployeeJob

        Public Property PayAllBreaks As Boolean
        Public Property PayAllBreaksFrom As Date?

        Public Shadows Property PayRate As Decimal?
            Get
                If MyBase.PayRate > 0D Then Return MyBase.PayRate
                Return Nothing
            End Get
            Set(ByVal value As Decimal?)
                MyBase.PayRate = value.GetValueOrDefault()
            End Set
        End Property

    End Class

    <Serializable()> _
    Public Class EmployeeJobInfoList
        Inherits List(Of EmployeeJobInfo)

        Public Function FindByEmployeeIdJobId(ByVal employeeId As Long, ByVal jobId As Long) As EmployeeJobInfo
            Return Find(Function(ej) ej.EmployeeID = employeeId AndAlso ej.JobID = jobId)
        End Function

        Public Function FindPrimary(ByVal employeeId As Long) As EmployeeJobInfo
            Return Find(Function(ej) ej.EmployeeID = employeeId AndAlso ej.IsPrimary)
        End Function

    End Class
End Namespace
