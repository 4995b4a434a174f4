Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
''' <summary>
''' Worked shift whose validation adds pay-time checks on top of the AttendShift rules.
''' </summary>
Public Class WorkedShift
    Inherits AttendShift

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes every field unchanged to the AttendShift constructor and adds no state of its own.
    ''' </summary>
    Public Sub New(ByVal attendShiftID As Long, ByVal employeeID As Long, ByVal employeeName As String, ByVal startTime As Date, ByVal endTime As Date, ByVal active As Integer, ByVal source As String, ByVal sourceID As String, ByVal rostStartTime As Date, ByVal rostEndTime As Date,
                   ByVal payStartTime As Date, ByVal payEndTime As Date, ByVal authorised As Integer, ByVal jobID As Long, ByVal payRate As Decimal, ByVal entityID As Long, ByVal isSalesRelated As Boolean, ByVal salary As Decimal, ByVal lastConfirmed As Date, ByVal updated As Integer, ByVal logged As Integer, ByVal info As String, ByVal calculatePayroll As Boolean, ByVal editedPunchReasonID As Integer)
        MyBase.New(attendShiftID, employeeID, employeeName, startTime, endTime, active, source, sourceID, rostStartTime, rostEndTime, payStartTime, payEndTime, authorised, jobID, payRate, entityID, isSalesRelated, salary, lastConfirmed, updated, logged, info, calculatePayroll, editedPunchReasonID)
    End Sub

    ''' <summary>
    ''' Loads the shift through the base reader constructor; by default closeAfterRead is True, so
    ''' the reader is closed after this single record unless the caller passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New(reader, closeAfterRead)
    End Sub

    ''' <summary>
    ''' Worked shifts are checked on pay times, not rostered times. PayRange is not overridden here,
    ''' so the span check uses AttendShift's PayRange.
    ''' </summary>
    Public Overrides ReadOnly Property IsValid() As Boolean
        Get
            Dim returnVal As Boolean = True
            ' Base validation runs first, and its errors remain in ValidationErrors.
            returnVal = MyBase.IsValid

            ' None of the checks return early, so a shift can collect several errors in one call,
            ' and callers see all of them in ValidationErrors.
            If PayStartTime = MxConstants.DATETIME_NULL Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, "PayStartTime is null"))
                returnVal = False
            End If
            If PayEndTime = MxConstants.DATETIME_NULL Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, "PayEndTime is null"))
                returnVal = False
            End If
            ' With the equality check below, a valid worked shift needs PayStartTime strictly
            ' before PayEndTime.
            If PayStartTime > PayEndTime Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, "PayStartTime is after PayEndTime"))
                returnVal = False
            End If
            ' Equal times form a zero-length shift, which is rejected separately from a reversed
            ' range.
            If PayStartTime = PayEndTime Then
                ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, "PayStartTime is the same as PayEndTime"))
                returnVal = False
            End If

            ' The span check runs only when neither pay time equals DATE_NULL.
            If PayEndTime <> MxConstants.DATE_NULL AndAlso PayStartTime <> MxConstants.DATE_NULL Then
                Dim maximumWorkedShiftSpanInDays As Short = 1
                ' The comparison is strict, so a difference of exactly 1.0 day passes, while 1.5
                ' days adds the "greater than 1 day(s)" error.
                If PayRange.Difference.TotalDays > maximumWorkedShiftSpanInDays Then
                    ValidationErrors.Add(New MxEvent(MxEvent.EventType.Errors, String.Format("Shift is greater than {0} day(s).", maximumWorkedShiftSpanInDays)))
                    returnVal = False
                End If
            End If


            ' False if the base validation or any of the checks above failed.
            Return returnVal
        End Get
    End Property
End Class
