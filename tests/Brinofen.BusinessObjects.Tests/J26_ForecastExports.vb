Imports Brinofen.BusinessObjects.Projections

''' <summary>J26: forecast exports, one row per projection or one comma-separated row per day.</summary>
Public Class J26_ForecastExports

    Private Shared ReadOnly D As New Date(2024, 3, 13)

    ''' <summary>
    ''' A store with a name and a number, which every export row carries.
    ''' </summary>
    Private Shared Function Store() As Entity
        Return New Entity With {.Entity = "Harbour", .StoreNumber = "012"}
    End Function

    ''' <summary>
    ''' A quarter-hour projection whose MinuteStart comes from the time of day, so 10:00 gives 600.
    ''' Only forecast transactions are set.
    ''' </summary>
    Private Shared Function Projection(ByVal type As ProjectionContentType, ByVal salesItemId As Long, ByVal itemId As Long, ByVal at As Date, ByVal transactions As Double) As SalesProjection
        Return New SalesProjection(type, ProjectionCoverType.DayInterval, 5, salesItemId, itemId, at.Date, at.Date) With
            {.CalendarDateTime = at, .MinuteStart = CShort(at.TimeOfDay.TotalMinutes), .AdjustedForecastTransaction = transactions}
    End Function

    <Fact>
    Public Sub J26_each_content_type_exports_under_its_own_product()
        Dim projections As New SalesProjectionList From {
            Projection(ProjectionContentType.SalesSummary, 0, 0, D.AddHours(10), 20),
            Projection(ProjectionContentType.SalesItem, 42, 0, D.AddHours(10), 8),
            Projection(ProjectionContentType.InventoryItem, 0, 7, D.AddHours(10), 3)}
        projections(1).SalesItemDescription = "Flat white"
        projections(1).ItemCode = "FW"
        projections(2).ItemDescription = "Milk"
        projections(2).ItemCode = "MLK"

        Dim rows As New ForecastExportList()
        rows.AddProjections(projections, Store())
        ' Each row takes the id of its own kind: 0 for the summary, sales item 42, inventory item
        ' 7.
        Assert.Equal(New Long() {0, 42, 7}, rows.Select(Function(r) r.ProductID))
        ' The summary exports under the name "Sales", the others under their descriptions.
        Assert.Equal({"Sales", "Flat white", "Milk"}, rows.Select(Function(r) r.ProductName))
        Assert.Equal({"0", "FW", "MLK"}, rows.Select(Function(r) r.ProductCode))
        ' StartTime is the calendar time as hours and minutes.
        Assert.Equal({"Harbour", "012", "10:00"}, {rows(1).StoreName, rows(1).StoreNumber, rows(1).StartTime})

        ' With one flag for all, rows are numbered by position.
        Dim items As New ForecastExportList()
        ' With False, IntervalID counts rows by position and the sales-item row no longer carries
        ' 42 as its product.
        items.AddProjections(projections, Store(), False)
        Assert.Equal({1, 2, 3}, items.Select(Function(r) r.IntervalID))
        Assert.Equal(New Long() {0, 0, 7}, items.Select(Function(r) r.ProductID))
    End Sub

    <Fact>
    Public Sub J26_transposed_rows_join_one_day_of_transactions_and_skip_repeats_and_other_days()
        Dim projections As New SalesProjectionList From {
            Projection(ProjectionContentType.SalesSummary, 0, 0, D.AddHours(10.25), 5),
            Projection(ProjectionContentType.SalesSummary, 0, 0, D.AddHours(10), 1234.4),
            Projection(ProjectionContentType.SalesSummary, 0, 0, D.AddHours(10), 99),
            Projection(ProjectionContentType.SalesSummary, 0, 0, D.AddHours(33), 7),
            Projection(ProjectionContentType.SalesSummary, 0, 0, D.AddDays(5), 3)}

        Dim rows As New TransposedForecastExportList()
        ' Only calendar dates from D to D+1 take part, so the row five days out is dropped.
        rows.AddProjections(projections, Store(), D, D.AddDays(1))
        ' D gives "1234,5": 10:00 (1234.4 shown as 1234) comes before 10:15 (5), and the second
        ' 10:00 value, 99, is skipped as a repeat. D + 33 hours is 09:00 the next day, giving "7".
        Assert.Equal({"1234,5", "7"}, rows.Select(Function(r) r.AdjustedForecastTransactions))
        Assert.Equal({D, D.AddDays(1)}, rows.Select(Function(r) r.CalendarDate))
        Assert.Equal("Harbour", rows(1).StoreName)
    End Sub

End Class
