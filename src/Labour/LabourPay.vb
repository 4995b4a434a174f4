Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Labour
    ''' <summary>
    ''' One trading day of an employee's job, to which BaseLabourAnalyser apportions shift and leave
    ''' hours as PayAllocations.
    ''' </summary>
    <Serializable()> _
    Public Class LabourPay
        Inherits EntityBase

        Public Property TradingDay As Date
        Public Property TradingDayRange As DateRange
        Public Property EntityId As Long
        Public Property EmployeeId As Long
        Public Property JobId As Integer
        Public Property JobPayRate As Decimal
        Public ReadOnly Property PayAllocations As New PayAllocationCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal tradingDay As Date, ByVal tradingDayRange As DateRange, ByVal entityId As Long, ByVal employeeId As Long, ByVal jobId As Integer)
            Me.TradingDay = tradingDay
            Me.TradingDayRange = tradingDayRange
            Me.EntityId = entityId
            Me.EmployeeId = employeeId
            Me.JobId = jobId
        End Sub

        ''' <summary>
        ''' Adds hours of a category to this day, onto the day's allocation of that category where
        ''' there is one, and counts them as allocated on the shift or absence they come from.
        ''' </summary>
        Public Sub AddHours(ByVal category As LabourPayCategory, ByVal labourTimeSpan As LabourTimeSpan, ByVal hours As Double, ByVal penaltyRate As Decimal, ByVal startTime As Date)
            Dim shift As AttendShift = TryCast(labourTimeSpan, AttendShift)
            Dim absence As EmployeeAbsence = TryCast(labourTimeSpan, EmployeeAbsence)
            Dim allocation As New PayAllocation(TradingDay, EntityId, EmployeeId, JobId, category, TypeOf labourTimeSpan Is ScheduledShift, startTime, hours, penaltyRate,
                                                If(absence Is Nothing, CType(Nothing, Integer?), absence.AbsenceReasonID), 0D, JobPayRate,
                                                If(shift Is Nothing, CType(Nothing, Long?), shift.AttendShiftID))
            If PayAllocations.Contains(allocation.Key) Then
                PayAllocations(allocation.Key).Hours += hours
            Else
                PayAllocations.Add(allocation)
            End If
            labourTimeSpan.HoursAllocated += hours
        End Sub

    End Class

    <Serializable()> _
    Public Class LabourPayCollection
        Inherits List(Of LabourPay)

        Public Function FindByJob(ByVal jobId As Integer) As LabourPayCollection
            Dim result As New LabourPayCollection
            result.AddRange(FindAll(Function(lp) lp.JobId = jobId))
            Return result
        End Function

    End Class
End Namespace
