''' <summary>J14: store-operation rows (calendars, traffic, forecasts, punches) validate themselves and name themselves.</summary>
Public Class J14_StoreOperationsImports

    ''' <summary>
    ''' Week builds the same fiscal week 9, from 26 Feb to 3 Mar, each time; only the quarter and
    ''' the month period number change.
    ''' </summary>
    Private Shared Function Week(quarter As Integer, month As Integer) As Hashtable
        Return New Hashtable From {{"Calendar", "Stores"}, {"FiscalYear", "2024"}, {"WeekPeriodNo", 9}, {"WeekStartDate", #2/26/2024#}, {"WeekEndDate", #3/3/2024#},
                                   {"WeekPeriodName", "Week 9"}, {"QuarterNo", quarter}, {"MonthPeriodName", "March"}, {"MonthPeriodNo", month}, {"Sequence", 9}}
    End Function

    <Fact>
    Public Sub J14_Calendar_traffic_forecast_and_punch_rows_validate_and_a_zero_traffic_count_fails()
        ' Different import kinds are checked together through IImportable. The last traffic row
        ' differs from the first only by a traffic count of 0, and that 0 is reported as missing.
        Dim rows As IImportable() = {
            New BusinessCalendarImport(Week(1, 3)),
            New StoreCalendarImport(Week(1, 3)),
            New TrafficDataImport(New Hashtable From {{"EntityID", 1L}, {"StoreNumber", "101"}, {"BusinessDay", #3/1/2024#}, {"ReadingMinutes", 60}, {"TrafficCount", 42}}),
            New ForecastImport(New Hashtable From {{"StoreNumber", "101"}, {"EntityID", 1L}, {"BusinessDay", #3/1/2024#}, {"Sales", 1500.0}}),
            New TimePunchImport(New Hashtable From {{"StoreNumber", "101"}, {"EntityId", 1L}, {"EmployeeNumber", "E7"}, {"EmployeeId", 7L}, {"PunchType", "ss"},
                                                    {"LaborDay", #3/1/2024#}, {"Time", #3/1/2024 8:00:00 AM#}}),
            New EmployeeImport(New Hashtable From {{"EmployeeNumber", "E7"}, {"Status", "Terminated"}, {"StoreNumber", "101"}, {"EntityID", 1L}, {"Operation", "D"}}),
            New TrafficDataImport(New Hashtable From {{"EntityID", 1L}, {"StoreNumber", "101"}, {"BusinessDay", #3/1/2024#}, {"ReadingMinutes", 60}, {"TrafficCount", 0}})}
        Assert.Equal({True, True, True, True, True, True, False}, rows.Select(Function(r) r.IsValid))
        Assert.Equal("Import Record #0: Missing Traffic Count", rows(6).ValidationErrors.Single().Text)
        ' The forecast identifier joins the store number and the business day with a " | "
        ' separator. The day is rendered by the current culture's ToString.
        Assert.Equal("Store Number: 101 | Business Day: " & #3/1/2024#.ToString(), rows(3).RecordIdentifier)
    End Sub

    <Fact>
    Public Sub J14_Calendar_quarters_run_1_to_4_and_month_periods_1_to_13()
        ' Both calendar kinds are checked against the same bounds: quarters 1 to 4 and month
        ' periods 1 to 13.
        For Each make In {Function(h As Hashtable) CType(New BusinessCalendarImport(h), IImportable), Function(h As Hashtable) CType(New StoreCalendarImport(h), IImportable)}
            ' 4 and 13 are the highest values allowed and must pass.
            Assert.True(make(Week(4, 13)).IsValid)
            Dim wrong = make(Week(5, 14))
            Assert.False(wrong.IsValid)
            ' 5 and 14 are each one past their bound. Both errors are expected, the quarter error
            ' first.
            Assert.Equal({"Import Record #0: Invalid Quarter No, must be greater than 0 and less than 5",
                          "Import Record #0: Invalid Month Period No, must be greater than 0 and less than 14"}, wrong.ValidationErrors.Select(Function(e) e.Text))
        Next
    End Sub

    <Fact>
    Public Sub J14_An_activation_row_without_store_date_or_item_is_invalid_and_reports_each_gap_once()
        ' The good row is built from positional arguments; the bad row has a store number and
        ' nothing else.
        Dim good As New EntityItemActivationImport("101", "MILK", #3/1/2024#, 12, 1.5D, 2)
        Dim bad As New EntityItemActivationImport(New Hashtable From {{"StoreNumber", "101"}})
        ' The good row is expected to stay valid with a default-constructed RejectingValidator
        ' attached.
        good.ExternalValidator = New RejectingValidator()
        Assert.True(good.IsValid)
        Assert.False(bad.IsValid)
        ' IsValid is called twice on purpose. The error count staying at 2 shows that a repeated
        ' check does not add the same errors again.
        Assert.False(bad.IsValid)
        Assert.Equal(2, bad.ValidationErrors.Count)
        Assert.StartsWith("Import Record #0: Missing Item Code", bad.ValidationErrors(1).Text)
    End Sub

    <Fact>
    Public Sub J14_EntityItemImport_copy_keeps_the_UPT_quantity()
        ' UptQuantity must survive every route: the copy constructor, the Items Hashtable, the
        ' Hashtable constructor, and a round trip through the list reader.
        Dim source As New EntityItemImport() With {.UptQuantity = 2.5}
        Assert.Equal(2.5, New EntityItemImport(source).UptQuantity)
        Assert.Equal(2.5, CDbl(source.Items("UptQuantity")))
        Assert.Equal(2.5, New EntityItemImport(source.Items).UptQuantity)
        Assert.Equal(2.5, New EntityItemImportList(New EntityItemImportList({source}).CreateReader()).Single().UptQuantity)
    End Sub

    <Fact>
    Public Sub J14_A_traffic_row_without_a_count_fails()
        ' A row with no TrafficCount key gives the same message as a row whose count is 0.
        Dim row As New TrafficDataImport(New Hashtable From {{"EntityID", 1L}, {"StoreNumber", "101"}, {"BusinessDay", #3/1/2024#}, {"ReadingMinutes", 60}})
        Assert.False(row.IsValid)
        Assert.Equal("Import Record #0: Missing Traffic Count", row.ValidationErrors.Single().Text)
    End Sub

End Class
