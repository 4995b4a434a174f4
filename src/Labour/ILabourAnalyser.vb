Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Labour
    ''' <summary>
    ''' Implementations write pay lines into a collection the caller passes in instead of returning
    ''' new results.
    ''' </summary>
    Public Interface ILabourAnalyser

        ''' <summary>
        ''' Calculate labour pay
        ''' </summary>
        Sub CalculateLabourPay(ByVal payRange As DateRange, ByVal rangeToFill As LabourPayCollection, ByVal shiftsAndBreaks As AttendShiftList)


        ''' <summary>
        ''' Adjust attend shift to break overlay rules
        ''' </summary>
        Sub AdjustShift(ByVal shift As AttendShift)

        Sub ValidateAbsence(ByVal employeeAbsence As EmployeeAbsence)
        ''' <summary>
        ''' Like CalculateLabourPay, this adds to the caller's collection rather than returning one.
        ''' </summary>
        Sub CalculateLeave(ByVal rangeToFill As LabourPayCollection, ByVal leave As EmployeeAbsenceList)

        Property Ruleset() As LabourRulesetBase
        Property AbsenceReasons() As AbsenceReasonCollection
        Property EmployeeJobs() As EmployeeJobInfoList

        Sub PreProcessShifts(ByVal shifts As AttendShiftList)

        ''' <summary>
        ''' Takes pay lines already worked out, so those must be calculated before a shift is
        ''' costed.
        ''' </summary>
        Function ShiftCost(ByVal shift As AttendShift, ByVal processedLabourPays As LabourPayCollection) As Double

        ''' <summary>
        ''' Get pay rate by resolving employee's job assignment for the specified shift and the site
        ''' </summary>
        Function GetPayRate(ByVal shift As AttendShift) As Decimal

    End Interface
End Namespace
