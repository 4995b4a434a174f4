' Specialises an attendance shift so that its pay range is the rostered start and end times, and
' adds rostered-time checks to validation. Constructors only pass through to AttendShift. IsValid
' builds on the base result and on PayRange, so both views of the shift agree on which times are
' checked.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Public Class ScheduledShift
    Inherits AttendShift

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal attendShiftID As Long, ByVal employeeID As Long, ByVal employeeName As String, ByVal startTime As Date, ByVal endTime As Date, ByVal active As Integer, ByVal source As String, ByVal sourceID As String, ByVal rostStartTime As Date, ByVal rostEndTime As Date,
                   ByVal payStartTime As Date, ByVal payEndTime As Date, ByVal authorised As Integer, ByVal jobID As Long, ByVal payRate As Decimal, ByVal entityID As Long, ByVal isSalesRelated As Boolean, ByVal salary As Decimal, ByVal lastConfirmed As Date, ByVal updated As Integer, ByVal logged As Integer, ByVal info As String, ByVal calculatePayroll As Boolean, editedPunchReasonID As Integer)
        MyBase.New(attendShiftID, employeeID, employeeName, startTime, endTime, active, source, sourceID, rostStartTime, rostEndTime, payStartTime, payEndTime, authorised, jobID, payRate, entityID, isSalesRelated, salary, lastConfirmed, updated, logged, info, calculatePayroll, editedPunchReasonID)
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New(reader, closeAfterRead)
    End Sub

    ''' <summary>
    ''' Reads and writes the rostered times rather than separate pay times, so anything using
    ''' PayRange on this type sees the roster.
    ''' </summary>
    Public Overrides Property PayRange() As DateRange
        Get
            Return New DateRange(Me.RostStartTime, Me.RostEndTime)
        End Get
        Set(ByVal value As DateRange)
            RostStartTime = value.Start
            RostEndTime = value.End
        End Set
    End Property

    ''' <summary>
    ''' Gets if the Object is in a Valid State.
    ''' </summary>
    ''' <value>Boolean Indicating the Valid State</value>
    ''' <remarks>You can get a list of the validation errors by calling the ValidationErrors Property on the IHasValidation Interface</remarks>
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            Dim returnVal As Boolean = True
            ' Starts from the base verdict; every failed check below appends its own error and
            ' carries on, so one read can report several problems.
            returnVal = MyBase.IsValid

            If RostStartTime = MxConstants.DATETIME_NULL Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, "RostStartTime is null"))
                returnVal = False
            End If
            If RostEndTime = MxConstants.DATETIME_NULL Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, "RostEndTime is null"))
                returnVal = False
            End If
            If RostStartTime > RostEndTime Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, "RostStartTime is after RostEndTime"))
                returnVal = False
            End If
            ' Equal times are caught separately because the greater-than test above lets them
            ' through.
            If RostStartTime = RostEndTime Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, "RostStartTime is the same as RostEndTime"))
                returnVal = False
            End If

            ' The span check runs only when neither rostered time equals MxConstants.DATE_NULL. A
            ' 24-hour shift gives TotalDays 1.0, which is not above the one-day limit and passes;
            ' 08:00 to 10:00 the next day gives about 1.08 and fails.
            If RostEndTime <> MxConstants.DATE_NULL AndAlso RostStartTime <> MxConstants.DATE_NULL Then
                Dim maximumScheduledShiftSpanInDays As Short = 1
                If PayRange.Difference.TotalDays > maximumScheduledShiftSpanInDays Then
                    ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, String.Format("Shift is greater than {0} day(s).", maximumScheduledShiftSpanInDays)))
                    returnVal = False
                End If
            End If

            Return returnVal
        End Get
    End Property

End Class
