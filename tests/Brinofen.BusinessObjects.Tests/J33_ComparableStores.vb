Imports Brinofen.BusinessObjects.Welmera

''' <summary>J33: comparable-store analysis rows and the report row they are pivoted into.</summary>
Public Class J33_ComparableStores

    <Fact>
    Public Sub J33_Analysis_rows_give_tickets_growth_and_labels_and_fill_a_report_row()
        Dim rows As New ComparableStoreAnalysisList(StoredRows.Table(
            "PeriodNo,TradingDate,CompSales,CompSalesLY,CompTrans,CompTransLY,CompDays,NonCompSales,NonCompTrans,TotalSales,TotalTrans,TotalDays",
            {"2020-03", New Date(2020, 3, 9), 11000.0, 10000.0, 440.0, 500.0, 10.0, 2000.0, 100.0, 13000.0, 540.0, 12.0},
            {"2020-03", Nothing, 5000.0, 0.0, 200.0, 0.0, 0.0, Nothing, 0.0, 5000.0, 200.0, 0.0}))
        Dim periods As New MxPeriodList From {New MxPeriod("2020", 3, New Date(2020, 3, 1), New Date(2020, 3, 28), "March")}

        Dim day = rows(0)
        ' Average tickets are sales over transactions: 11000 / 440 = 25, 10000 / 500 = 20 and 2000
        ' / 100 = 20. Daily transactions are 440 / 10 = 44 and 540 / 12 = 45.
        Assert.Equal(25.0, day.ATCompStores)
        Assert.Equal(20.0, day.ATCompStoresLY)
        Assert.Equal(20.0, day.ATNonCompStores)
        Assert.Equal(44.0, day.ADTCompStores)
        Assert.Equal(45.0, day.ADTTotal)
        ' The growth ratios are: sales (11000 − 10000) / 10000 = 0.1, transactions (440 − 500) /
        ' 500 = −0.12, and ticket (25 − 20) / 20 = 0.25.
        Assert.Equal(0.1, day.CompPercentageDbl())
        Assert.Equal(-0.12, day.CompTransPercentageDbl())
        Assert.Equal(0.25, day.CompTickPercentageDbl())
        ' A row with a trading date is labelled by its month and day.
        Assert.Equal("3-9", day.DayOrWeekCategory(periods))

        Dim period = rows(1)
        ' Without a date, the label comes from the end date, 28 March, of the period matching
        ' PeriodNo 2020-03. Zero days and a missing non-comp figure both give 0.
        Assert.Equal("3-28", period.DayOrWeekCategory(periods))
        Assert.Equal(0.0, period.ADTCompStores)
        Assert.Equal(0.0, period.ATNonCompStores)
        ' With last year at zero, the fallback passed in is returned.
        Assert.Equal(-1.0, period.CompPercentageDbl(-1.0))
        Assert.Equal(-1.0, period.CompTickPercentageDbl(-1.0))

        Dim report As New ComparableStoreAnalysisReport()
        For i As Integer = 0 To rows.Count - 1
            ' Indexes count back from the current column: 19 fills Last01 and 20 fills Current.
            ' Current here gets the 0 that the second row returns when no fallback is passed.
            report.SetItemValue(19 + i, rows(i).CompPercentageDbl())
        Next
        ' A string at 21 leaves every asserted field unchanged. Index 0 fills Last20, rounded to
        ' four places, and Nothing at 1 leaves Last19 empty.
        report.SetItemValue(21, "ignored")
        report.SetItemValue(0, 1.234567)
        report.SetItemValue(1, CType(Nothing, Double?))
        ' The expected text is built with ToString so the decimal separator follows the current
        ' culture.
        Assert.Equal((0.1).ToString(), report.Last01)
        Assert.Equal("0", report.Current)
        Assert.Equal((1.2346).ToString(), report.Last20)
        Assert.Equal("", report.Last19)
    End Sub

    <Fact>
    Public Sub J33_A_period_row_with_no_matching_period_gets_an_empty_label()
        Dim rows As New ComparableStoreAnalysisList(StoredRows.Table("PeriodNo,CompSales", {"2020-04", 5000.0}))
        Dim periods As New MxPeriodList From {New MxPeriod("2020", 3, New Date(2020, 3, 1), New Date(2020, 3, 28), "March")}
        ' With no date and no period matching 2020-04, the label is empty.
        Assert.Equal("", rows(0).DayOrWeekCategory(periods))
    End Sub

End Class
