Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Labour
    ''' <summary>
    ''' Hours of one pay category that a LabourPay day holds for an employee's job. Key joins the
    ''' trading day, entity, employee, job and category: a day holds one allocation of each.
    ''' </summary>
    <Serializable()> _
    Public Class PayAllocation
        Inherits EntityBase

        Public Overridable Property TradingDay As Date
        Public Overridable Property EntityID As Long
        Public Overridable Property EmployeeID As Long
        Public Overridable Property JobID As Integer
        ''' <summary>
        ''' Holds the category value itself despite the ID suffix; Key turns it into its integer
        ''' value with CInt.
        ''' </summary>
        Public Overridable Property LabourPayCategoryID As LabourPayCategory
        Public Overridable Property IsScheduled As Boolean
        Public Overridable Property StartTime As Date
        ''' <summary>
        ''' The only field LabourPay.AddHours changes after an allocation is stored: hours for a Key
        ''' already present are added here instead of creating a new allocation.
        ''' </summary>
        Public Overridable Property Hours As Double
        Public Overridable Property PenaltyRate As Decimal
        Public Overridable Property AbsenceReasonID As Integer?
        Public Overridable Property ActualCost As Decimal
        Public Overridable Property PayRate As Decimal
        Public Overridable Property ShiftId As Long?

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies each argument unchanged with no checks; LabourPay.AddHours passes 0 for
        ''' actualCost and the day's job pay rate for payRate.
        ''' </summary>
        Public Sub New(ByVal tradingDay As Date, ByVal entityID As Long, ByVal employeeID As Long, ByVal jobID As Integer, ByVal labourPayCategoryID As LabourPayCategory,
                       ByVal isScheduled As Boolean, ByVal startTime As Date, ByVal hours As Double, ByVal penaltyRate As Decimal, ByVal absenceReasonID As Integer?,
                       ByVal actualCost As Decimal, ByVal payRate As Decimal, ByVal shiftId As Long?)
            Me.TradingDay = tradingDay
            Me.EntityID = entityID
            Me.EmployeeID = employeeID
            Me.JobID = jobID
            Me.LabourPayCategoryID = labourPayCategoryID
            Me.IsScheduled = isScheduled
            Me.StartTime = startTime
            Me.Hours = hours
            Me.PenaltyRate = penaltyRate
            Me.AbsenceReasonID = absenceReasonID
            Me.ActualCost = actualCost
            Me.PayRate = payRate
            Me.ShiftId = shiftId
        End Sub

        Public ReadOnly Property Key As String
            Get
                ' The trading day is formatted without its time, and start time, penalty rate,
                ' shift and absence reason are not part of Key. Example: entity 3, employee 42,
                ' job 7 and a category of value 2 give the day's yyyyMMdd digits followed by
                ' _3_42_7_2.
                Return String.Format("{0:yyyyMMdd}_{1}_{2}_{3}_{4}", TradingDay, EntityID, EmployeeID, JobID, CInt(LabourPayCategoryID))
            End Get
        End Property

        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection()
            ' Each name must match a property exactly, since GetProperty returns Nothing for an
            ' unknown name and that Nothing would be added; properties are added in this order.
            For Each name As String In New String() {"TradingDay", "EntityID", "EmployeeID", "JobID", "LabourPayCategoryID", "IsScheduled", "StartTime",
                                                     "Hours", "PenaltyRate", "AbsenceReasonID", "ActualCost", "PayRate", "ShiftId"}
                info.Add(GetType(PayAllocation).GetProperty(name))
            Next
            Return info
        End Function

    End Class

    <Serializable()> _
    Public Class PayAllocationCollection
        Inherits Brinofen.Common.Collections.KeyedCollection(Of String, PayAllocation)

        ''' <summary>
        ''' Items are keyed by Key, which is why LabourPay.AddHours checks Contains before Add and
        ''' merges hours for a matching key.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As PayAllocation) As String
            Return item.Key
        End Function

    End Class
End Namespace
