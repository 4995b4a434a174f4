Imports Brinofen.BusinessObjects.CashManagement
Imports Brinofen.BusinessObjects.Reporting
Imports Brinofen.BusinessObjects.Sales.Reporting

''' <summary>J38: cash denominations and counts, daily cash and deposit figures, financial groups, float and offline lists.</summary>
Public Class J38_Cash

    ''' <summary>
    ''' Builds one count line for a denomination code, with its quantity and its amount.
    ''' </summary>
    Private Shared Function Detail(ByVal code As String, ByVal quantity As Integer, ByVal amount As Decimal) As CashCountDetail
        Return New CashCountDetail With {.DenominationCode = code, .Quantity = quantity, .Amount = amount}
    End Function

    <Fact>
    Public Sub J38_DailyReports_give_net_cash_and_deposits_their_daily_total()
        Dim table As New DataTable()
        ' Of these columns, only Card, GiftCrtRdm, QUAREBEXCrdRdm, ResetRegRdngs, Overrings and
        ' Discounts are non-zero in row 1, and ResetRegRdngs, TBCSale and Card are non-zero in row
        ' 2.
        For Each column In {"ResetRegRdngs", "Overrings", "Discounts", "TBCSale", "Card", "GiftCrtRdm", "QUAREBEXCrdRdm"}
            table.Columns.Add(column, GetType(Decimal))
        Next
        ' These three columns are doubles while the others are decimals, so NetCash reads figures
        ' of both types.
        For Each column In {"CashPayouts", "OtherCashRcv", "ClctdSales"}
            table.Columns.Add(column, GetType(Double))
        Next
        table.Rows.Add(1000D, 20D, 30D, 0D, 300D, 25D, 15D, 50.0, 10.0, 0.0)
        table.Rows.Add(500D, 0D, 0D, 40D, 100D, 0D, 0D, 0.0, 0.0, 25.0)
        Dim reports As New DailyReportList(table)
        ' Both rows fit the same formula: readings, less overrings, discounts, TBC sales, card,
        ' both redemptions and payouts, plus other cash received and collected sales. Row 1 gives
        ' 1000 - 20 - 30 - 300 - 25 - 15 - 50 + 10 = 570, and row 2 gives 500 - 40 - 100 + 25 =
        ' 385.
        Assert.Equal({570.0, 385.0}, reports.Select(Function(r) r.NetCash))

        Dim deposits As New DepositsSummary With {.AutoBillAmount = 1000D, .ManualCashAmount = 200D, .ManualCheckAmount = 150D,
                                                  .AchAmount = 100D, .ChangeFundDeposits = 50D, .Amount = 999D,
                                                  .ManagerFirstName = "Ann", .ManagerLastName = "Lee", .WitnessUserName = "bob"}
        ' Manual cash plus manual cheque gives 200 + 150 = 350.
        Assert.Equal(350D, deposits.TotalManualDeposit)
        ' The daily total of 1400 takes no part of the Amount of 999.
        Assert.Equal(1400D, deposits.TotalDailyDeposit)
        ' The manager's name is the first name and last name joined by a space, while the witness
        ' is shown by user name.
        Assert.Equal("Ann Lee", deposits.ManagerFullName)
        Assert.Equal("bob", deposits.WitnessFullName)

        Dim bags As New DataTable()
        bags.Columns.Add("BagNo", GetType(String))
        bags.Columns.Add("ManualCashAmount", GetType(Decimal))
        bags.Columns.Add("ManualCheckAmount", GetType(Decimal))
        bags.Columns.Add("DateAuthorised", GetType(DateTime))
        ' Bag B1's total is its cash plus its cheque: 120.5 + 30 = 150.5.
        bags.Rows.Add("B1", 120.5D, 30D, #3/2/2024#)
        ' Bag B2 has no cheque or date. The missing cheque adds nothing, giving a total of 80, and
        ' the missing date reads back as Date.MinValue.
        bags.Rows.Add("B2", 80D, DBNull.Value, DBNull.Value)
        Dim banked As New BankingDepositList(bags.CreateDataReader())
        Assert.Equal({150.5D, 80D}, banked.Select(Function(b) b.TotalManualAmount))
        Assert.Equal({#3/2/2024#, Date.MinValue}, banked.Select(Function(b) b.DateAuthorised))
    End Sub

    <Fact>
    Public Sub J38_A_currency_definition_gives_its_denominations_and_a_cash_count_adds_their_lines()
        ' "Dxx" has no numeric value and the trailing comma leaves an empty token: both are skipped.
        Dim currency As New CurrencyInfo With {.Symbol = "$", .MinorSymbol = "c", .DenominationSet = "D50,D20R2,d50,Dxx,"}
        ' "D50" becomes a major 50, "D20R2" a major 20 with sorting index 2, and lower-case "d50"
        ' a minor 50 that has scale 100 and the minor symbol.
        Dim denominations As Brinofen.Common.Domain.DenominationSet = currency.GetDenominationSet()
        Dim found = denominations.Denominations
        Assert.Equal({"Maj50", "Maj20", "Min50"}, found.Select(Function(d) d.Code))
        Assert.Equal({50.0, 20.0, 50.0}, found.Select(Function(d) d.Value))
        Assert.Equal({1, 1, 100}, found.Select(Function(d) d.Scale))
        Assert.Equal({0, 2, 0}, found.Select(Function(d) d.SortingIndex))
        Assert.Equal({"$", "$", "c"}, found.Select(Function(d) d.Symbol))
        ' Each denomination that is found sets its matching flag on the set, and Min20 stays
        ' unset.
        Assert.True(denominations.Maj50 AndAlso denominations.Maj20 AndAlso denominations.Min50)
        Assert.False(denominations.Min20)
        ' The comparer orders by worth, which is value divided by scale: 0.50, then 20, then 50.
        Assert.Equal({"Min50", "Maj20", "Maj50"}, found.OrderBy(Function(d) d, New DenominationComparer()).Select(Function(d) d.Code))
        ' A currency with no definition string gives an empty set.
        Assert.Empty(New CurrencyInfo().GetDenominationSet().Denominations)

        Dim counted As New CashCount()
        For Each denomination In found
            ' Each line's amount is two of the denomination at its worth: 100 for Maj50, 40 for
            ' Maj20 and 1 for Min50.
            counted.Details.Add(Detail(denomination.Code, 2, CDec(2 * denomination.Value / denomination.Scale)))
        Next
        Dim total As New CashCount()
        total.Details.Add(Detail("Maj50", 1, 50D))
        ' Lines whose code matches are summed, so Maj50 becomes 1 + 2 = 3 for 50 + 100 = 150.
        ' Codes without a match are appended in the order they arrive.
        total.AddDetailsByDenomination(counted)

        Assert.Equal({"Maj50", "Maj20", "Min50"}, total.Details.Select(Function(d) d.DenominationCode))
        Assert.Equal({3, 2, 2}, total.Details.Select(Function(d) d.Quantity))
        Assert.Equal({150D, 40D, 1D}, total.Details.Select(Function(d) d.Amount))
        ' An added line is a copy: the count it came from keeps its own figures.
        total.Details(1).Quantity = 9
        Assert.Equal(2, counted.Details(1).Quantity)
    End Sub

    <Fact>
    Public Sub J38_FinancialLinkedGroups_take_the_child_side_only_when_it_has_a_description()
        ' Both objects have the same parent side, and the second half holds the child side. Only
        ' the child object gives that half the description "Cards".
        Dim child As New FinancialLinkedGroups(1, "Takings", 1, 1, 1, 1, 7, 2, "Cards", 2, 2, 0, 2, 8, 0D, 0)
        Dim parent As New FinancialLinkedGroups(1, "Takings", 1, 1, 1, 1, 7, 2, "", 2, 2, 0, 2, 8, 0D, 0)
        Assert.True(child.IsChild)
        ' When the child description is present, every Fg value comes from the child side.
        Assert.Equal({"Cards", "2", "0", "2", "2", "8"}, {child.FgDescription, CStr(child.FgID), CStr(child.FgStatus), CStr(child.FgOperation), CStr(child.FgFunctionEnum), CStr(child.FgZoneID)})
        Assert.False(parent.IsChild)
        ' When the child description is empty, every Fg value falls back to the parent side.
        Assert.Equal({"Takings", "1", "1", "1", "1", "7"}, {parent.FgDescription, CStr(parent.FgID), CStr(parent.FgStatus), CStr(parent.FgOperation), CStr(parent.FgFunctionEnum), CStr(parent.FgZoneID)})
    End Sub

    <Fact>
    Public Sub J38_Opening_count_lines_read_amount_text_name_and_time()
        Dim line As New CashManagement.Reporting.OpeningCount With {.MessageAmount = "10.00", .MessageText = "paid in", .MessageName = "Till 1", .MessageDate = #3/1/2024 2:30:00 PM#}
        ' Before Validate, the message joins amount, text and name, and ends with a trailing space
        ' in place of the time.
        Assert.Equal("10.00 paid in Till 1 ", line.Message)
        line.Validate()
        ' Validate fills in the time as 24-hour hours and minutes, so 2:30 PM shows as 14:30.
        Assert.Equal("10.00 paid in Till 1 14:30", line.Message)
        Dim undated As New CashManagement.Reporting.OpeningCount With {.MessageAmount = "5.00", .MessageText = "float", .MessageName = "Till 2"}
        undated.Validate()
        ' Without a date, Validate leaves the message ending in a space.
        Assert.Equal("5.00 float Till 2 ", undated.Message)
    End Sub

    <Fact>
    Public Sub J38_Offline_records_sort_by_sync_id_and_float_summaries_are_found_by_number_or_id()
        Dim offline As New OfflineCashManagementClientToServerList()
        For Each id In {3, 1, 2}
            ' Records are added out of order, with sync IDs 3, 1 and 2.
            offline.Add(New OfflineCashManagementClientToServer With {.OfflineSync = New OfflineSync With {.OfflineSyncId = id}})
        Next
        offline.SortByOfflineSyncId()
        Assert.Equal({1, 2, 3}, offline.Select(Function(o) o.OfflineSync.OfflineSyncId))
        ' The copy holds the same number of records as the sorted list.
        Assert.Equal(3, offline.Copy().Count)

        Dim floats As New RegisterFloatMovementSummaryList()
        ' The two summaries have IDs 11 and 12 and float numbers 1 and 2, both for store 5.
        floats.Add(New RegisterFloatMovementSummary(11, 5, 1, #3/1/2024#, 100D, #2/29/2024#, 100D, 0D, 0D, 90D, Guid.Empty))
        floats.Add(New RegisterFloatMovementSummary(12, 5, 2, #3/1/2024#, 80D, #2/29/2024#, 80D, 20D, 0D, 100D, Guid.Empty))
        Assert.Equal(12L, floats.FindByFloatNumber(2).RegisterFloatMovementSummaryID)
        Assert.Equal(1, floats.FindById(11).FloatNumber)
        ' Lookups that do not match return Nothing rather than throwing.
        Assert.Null(floats.FindByFloatNumber(3))
        Assert.Null(floats.FindById(13))
    End Sub

    <Fact>
    Public Sub J38_Petty_cash_and_tax_exempt_transactions_become_report_rows()
        Dim pettyCash As New TransactionPettyCashList()
        ' The first record has a transaction date a day after its business day.
        pettyCash.Add(New TransactionPettyCash With {.PettyCashType = "Milk", .TotalAmount = 4.5, .BusinessDay = #3/1/2024#, .Transactiondate = #3/2/2024 1:00:00 AM#})
        pettyCash.Add(New TransactionPettyCash With {.PettyCashType = "Stamps", .TotalAmount = 9.0, .BusinessDay = #3/2/2024#})
        Dim rows As New PettyCashDataList(pettyCash)
        Assert.Equal({"Milk", "Stamps"}, rows.Select(Function(r) r.PettyCashType))
        ' The trading date comes from the business day, not from the transaction date.
        Assert.Equal({#3/1/2024#, #3/2/2024#}, rows.Select(Function(r) r.TradingDate))
        Assert.False(rows(0).ShowAmount)

        ' Only the entity, the two OtherInfo fields and the amount including tax are set on this
        ' summary.
        Dim summary As New TransactionSummary With {.EntityID = 5, .OtherInfo2 = "EX-9", .OtherInfo3 = "City School", .Sales_Incl_GST_EXCL = 120D}
        Dim exempt As TaxExemptTransaction = New TaxExemptTransactionList(summary).Single()
        ' OtherInfo2 becomes the exemption ID and OtherInfo3 becomes the customer name.
        Assert.Equal({"EX-9", "City School"}, {exempt.TaxExemptID, exempt.CustomerName})
        Assert.Equal(120D, exempt.Amount)
    End Sub

    <Fact>
    Public Sub J38_Clearing_the_non_polled_or_adjustment_flag_keeps_the_transaction_id()
        ' The summary starts out with transaction ID 42.
        Dim summary As New SalesSummary(New Hashtable From {{"POSTransactionID", 42L}})
        summary.IsNonPolled = False
        summary.IsAdustment = False
        ' Setting both flags to False leaves the ID unchanged.
        Assert.Equal(42L, summary.POSTransactionID)
        summary.IsNonPolled = True
        ' Setting IsNonPolled to True replaces the ID with -2.
        Assert.Equal(-2L, summary.POSTransactionID)
    End Sub

End Class
