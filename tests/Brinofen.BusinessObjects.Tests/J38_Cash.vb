Imports Brinofen.BusinessObjects.CashManagement
Imports Brinofen.BusinessObjects.Reporting
Imports Brinofen.BusinessObjects.Sales.Reporting

''' <summary>J38: cash denominations and counts, daily cash and deposit figures, financial groups, float and offline lists.</summary>
Public Class J38_Cash

    Private Shared Function Detail(ByVal code As String, ByVal quantity As Integer, ByVal amount As Decimal) As CashCountDetail
        Return New CashCountDetail With {.DenominationCode = code, .Quantity = quantity, .Amount = amount}
    End Function

    <Fact>
    Public Sub J38_DailyReports_give_net_cash_and_deposits_their_daily_total()
        Dim table As New DataTable()
        For Each column In {"ResetRegRdngs", "Overrings", "Discounts", "TBCSale", "Card", "GiftCrtRdm", "QUAREBEXCrdRdm"}
            table.Columns.Add(column, GetType(Decimal))
        Next
        For Each column In {"CashPayouts", "OtherCashRcv", "ClctdSales"}
            table.Columns.Add(column, GetType(Double))
        Next
        table.Rows.Add(1000D, 20D, 30D, 0D, 300D, 25D, 15D, 50.0, 10.0, 0.0)
        table.Rows.Add(500D, 0D, 0D, 40D, 100D, 0D, 0D, 0.0, 0.0, 25.0)
        Dim reports As New DailyReportList(table)
        Assert.Equal({570.0, 385.0}, reports.Select(Function(r) r.NetCash))

        Dim deposits As New DepositsSummary With {.AutoBillAmount = 1000D, .ManualCashAmount = 200D, .ManualCheckAmount = 150D,
                                                  .AchAmount = 100D, .ChangeFundDeposits = 50D, .Amount = 999D,
                                                  .ManagerFirstName = "Ann", .ManagerLastName = "Lee", .WitnessUserName = "bob"}
        Assert.Equal(350D, deposits.TotalManualDeposit)
        Assert.Equal(1400D, deposits.TotalDailyDeposit)
        Assert.Equal("Ann Lee", deposits.ManagerFullName)
        Assert.Equal("bob", deposits.WitnessFullName)
    End Sub

    <Fact>
    Public Sub J38_CashCount_adds_the_lines_of_another_count_by_denomination()
        Dim morning As New CashCount()
        morning.Details.Add(Detail("Maj50", 2, 100D))
        morning.Details.Add(Detail("Min20", 5, 1D))
        Dim evening As New CashCount()
        evening.Details.Add(Detail("Maj50", 1, 50D))
        evening.Details.Add(Detail("Maj20", 3, 60D))

        morning.AddDetailsByDenomination(evening)

        Assert.Equal({"Maj50", "Min20", "Maj20"}, morning.Details.Select(Function(d) d.DenominationCode))
        Assert.Equal({3, 5, 3}, morning.Details.Select(Function(d) d.Quantity))
        Assert.Equal({150D, 1D, 60D}, morning.Details.Select(Function(d) d.Amount))
        ' The added line is a copy: the evening count keeps its own figures.
        morning.Details(2).Quantity = 9
        Assert.Equal(3, evening.Details(1).Quantity)
    End Sub

    <Fact>
    Public Sub J38_FinancialLinkedGroups_take_the_child_side_only_when_it_has_a_description()
        Dim child As New FinancialLinkedGroups(1, "Takings", 1, 1, 1, 1, 7, 2, "Cards", 2, 2, 0, 2, 8, 0D, 0)
        Dim parent As New FinancialLinkedGroups(1, "Takings", 1, 1, 1, 1, 7, 2, "", 2, 2, 0, 2, 8, 0D, 0)
        Assert.True(child.IsChild)
        Assert.Equal({"Cards", "2", "0", "2", "2", "8"}, {child.FgDescription, CStr(child.FgID), CStr(child.FgStatus), CStr(child.FgOperation), CStr(child.FgFunctionEnum), CStr(child.FgZoneID)})
        Assert.False(parent.IsChild)
        Assert.Equal({"Takings", "1", "1", "1", "1", "7"}, {parent.FgDescription, CStr(parent.FgID), CStr(parent.FgStatus), CStr(parent.FgOperation), CStr(parent.FgFunctionEnum), CStr(parent.FgZoneID)})
    End Sub

    <Fact>
    Public Sub J38_Offline_records_sort_by_sync_id_and_float_summaries_are_found_by_number_or_id()
        Dim offline As New OfflineCashManagementClientToServerList()
        For Each id In {3, 1, 2}
            offline.Add(New OfflineCashManagementClientToServer With {.OfflineSync = New OfflineSync With {.OfflineSyncId = id}})
        Next
        offline.SortByOfflineSyncId()
        Assert.Equal({1, 2, 3}, offline.Select(Function(o) o.OfflineSync.OfflineSyncId))
        Assert.Equal(3, offline.Copy().Count)

        Dim floats As New RegisterFloatMovementSummaryList()
        floats.Add(New RegisterFloatMovementSummary(11, 5, 1, #3/1/2024#, 100D, #2/29/2024#, 100D, 0D, 0D, 90D, Guid.Empty))
        floats.Add(New RegisterFloatMovementSummary(12, 5, 2, #3/1/2024#, 80D, #2/29/2024#, 80D, 20D, 0D, 100D, Guid.Empty))
        Assert.Equal(12L, floats.FindByFloatNumber(2).RegisterFloatMovementSummaryID)
        Assert.Equal(1, floats.FindById(11).FloatNumber)
        Assert.Null(floats.FindByFloatNumber(3))
        Assert.Null(floats.FindById(13))
    End Sub

    <Fact>
    Public Sub J38_Petty_cash_and_tax_exempt_transactions_become_report_rows()
        Dim pettyCash As New TransactionPettyCashList()
        pettyCash.Add(New TransactionPettyCash With {.PettyCashType = "Milk", .TotalAmount = 4.5, .BusinessDay = #3/1/2024#, .Transactiondate = #3/2/2024 1:00:00 AM#})
        pettyCash.Add(New TransactionPettyCash With {.PettyCashType = "Stamps", .TotalAmount = 9.0, .BusinessDay = #3/2/2024#})
        Dim rows As New PettyCashDataList(pettyCash)
        Assert.Equal({"Milk", "Stamps"}, rows.Select(Function(r) r.PettyCashType))
        Assert.Equal({#3/1/2024#, #3/2/2024#}, rows.Select(Function(r) r.TradingDate))
        Assert.False(rows(0).ShowAmount)

        Dim summary As New TransactionSummary With {.EntityID = 5, .OtherInfo2 = "EX-9", .OtherInfo3 = "City School", .Sales_Incl_GST_EXCL = 120D}
        Dim exempt As TaxExemptTransaction = New TaxExemptTransactionList(summary).Single()
        Assert.Equal({"EX-9", "City School"}, {exempt.TaxExemptID, exempt.CustomerName})
        Assert.Equal(120D, exempt.Amount)
    End Sub

End Class
