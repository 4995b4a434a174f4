Imports System.Globalization

''' <summary>J39: fees and fee tiers, item tax by date, remittance status, fee concession rates and sales-adjustment changes.</summary>
Public Class J39_FeesTaxRemittance

    Private Shared Function ConcessionLine(ByVal fee As Double, ByVal inConcession As Boolean) As TransactionEntityFeeSummaryDetail
        Return New TransactionEntityFeeSummaryDetail(#3/1/2024#, 100D, fee, inConcession, 7, #1/1/2024#, 0D, 0D, 0D)
    End Function

    <Fact>
    Public Sub J39_Fees_load_as_a_list_and_tell_set_fees_from_percentages()
        Dim table As New DataTable()
        table.Columns.Add("FeeID", GetType(Long))
        table.Columns.Add("Fee", GetType(String))
        table.Columns.Add("FeeTypeID", GetType(Long))
        table.Rows.Add(1L, "Royalty", 1L)
        table.Rows.Add(2L, "Marketing", 2L)
        table.Rows.Add(3L, "Unknown", DBNull.Value)
        Dim fees As New FeeList(table.CreateDataReader())

        Assert.Equal({"Royalty", "Marketing", "Unknown"}, fees.Select(Function(f) f.Fee))
        Assert.Equal({False, True, False}, fees.Select(Function(f) f.IsCurrency))
        Assert.Equal(3, New FeeList(fees.CreateReader()).Count)
        Assert.NotSame(fees(1), fees.Copy()(1))
        Assert.True(New FeeTier With {.FeeTypeID = 2}.IsCurrency)
        Assert.Equal(FeeSetting.FeeRemittanceCycleType.Monthly, New FeeSetting With {.FeeRemittanceCycle = 2}.FeeRemittanceCycleEnum)

        Dim storeFees As New EntityFeeList(New EntityFeeList From {
            New EntityFee With {.FeeTitle = "Royalty", .FeeTypeID = 1, .FeeApplyObjectName = "Net Sales"},
            New EntityFee With {.FeeTitle = "Rent", .FeeTypeID = 2, .FeeApplyObjectName = "Net Sales"}}.CreateReader())
        Assert.Equal({"Royalty: % of [Net Sales]", "Rent: Set Fee"}, storeFees.Select(Function(f) f.FeeTitleFull))
        Assert.Equal({False, True}, storeFees.Select(Function(f) f.IsCurrency))
    End Sub

    <Fact>
    Public Sub J39_Item_tax_applies_from_its_effective_date_until_its_discontinue_date()
        Dim tax As New EntityItemTax(1, 3, #3/1/2024#, 10.0, #4/1/2024#)
        Assert.False(tax(#2/29/2024#))
        Assert.True(tax(#3/1/2024#))
        Assert.False(tax(#4/1/2024#))
        Dim open As New EntityItemTax(1, 3, #3/1/2024#, 10.0, Date.MinValue)
        Assert.True(open(#1/1/2030#))
        open.TaxableFlag = 0
        Assert.False(open(#1/1/2030#))
        Assert.False(New EntityItemTax(1, 3, #3/1/2024#, 0.0, Date.MinValue).IsTaxable(#1/1/2030#))
        Assert.False(New EntityItemTax(1, 3, Date.MinValue, 10.0, Date.MinValue).IsTaxable(#1/1/2030#))
    End Sub

    <Fact>
    Public Sub J39_A_remittance_is_closed_once_fees_and_payment_are_authorised()
        Dim period As New MxPeriod With {.FiscalYear = "2024", .PeriodNo = 3, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#}
        Dim table As New DataTable()
        table.Columns.Add("EntityID", GetType(Long))
        table.Columns.Add("FeesAuthorised", GetType(Boolean))
        table.Columns.Add("PaymentAuthorised", GetType(Boolean))
        table.Columns.Add("PolledDays", GetType(Integer))
        table.Columns.Add("DaysOpen", GetType(Integer))
        table.Rows.Add(1L, True, True, 31, 31)
        table.Rows.Add(2L, True, False, 28, 31)
        table.Rows.Add(1L, False, False, 0, 0)
        Dim remittances As New EntityRemittanceCollection()
        remittances.AddRange(New EntityRemittanceList(table.CreateDataReader()))
        Assert.Equal(2, remittances.Count)
        Assert.Equal({True, False}, remittances.Select(Function(r) r.IsClosed))
        Assert.Equal({"31 / 31", "28 / 31"}, remittances.Select(Function(r) r.PolledDaysText))
        Assert.Equal({Drawing.Color.Black, Drawing.Color.Red}, remittances.Select(Function(r) r.PolledDaysTextColor))
        Dim fresh As New EntityRemittance(3, period) With {.DaysOpen = 0, .PolledDays = 0}
        Assert.Equal({#3/1/2024#, #3/31/2024#}, {fresh.StartDate, fresh.EndDate})
        Assert.Equal("2024-3", fresh.FiscalYear & "-" & fresh.PeriodNo)
        Assert.Equal(Drawing.Color.Red, fresh.PolledDaysTextColor)
    End Sub

    <Fact>
    Public Sub J39_A_period_concession_rate_needs_every_line_in_concession_at_one_fee()
        Dim summary As New TransactionEntityFeeSummary With {.TransactionEntityFeeSummaryDetailList = New TransactionEntityFeeSummaryDetailList()}
        Assert.Null(summary.PeriodConcessionRate)
        summary.TransactionEntityFeeSummaryDetailList.AddRange({ConcessionLine(5, True), ConcessionLine(5, True)})
        Assert.Equal(5.0, summary.PeriodConcessionRate)
        summary.TransactionEntityFeeSummaryDetailList.Add(ConcessionLine(7, True))
        Assert.Null(summary.PeriodConcessionRate)
        summary.TransactionEntityFeeSummaryDetailList(2) = ConcessionLine(5, False)
        Assert.Null(summary.PeriodConcessionRate)
    End Sub

    <Fact>
    Public Sub J39_A_sales_adjustment_lists_the_fields_it_changed()
        Dim us As CultureInfo = CultureInfo.GetCultureInfo("en-US")
        Dim original As New TransactionAdjustment With {.GrossSales = 100D, .Tax = 10D, .Discounts = 0D, .CustomerCount = 4, .Description = "Till error", .TransactionDate = #3/4/2024#}
        Dim changed As New TransactionAdjustment With {.GrossSales = 120D, .Tax = 10.004D, .Discounts = 0D, .CustomerCount = 5, .Description = "Till error", .TransactionDate = #3/4/2024 6:00:00 PM#}
        Assert.Equal("Gross Sales: from $100.00 to $120.00 Customer Count: from 4 to 5 ", changed.Changes(us, original))
        Assert.Equal(String.Empty, changed.Changes(us, changed))
        Assert.Equal("Gross Sales:$120.00   Tax:$10.00   Discount:$0.00   Customer Count:5   Reason:Till error   Date:3/4/2024", changed.ToString(us))
        Assert.Equal("Mon", changed.WeekDay)
    End Sub

End Class
