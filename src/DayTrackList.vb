Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

''' <summary>
''' Serializing this list also requires DayTrack to be serializable.
''' </summary>
<Serializable> _
Public Class DayTrackList
    Inherits List(Of DayTrack)

    Public Sub New(ByVal table As DataTable)
        Dim tradingDate As Date
        Dim dayOfWeek As String
        Dim tradingDateLY As Date
        Dim weekNumber As String
        Dim salesTY As Decimal
        Dim salesLY As Decimal
        Dim salesDollarChangeVsLY As Decimal
        Dim salesPercentChangeVsLY As Double
        Dim salesBudgetThisYear As Decimal
        Dim salesDollarVsBudget As Decimal
        Dim salesPercentVsBudget As Double
        Dim tranTY As Long
        Dim tranLY As Long
        Dim tranDiffLY As Long
        Dim tranPercentChangeLY As Double
        Dim laborHoursUsed As Double
        Dim laborCost As Double
        Dim laborTargetHour As Double
        Dim laborHoursVSTarget As Double
        Dim laborWWR As Decimal
        Dim laborProductivityGapDollars As Decimal
        Dim laborCostGapPercent As Double
        Dim laborActualProductivityRate As Double
        Dim laborTargetProductivityRate As Double
        Dim laborCostLPIPercent As Double
        Dim laborCostPercent As Double
        Dim MXSales As Decimal
        Dim MXCost As Double

        ' An empty table yields an empty list, and a table of Nothing throws.
        For Each row As DataRow In table.Rows
            ' TradingDate is required. A DBNull becomes an empty string and Date.Parse throws,
            ' which aborts the whole load. Parsing follows the current culture.
            tradingDate = Date.Parse(row("TradingDate").ToString())
            dayOfWeek = row("DayOfWeek").ToString()
            ' A missing last-year date becomes MxConstants.DATE_NULL instead of throwing, so
            ' callers must test for that value rather than for Nothing.
            tradingDateLY = If(row.IsNull("TradingDateLastYear"), MxConstants.DATE_NULL, Date.Parse(row("TradingDateLastYear").ToString()))
            weekNumber = row("WeekNumber").ToString()

            ' Every null figure below becomes zero, so a missing value cannot be told apart
            ' from a real zero.
            salesTY = If(row.IsNull("SalesThisYear"), CDec("0"), CDec(row("SalesThisYear")))
            salesLY = If(row.IsNull("SalesLastYear"), 0D, CDec(row("SalesLastYear")))
            salesDollarChangeVsLY = If(row.IsNull("SalesDollarChangeVsLastYear"), 0D, CDec(row("SalesDollarChangeVsLastYear")))
            salesPercentChangeVsLY = If(row.IsNull("SalesPercentChangeVsLastYear"), 0.0, CDbl(row("SalesPercentChangeVsLastYear")))

            salesBudgetThisYear = If(row.IsNull("SalesBudgetThisYear"), 0D, CDec(row("SalesBudgetThisYear")))
            salesDollarVsBudget = If(row.IsNull("SalesDollarVsBudget"), 0D, CDec(row("SalesDollarVsBudget")))
            ' This value is converted through Decimal and then widened to Double.
            salesPercentVsBudget = If(row.IsNull("SalesPercentVsBudget"), 0D, CDec(row("SalesPercentVsBudget")))

            tranTY = If(row.IsNull("TransactionsThisYear"), 0L, CLng(row("TransactionsThisYear")))
            tranLY = If(row.IsNull("TransactionsLastYear"), 0L, CLng(row("TransactionsLastYear")))
            tranDiffLY = If(row.IsNull("TransactionsChangeVsLastYear"), 0L, CLng(row("TransactionsChangeVsLastYear")))
            tranPercentChangeLY = If(row.IsNull("TransactionsPercentChangeVsLastYear"), 0.0, CDbl(row("TransactionsPercentChangeVsLastYear")))

            laborHoursUsed = If(row.IsNull("LaborHoursUsed"), 0.0, CDbl(row("LaborHoursUsed")))
            laborCost = If(row.IsNull("LaborCost"), 0.0, CDbl(row("LaborCost")))
            laborTargetHour = If(row.IsNull("LaborTargetHours"), 0.0, CDbl(row("LaborTargetHours")))
            laborHoursVSTarget = If(row.IsNull("LaborHoursVsTarget"), 0.0, CDbl(row("LaborHoursVsTarget")))
            laborWWR = If(row.IsNull("LaborWeightedWageRate"), 0D, CDec(row("LaborWeightedWageRate")))
            laborProductivityGapDollars = If(row.IsNull("LaborProductivityGapDollars"), 0D, CDec(row("LaborProductivityGapDollars")))
            laborCostGapPercent = If(row.IsNull("LaborCostGapPercent"), 0.0, CDbl(row("LaborCostGapPercent")))
            laborActualProductivityRate = If(row.IsNull("LaborActualProductivityRate"), 0.0, CDbl(row("LaborActualProductivityRate")))
            laborTargetProductivityRate = If(row.IsNull("LaborTargetProductivityRate"), 0.0, CDbl(row("LaborTargetProductivityRate")))
            laborCostLPIPercent = If(row.IsNull("LaborCostLPIPercent"), 0.0, CDbl(row("LaborCostLPIPercent")))
            laborCostPercent = If(row.IsNull("LaborCostPercent"), 0.0, CDbl(row("LaborCostPercent")))

            MXSales = New Decimal()
            MXCost = 0
            Dim MXSalesLabel As String = ""
            Dim MXCostLabel As String = ""

            ' The table source carries no MX figures, so every row gets zero MX sales and cost
            ' with empty labels, plus the fixed arguments passed here.
            Me.Add(New DayTrack(tradingDate, dayOfWeek, tradingDateLY, weekNumber, salesTY, salesLY, salesDollarChangeVsLY, salesPercentChangeVsLY, salesBudgetThisYear, salesDollarVsBudget, salesPercentVsBudget, CDec("0.0"), tranTY, tranLY, tranDiffLY, tranPercentChangeLY, laborHoursUsed, laborCost, laborTargetHour, laborWWR, False, Nothing, MXSales, MXCost, MXSalesLabel, MXCostLabel))

        Next row

    End Sub

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of DayTrack))
        ' List(Of T) throws ArgumentNullException when collection is Nothing.
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Uses this data reader to create a complete list of object.  This constructor is not meant for being called by a
    ''' business logic layer object.  It simply instantiate the object by getting the information from its associated SQL
    ''' server data reader.  No audit records are created.  This is meant for web services only.
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' This overload always closes the reader once every row has been read.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Instantiate each object and call its constructor from a data reader that gets passed around.
        Try
            Do While reader.Read()
                Me.Add(New DayTrack(reader, False))
            Loop
        Finally
            ' With closeAfterRead False the caller owns the reader and must close it. A reader
            ' that is already closed is left alone.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Exports all current objects in the list to an array of EntityBase objects
    ''' </summary>
    ''' <returns></returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray copies only the references, so the returned list shares the same DayTrack
        ' instances as this one.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Exports all objects in the list to a MxBusinessObjectDataReader
    ''' </summary>
    ''' <returns></returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of DayTrack)
        Return New MxBusinessObjectDataReader(Of DayTrack)(Me, DayTrack.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Copies all business objects and returns a new list of objects
    ''' </summary>
    ''' <returns></returns>
    Public Function Copy() As DayTrackList
        ' This method replicates this list and returns this value
        Dim list As New DayTrackList()
        For Each item As DayTrack In Me
            ' Each item is rebuilt through DayTrack's own constructor instead of being shared,
            ' unlike ToBaseList.
            list.Add(New DayTrack(item))
        Next

        Return list
    End Function
End Class
