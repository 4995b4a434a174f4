Imports System.Xml

''' <summary>J23: worked and scheduled shifts check their times; business days, shifts and markers; marker documents.</summary>
Public Class J23_ShiftsAndBusinessDays

    Private Shared ReadOnly Day As New Date(2024, 3, 10)

    ''' <summary>
    ''' J21 and J22 build their shifts here, so changing these arguments changes their expectations.
    ''' J21 expects the -1 rate to give way to job 3's rate.
    ''' </summary>
    Friend Shared Function Worked(id As Long, payStart As Date, payEnd As Date) As WorkedShift
        Return New WorkedShift(id, 7, "Ann", payStart, payEnd, 1, "POS", "", Nothing, Nothing, payStart, payEnd, 1, 3, -1D, 100, True, 0D, Nothing, 0, 0, "", True, 0)
    End Function

    Private Shared Function Scheduled(rostStart As Date, rostEnd As Date) As ScheduledShift
        ' A scheduled shift gets rostered times and no pay times.
        Return New ScheduledShift(1, 7, "Ann", Nothing, Nothing, 1, "Roster", "", rostStart, rostEnd, Nothing, Nothing, 0, 3, -1D, 100, True, 0D, Nothing, 0, 0, "", True, 0)
    End Function

    Private Shared Function Errors(shift As Labour.LabourTimeSpan) As String()
        Return shift.ValidationErrors.Select(Function(e) e.Text).ToArray()
    End Function

    <Fact>
    Public Sub J23_Shifts_are_checked_on_their_own_times_and_a_shift_over_a_day_is_invalid()
        ' The 9–17 shift is valid. 22:00 to 23:00 the next day is 25 hours, which is over a day.
        ' 17:00 to 09:00 runs backwards.
        Dim shifts = {Worked(1, Day.AddHours(9), Day.AddHours(17)), Worked(2, Day.AddHours(22), Day.AddDays(1).AddHours(23)), Worked(3, Day.AddHours(17), Day.AddHours(9))}

        Assert.Equal({True, False, False}, shifts.Select(Function(s) s.IsValid).ToArray())
        Assert.Empty(Errors(shifts(0)))
        Assert.Equal({"Shift is greater than 1 day(s)."}, Errors(shifts(1)))
        Assert.Equal({"PayStartTime is after PayEndTime"}, Errors(shifts(2)))

        ' A scheduled shift is checked on its rostered times, which are also its pay range.
        Dim rostered = Scheduled(Day.AddHours(8), Day.AddHours(8))
        ' A rostered start equal to the end is invalid.
        Assert.False(rostered.IsValid)
        Assert.Equal({"RostStartTime is the same as RostEndTime"}, Errors(rostered))
        ' The pay range starts at the rostered start.
        Assert.Equal(Day.AddHours(8), rostered.PayRange.Start)
        ' A missing start gives "RostStartTime is null", possibly among other errors, hence
        ' Contains.
        Dim missing = Scheduled(Nothing, Day.AddHours(8))
        Assert.False(missing.IsValid)
        Assert.Contains("RostStartTime is null", Errors(missing))
        ' A 48-hour roster breaks the one-day limit.
        Assert.False(Scheduled(Day, Day.AddDays(2)).IsValid)
    End Sub

    <Fact>
    Public Sub J23_Business_day_and_marker_offset_follow_the_day_rule()
        ' The day rule runs from 04:00 to 03:00. Times before 04:00 belong to the previous
        ' business day, so 02:30 on the 10th is the 9th. The marker type and offset change with
        ' Continuous: DayClose and 27 for EndToEnd, DayOpen and 3 for StartToStart.
        Dim rule As New MxDayRule With {.StartTime = Day.AddHours(4), .EndTime = Day.AddHours(3), .Continuous = MxDayRule.ContinuousType.EndToEnd}
        Assert.Equal(Day.AddDays(-1), rule.GetBusinessDay(Day.AddHours(2).AddMinutes(30)))
        Assert.Equal(Day, rule.GetBusinessDay(Day.AddHours(4)))
        Assert.Equal(MxDayShiftMarker.MxMarkerType.DayClose, rule.MarkerType())
        Assert.Equal(27, rule.MarkerOffset)
        rule.Continuous = MxDayRule.ContinuousType.StartToStart
        Assert.Equal(MxDayShiftMarker.MxMarkerType.DayOpen, rule.MarkerType())
        Assert.Equal(3, rule.MarkerOffset)
    End Sub

    <Fact>
    Public Sub J23_Shifts_and_markers_go_to_xml_and_back_and_are_found_by_day_and_type()
        Dim xml As New XmlDocument()
        Dim day1 As New MxDay With {.MXDayID = 5, .DayOpen = Day.AddHours(6), .DayClose = Day.AddHours(23)}
        ' Every shift gets day1, which opens at 06:00 and closes at 23:00. Morning opens at day1's
        ' open and Evening closes at its close. Next belongs to day 6 a day later and is neither.
        Dim shifts As New MxDayShiftList From {New MxDayShift(5, 1, Day.AddHours(6), Day.AddHours(14), "Morning"), New MxDayShift(5, 2, Day.AddHours(14), Day.AddHours(23), "Evening"), New MxDayShift(6, 1, Day.AddDays(1).AddHours(6), Day.AddDays(1).AddHours(14), "Next")}
        For Each s In shifts
            s.MxDay = day1
        Next
        Assert.Equal({True, False, False}, shifts.Select(Function(s) s.FirstShift).ToArray())
        Assert.Equal({False, True, False}, shifts.Select(Function(s) s.LastShift).ToArray())
        Assert.Equal(2, shifts.FindByDayId(5).Count)

        ' The shift is written to a node of the shared document and rebuilt from it.
        Dim back As New MxDayShift(shifts(1).ToXmlNode(xml, "shift"))
        Assert.Equal(Day.AddHours(14), back.ShiftOpen)
        Assert.Equal("Evening", back.Title)
        Assert.Equal(5, back.MXDayID)

        Dim marker As New MxDayShiftMarker(9, MxDayShiftMarker.MxMarkerType.DayOpen, 100, "Open", Day.AddHours(6), Day, "POS", 2, MxDayRule.DayType.NonTradingDay)
        Dim markerBack As New MxDayShiftMarker(marker.ToXmlNode(xml, "marker"))
        Assert.Equal(MxDayShiftMarker.MxMarkerType.DayOpen, CType(markerBack.MarkerType, MxDayShiftMarker.MxMarkerType))
        Assert.Equal(MxDayRule.DayType.NonTradingDay, markerBack.DayType)
        Assert.Equal(Day.AddHours(6), markerBack.MarkerDateTime)
        ' A DayOpen marker counts as a day marker type.
        Assert.True(markerBack.IsDayMarkerType)
        Dim markers As New MxDayShiftMarkerList From {marker, New MxDayShiftMarker(10, MxDayShiftMarker.MxMarkerType.DayShift, 100, "", Day, Day, "POS", 2)}
        ' FindByType matches any of the listed types, so the DayShift marker is left out.
        Assert.Single(markers.FindByType(MxDayShiftMarker.MxMarkerType.DayOpen, MxDayShiftMarker.MxMarkerType.DayClose))

        Dim shift As New MxShift(3, 100, 1, 2, Day.AddHours(6), Day.AddHours(14), "Morning", "Morning", 0, 0, "POS", "", 2, 4, "Bob", Day)
        ' The MxShift round trip keeps the close time and the clerk name.
        Dim shiftBack As New MxShift(shift.ToXmlNode(xml, "shift"))
        Assert.Equal(Day.AddHours(14), shiftBack.ShiftClose)
        Assert.Equal("Bob", shiftBack.ClerkName)
    End Sub

    <Fact>
    Public Sub J23_Marker_request_and_response_documents_carry_the_operation_arguments_and_result()
        Dim request As New MarkerRequestDocument()
        request.Operation = MarkerRequestDocument.OperationType.UpdateData
        request.AddArgument("entity").InnerText = "100"
        request.AddArgument("day").InnerText = "2024-03-10"

        ' The request is parsed back from its own OuterXml.
        Dim parsed As New MarkerRequestDocument(request.OuterXml)
        Assert.Equal(MarkerRequestDocument.OperationType.UpdateData, parsed.Operation)
        Assert.Equal("100", parsed.GetArgument("entity").InnerText)
        Assert.Equal("2024-03-10", parsed.GetArgument("day").InnerText)
        ' The new element becomes the last child of the existing entity argument.
        parsed.AddSingleArgument("entity", parsed.CreateElement("register"))
        Assert.Equal("register", parsed.GetArgument("entity").LastChild.Name)

        ' A Delete operation, a missing arguments element and unclosed XML all raise
        ' ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() New MarkerRequestDocument("<markerRequest><operation name=""Delete""/><arguments/></markerRequest>"))
        Assert.Throws(Of ArgumentException)(Function() New MarkerRequestDocument("<markerRequest><operation name=""GetData""/></markerRequest>"))
        Assert.Throws(Of ArgumentException)(Function() New MarkerRequestDocument("<markerRequest>"))

        ' SimpleError writes success False with the message on a result element. Returns go under
        ' a return element.
        Dim response = MarkerResponseDocument.SimpleError("No markers")
        response.AddReturn("count").InnerText = "0"
        Assert.False(response.Success)
        Assert.Contains("<result success=""False"" message=""No markers"" />", response.OuterXml)
        Assert.Contains("<return><count>0</count></return>", response.OuterXml)
    End Sub

End Class
