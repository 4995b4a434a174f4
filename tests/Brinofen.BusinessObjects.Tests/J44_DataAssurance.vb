Imports System.Globalization
Imports System.Threading
Imports RENVATEC.Utilities

''' <summary>J44: data assurance failures and action items as they are shown, and the totals of a checked period.</summary>
Public Class J44_DataAssurance

    <Fact>
    Public Sub J44_Failures_show_their_texts_and_actions_and_an_overridden_dialog_wins()
        ' One failure is built from enum values, the other from free text.
        Dim failures As New List(Of IDataAssuranceFailure) From {
            New DataAssuranceFailure(DaFailureTextEnum.OrdersNotReceived, DaActionItemEnum.OrdersNotReceived, True),
            New DataAssuranceFailure("Till 2 not closed", "Close the till", False)}
        ' An enum failure shows its mapped sentence, and a free-text failure shows its text as
        ' given.
        Assert.Equal({"Orders not received.", "Till 2 not closed"}, failures.Select(Function(f) f.Text))
        Assert.Equal({"Update Orders", "Close the till"}, failures.Select(Function(f) f.ActionDialog))
        ' ActionValue is the action enum member's name, and empty for a free-text failure.
        Assert.Equal({"OrdersNotReceived", ""}, failures.Select(Function(f) f.ActionValue))
        ' Overriding replaces the dialog text for both kinds but leaves ActionValue alone.
        failures.ForEach(Sub(f) f.OverrideDialog("Ask the area manager"))
        Assert.Equal({"Ask the area manager", "Ask the area manager"}, failures.Select(Function(f) f.ActionDialog))
        Assert.Equal("OrdersNotReceived", failures(0).ActionValue)

        Dim failed As New DataAssuranceActionItem(DaFailureTextEnum.StockCountNotCompleted, DaActionItemEnum.StockCountNotComplete, True)
        Dim action As New DataAssuranceActionItem(DaActionItemEnum.TransfersIncomplete, False)
        ' In both cases IsPassed is the opposite of the flag passed to the constructor.
        Assert.Equal({False, True}, {failed.IsPassed, action.IsPassed})
        Assert.Equal("Stock count must be completed within 5 days of month end", failed.Text)
        Assert.Equal({"Update Stock Count", "Complete Transfers"}, {failed.ActionDialog, action.ActionDialog})
        failed.OverrideDialog("Count today")
        ' After the override, ActionValue is still the action enum member's name, not the failure
        ' text enum's.
        Assert.Equal({"Count today", "StockCountNotComplete"}, {failed.ActionDialog, failed.ActionValue})
    End Sub

    <Fact>
    Public Sub J44_A_period_totals_its_stores_and_shows_its_dates_status_and_sales()
        ' The parent covers a date range, and each child store covers a single day with its own
        ' NetSales.
        Dim period As New DataAssurance(1, "North", New DateTimeRange(#3/2/2024#, #3/8/2024#)) With {.DateFormat = "yyyy-MM-dd", .ValidationStatus = True,
            .ChildList = New List(Of DataAssurance) From {New DataAssurance(2, "Store 2", #3/2/2024#) With {.NetSales = 1000.5D}, New DataAssurance(3, "Store 3", #3/2/2024#) With {.NetSales = 234D}}}
        ' TotalNetSales sums the children's NetSales: 1000.5 + 234 = 1234.5.
        Assert.Equal(1234.5D, period.TotalNetSales)
        ' A store with no children totals 0 even though its own NetSales is 1000.5.
        Assert.Equal(0D, period.ChildList(0).TotalNetSales)
        ' DisplayDate puts the weekday name before the date in DateFormat, and both range ends use
        ' DateFormat; 2 March 2024 is a Saturday.
        Assert.Equal({"Saturday 2024-03-02", "2024-03-02", "2024-03-08"}, {period.DisplayDate, period.RangeStart, period.RangeEnd})
        ' ValidationStatus shows as Y or N, and a child that never set it shows N.
        Assert.Equal({"Y", "N"}, {period.ValidationStatusDisplay, period.ChildList(0).ValidationStatusDisplay})
        ' The thread culture is saved so that the Finally block can restore it for later tests.
        Dim culture = Thread.CurrentThread.CurrentCulture
        Try
            Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
            ' Under en-US, net sales display as currency with a thousands separator and two
            ' decimals.
            Assert.Equal("$1,000.50", period.ChildList(0).NetSalesDisplay)
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class
