' Holds one day's combined sales, transaction and labor figures, plus a few stored parameters, and
' works out labor and forecast ratios from them on demand. An instance can be built from explicit
' values, from the current row of an IDataReader, from an IDictionary, or by copying another
' DayTrack. Each settable property raises a change notification only when its value really
' changes, and it clears the cached Items dictionary so the next read of Items rebuilds it from
' the current fields. The shared Empty instance holds the sentinel values that mean "no value",
' and PropertyInformation lists the settable properties by reflection, in the same order used by
' Items, for mapping to a data store.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Security
Imports System.Diagnostics.CodeAnalysis
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Extensions

''' <summary>
''' Defines a DayTrack entity.
''' </summary>
''' <remarks>
''' This entity represents the aggreated business activities and metrics of a day spanning all units.
''' </remarks>
<Serializable()> _
Public Class DayTrack
    Inherits EntityBase

#Region " Fields "

    ''' <summary>
    ''' Cut-off date for the year-over-year properties: the LY properties report 0 while this date
    ''' is today or later.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDate As DateTime
    ''' <summary>
    ''' Stored as text. Nothing in this class checks it against TradingDate.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dayOfWeek As String
    ''' <summary>
    ''' Stored as supplied. The year-over-year figures are not computed from it here.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _tradingDateLastYear As DateTime
    ''' <summary>
    ''' Kept as a String. No arithmetic or parsing is done on it in this class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _weekNumber As String
    ''' <summary>
    ''' Denominator for LaborCostGapPercent, both productivity rates and LaborCostPercent, and the
    ''' base for the forecast comparisons. A zero value makes every one of those return 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesThisYear As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesLastYear As Decimal
    ''' <summary>
    ''' A supplied difference, not recomputed from _salesThisYear and _salesLastYear.
    ''' SalesDollarChangeVsLY only filters it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesDollarChangeVsLastYear As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPercentChangeVsLastYear As Double
    ''' <summary>
    ''' The budget figures are stored and mapped only. No computed property here reads them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesBudgetThisYear As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesDollarVsBudget As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesPercentVsBudget As Double
    ''' <summary>
    ''' Compared with _salesThisYear by SalesDollarVsForecast and SalesPercentVsForecast. A zero
    ''' forecast turns both comparisons off.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesForecastThisYear As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionsThisYear As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionsLastYear As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionsChangeVsLastYear As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionsPercentChangeVsLastYear As Double
    ''' <summary>
    ''' Actual hours, used as the divisor in LaborActualProductivityRate and LaborCostLPIPercent,
    ''' and multiplied by the wage rate in LaborCostPercent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _laborHoursUsed As Double
    ''' <summary>
    ''' Stored cost value. LaborCostPercent does not read it; it multiplies hours by the weighted
    ''' wage rate instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _laborCost As Double
    ''' <summary>
    ''' Target hours. LaborHoursVsTarget subtracts this from hours used, and
    ''' LaborTargetProductivityRate divides sales by it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _laborTargetHours As Double
    ''' <summary>
    ''' A Decimal that is mixed with the Double hour fields. LaborProductivityGapDollars converts
    ''' the hours to Decimal before multiplying.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _laborWeightedWageRate As Decimal
    ''' <summary>
    ''' Starts as False, the same fallback used by the reader and dictionary constructors and by
    ''' Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _laborCostServiceSuccessful As Boolean = False
    ''' <summary>
    ''' Kept apart from _tradingDate. None of the computed properties here uses it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _paramBPRAboveMinimum As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _paramDailySalesBreakpoint As Double
    ''' <summary>
    ''' Kept as a String, like the other parameter values. It is only stored and mapped, never
    ''' converted.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _paramMinimumStaffingHours As String
    ''' <summary>
    ''' Free text that is stored and mapped. No logic in this class branches on it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityClass As String

#End Region ' Fields

#Region " Properties "
    ''' <summary>
    ''' Positive when more hours were used than targeted. For example, 110 used minus 100 target
    ''' gives 10. No guard is needed because this is only a subtraction.
    ''' </summary>
    Public ReadOnly Property LaborHoursVsTarget() As Double
        Get
            Return LaborHoursUsed - LaborTargetHours
        End Get
    End Property
    ''' <summary>
    ''' CDec moves the Double hour difference into Decimal so the product with the Decimal wage rate
    ''' stays Decimal. For example, 10 hours over target at a rate of 15 gives 150.
    ''' </summary>
    Public ReadOnly Property LaborProductivityGapDollars() As Decimal
        Get
            Return CDec(LaborHoursVsTarget) * LaborWeightedWageRate
        End Get
    End Property
    ''' <summary>
    ''' The zero checks avoid a Decimal divide-by-zero; a zero gap would give 0 anyway. The Decimal
    ''' quotient widens to Double. For example, a gap of 150 on sales of 3000 gives 0.05.
    ''' </summary>
    Public ReadOnly Property LaborCostGapPercent() As Double
        Get
            ' SalesThisYear = 0 must return before the division, because Decimal division by zero
            ' throws instead of giving infinity.
            If LaborProductivityGapDollars = 0 OrElse SalesThisYear = 0 Then Return 0.0#
            Return LaborProductivityGapDollars / SalesThisYear
        End Get
    End Property
    ''' <summary>
    ''' Sales per hour actually worked. For example, 3000 in sales over 110 hours gives about 27.27.
    ''' Zero sales or zero hours gives 0 rather than a division.
    ''' </summary>
    Public ReadOnly Property LaborActualProductivityRate() As Double
        Get
            If SalesThisYear = 0 OrElse LaborHoursUsed = 0 Then Return 0.0#
            Return SalesThisYear / LaborHoursUsed
        End Get
    End Property
    ''' <summary>
    ''' Sales per target hour, to compare with LaborActualProductivityRate. For example, 3000 over
    ''' 100 target hours gives 30. A zero target gives 0.
    ''' </summary>
    Public ReadOnly Property LaborTargetProductivityRate() As Double
        Get
            If SalesThisYear = 0 OrElse LaborTargetHours = 0 Then Return 0.0#
            Return SalesThisYear / LaborTargetHours
        End Get
    End Property
    ''' <summary>
    ''' The over- or under-run as a share of hours used. For example, (110 − 100) / 110 ≈ 0.0909. A
    ''' negative result means fewer hours were used than targeted.
    ''' </summary>
    Public ReadOnly Property LaborCostLPIPercent() As Double
        Get
            If LaborHoursVsTarget = 0 OrElse LaborHoursUsed = 0 Then Return 0.0#
            Return LaborHoursVsTarget / LaborHoursUsed
        End Get
    End Property
    ''' <summary>
    ''' Labor cost is worked out as hours × weighted wage rate rather than read from LaborCost. For
    ''' example, 100 hours × 15 / 3000 sales gives 0.5. Any zero factor gives 0.
    ''' </summary>
    Public ReadOnly Property LaborCostPercent() As Double
        Get
            If LaborHoursUsed = 0 OrElse LaborWeightedWageRate = 0 OrElse SalesThisYear = 0 Then Return 0.0#
            Return LaborHoursUsed * LaborWeightedWageRate / SalesThisYear
        End Get
    End Property
    ''' <summary>
    ''' The difference is given only when both sales and forecast are nonzero. So zero sales against
    ''' a forecast of 2800 gives 0, not −2800. With sales of 3000 it gives 200.
    ''' </summary>
    Public ReadOnly Property SalesDollarVsForecast() As Decimal
        Get
            If SalesThisYear = 0 OrElse SalesForecastThisYear = 0 Then Return 0
            Return (SalesThisYear - SalesForecastThisYear)
        End Get
    End Property
    ''' <summary>
    ''' A ratio minus one, so results centre on zero. For example, 3300 / 3000 − 1 gives 0.1, and
    ''' 2700 / 3000 − 1 gives −0.1. The result is Decimal, unlike the Double LY percentages.
    ''' </summary>
    Public ReadOnly Property SalesPercentVsForecast() As Decimal
        Get
            If SalesThisYear = 0 OrElse SalesForecastThisYear = 0 Then Return 0
            Return (SalesThisYear / SalesForecastThisYear) - 1
        End Get
    End Property
    ''' <summary>
    ''' Passes on the stored percentage only for dates before today. Now.Date is midnight today, so
    ''' a TradingDate of today gives 0 even when a value is stored.
    ''' </summary>
    Public ReadOnly Property SalesPercentChangeVsLY() As Double
        Get
            If SalesPercentChangeVsLastYear = 0 OrElse TradingDate >= Now.Date Then Return 0.0#
            Return SalesPercentChangeVsLastYear
        End Get
    End Property
    ''' <summary>
    ''' Same filter as SalesPercentChangeVsLY, applied to the stored transaction percentage.
    ''' </summary>
    Public ReadOnly Property TransactionsPercentChangeVsLY() As Double
        Get
            If TransactionsPercentChangeVsLastYear = 0 OrElse TradingDate >= Now.Date Then Return 0.0#
            Return TransactionsPercentChangeVsLastYear
        End Get
    End Property
    Public ReadOnly Property SalesDollarChangeVsLY() As Decimal
        Get
            ' Nothing in a Decimal function yields 0D, so this returns 0 in the same cases as the
            ' other LY properties.
            If SalesDollarChangeVsLastYear = 0 OrElse TradingDate >= Now.Date Then Return Nothing
            Return SalesDollarChangeVsLastYear
        End Get
    End Property
    ''' <summary>
    ''' Whole-count version of the same filter: a zero stored change, or a current or future trading
    ''' date, gives 0.
    ''' </summary>
    Public ReadOnly Property TransactionsChangeVsLY() As Long
        Get
            If TransactionsChangeVsLastYear = 0 OrElse TradingDate >= Now.Date Then Return 0
            Return TransactionsChangeVsLastYear
        End Get
    End Property

    ''' <summary>
    ''' Every settable property follows the pattern shown here: compare, store, clear the Items
    ''' cache, then notify.
    ''' </summary>
    Public Overridable Property TradingDate() As DateTime
        Get
            Return _tradingDate
        End Get
        Set(ByVal value As DateTime)
            ' A boxed DateTime is never Nothing, so the Nothing checks are always false and the
            ' test comes down to "value differs from the field". Setting the same date again does
            ' nothing.
            If (CObj(_tradingDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _tradingDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tradingDate) IsNot Nothing)) Then
                _tradingDate = value
                ' Clearing the cache makes the next read of Items rebuild it. Without this, Items
                ' would keep returning the values captured before the change.
                _items = Nothing
                ' Raised after the field is stored, so handlers that read TradingDate see the new
                ' value. The LY properties that depend on this date get no notification of their
                ' own.
                OnPropertyChanged("TradingDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reference-type setter. Null handling is needed here because the field can really be Nothing.
    ''' </summary>
    Public Overridable Property DayOfWeek() As String
        Get
            Return _dayOfWeek
        End Get
        Set(ByVal value As String)
            ' The first clause catches Nothing → non-Nothing before the second clause can call
            ' Equals on a Nothing field. OrElse short-circuits, so that call never happens.
            ' Nothing → Nothing counts as no change.
            If (_dayOfWeek Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _dayOfWeek.Equals(value)) OrElse (value Is Nothing AndAlso _dayOfWeek IsNot Nothing)) Then
                _dayOfWeek = value
                _items = Nothing
                OnPropertyChanged("DayOfWeek")
            End If
        End Set
    End Property

    Public Overridable Property TradingDateLastYear() As DateTime
        Get
            Return _tradingDateLastYear
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_tradingDateLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _tradingDateLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tradingDateLastYear) IsNot Nothing)) Then
                _tradingDateLastYear = value
                _items = Nothing
                OnPropertyChanged("TradingDateLastYear")
            End If
        End Set
    End Property

    Public Overridable Property WeekNumber() As String
        Get
            Return _weekNumber
        End Get
        Set(ByVal value As String)
            If (_weekNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _weekNumber.Equals(value)) OrElse (value Is Nothing AndAlso _weekNumber IsNot Nothing)) Then
                _weekNumber = value
                _items = Nothing
                OnPropertyChanged("WeekNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this alters several computed ratios, but only "SalesThisYear" is announced.
    ''' Listeners that show derived values must recompute them on this notification.
    ''' </summary>
    Public Overridable Property SalesThisYear() As Decimal
        Get
            Return _salesThisYear
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_salesThisYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesThisYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesThisYear) IsNot Nothing)) Then
                _salesThisYear = value
                _items = Nothing
                OnPropertyChanged("SalesThisYear")
            End If
        End Set
    End Property

    Public Overridable Property SalesLastYear() As Decimal
        Get
            Return _salesLastYear
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_salesLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesLastYear) IsNot Nothing)) Then
                _salesLastYear = value
                _items = Nothing
                OnPropertyChanged("SalesLastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The raw stored change. SalesDollarChangeVsLY is the date-filtered view of it.
    ''' </summary>
    Public Overridable Property SalesDollarChangeVsLastYear() As Decimal
        Get
            Return _salesDollarChangeVsLastYear
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_salesDollarChangeVsLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesDollarChangeVsLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesDollarChangeVsLastYear) IsNot Nothing)) Then
                _salesDollarChangeVsLastYear = value
                _items = Nothing
                OnPropertyChanged("SalesDollarChangeVsLastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raw stored percentage. SalesPercentChangeVsLY returns it only for past dates and nonzero
    ''' values.
    ''' </summary>
    Public Overridable Property SalesPercentChangeVsLastYear() As Double
        Get
            Return _salesPercentChangeVsLastYear
        End Get
        Set(ByVal value As Double)
            If (CObj(_salesPercentChangeVsLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesPercentChangeVsLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPercentChangeVsLastYear) IsNot Nothing)) Then
                _salesPercentChangeVsLastYear = value
                _items = Nothing
                OnPropertyChanged("SalesPercentChangeVsLastYear")
            End If
        End Set
    End Property

    Public Overridable Property SalesBudgetThisYear() As Decimal
        Get
            Return _salesBudgetThisYear
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_salesBudgetThisYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesBudgetThisYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesBudgetThisYear) IsNot Nothing)) Then
                _salesBudgetThisYear = value
                _items = Nothing
                OnPropertyChanged("SalesBudgetThisYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as supplied. It is not derived from SalesThisYear and SalesBudgetThisYear in this
    ''' class.
    ''' </summary>
    Public Overridable Property SalesDollarVsBudget() As Decimal
        Get
            Return _salesDollarVsBudget
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_salesDollarVsBudget) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesDollarVsBudget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesDollarVsBudget) IsNot Nothing)) Then
                _salesDollarVsBudget = value
                _items = Nothing
                OnPropertyChanged("SalesDollarVsBudget")
            End If
        End Set
    End Property

    Public Overridable Property SalesPercentVsBudget() As Double
        Get
            Return _salesPercentVsBudget
        End Get
        Set(ByVal value As Double)
            If (CObj(_salesPercentVsBudget) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesPercentVsBudget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPercentVsBudget) IsNot Nothing)) Then
                _salesPercentVsBudget = value
                _items = Nothing
                OnPropertyChanged("SalesPercentVsBudget")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this to 0 makes SalesDollarVsForecast and SalesPercentVsForecast both return 0.
    ''' </summary>
    Public Overridable Property SalesForecastThisYear() As Decimal
        Get
            Return _salesForecastThisYear
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_salesForecastThisYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesForecastThisYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesForecastThisYear) IsNot Nothing)) Then
                _salesForecastThisYear = value
                _items = Nothing
                OnPropertyChanged("SalesForecastThisYear")
            End If
        End Set
    End Property

    Public Overridable Property TransactionsThisYear() As Long
        Get
            Return _transactionsThisYear
        End Get
        Set(ByVal value As Long)
            If (CObj(_transactionsThisYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionsThisYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsThisYear) IsNot Nothing)) Then
                _transactionsThisYear = value
                _items = Nothing
                OnPropertyChanged("TransactionsThisYear")
            End If
        End Set
    End Property

    Public Overridable Property TransactionsLastYear() As Long
        Get
            Return _transactionsLastYear
        End Get
        Set(ByVal value As Long)
            If (CObj(_transactionsLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionsLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsLastYear) IsNot Nothing)) Then
                _transactionsLastYear = value
                _items = Nothing
                OnPropertyChanged("TransactionsLastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Long, so TransactionsChangeVsLY hands it on as a whole count.
    ''' </summary>
    Public Overridable Property TransactionsChangeVsLastYear() As Long
        Get
            Return _transactionsChangeVsLastYear
        End Get
        Set(ByVal value As Long)
            If (CObj(_transactionsChangeVsLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionsChangeVsLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsChangeVsLastYear) IsNot Nothing)) Then
                _transactionsChangeVsLastYear = value
                _items = Nothing
                OnPropertyChanged("TransactionsChangeVsLastYear")
            End If
        End Set
    End Property

    Public Overridable Property TransactionsPercentChangeVsLastYear() As Double
        Get
            Return _transactionsPercentChangeVsLastYear
        End Get
        Set(ByVal value As Double)
            If (CObj(_transactionsPercentChangeVsLastYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionsPercentChangeVsLastYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsPercentChangeVsLastYear) IsNot Nothing)) Then
                _transactionsPercentChangeVsLastYear = value
                _items = Nothing
                OnPropertyChanged("TransactionsPercentChangeVsLastYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A zero value turns off LaborActualProductivityRate, LaborCostLPIPercent and
    ''' LaborCostPercent.
    ''' </summary>
    Public Overridable Property LaborHoursUsed() As Double
        Get
            Return _laborHoursUsed
        End Get
        Set(ByVal value As Double)
            If (CObj(_laborHoursUsed) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _laborHoursUsed.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_laborHoursUsed) IsNot Nothing)) Then
                _laborHoursUsed = value
                _items = Nothing
                OnPropertyChanged("LaborHoursUsed")
            End If
        End Set
    End Property

    Public Overridable Property LaborCost() As Double
        Get
            Return _laborCost
        End Get
        Set(ByVal value As Double)
            If (CObj(_laborCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _laborCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_laborCost) IsNot Nothing)) Then
                _laborCost = value
                _items = Nothing
                OnPropertyChanged("LaborCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Feeds LaborHoursVsTarget and LaborTargetProductivityRate. A zero target gives 0 for the
    ''' target rate, but LaborHoursVsTarget becomes equal to LaborHoursUsed.
    ''' </summary>
    Public Overridable Property LaborTargetHours() As Double
        Get
            Return _laborTargetHours
        End Get
        Set(ByVal value As Double)
            If (CObj(_laborTargetHours) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _laborTargetHours.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_laborTargetHours) IsNot Nothing)) Then
                _laborTargetHours = value
                _items = Nothing
                OnPropertyChanged("LaborTargetHours")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Multiplies the hour figures in LaborProductivityGapDollars and LaborCostPercent. A zero rate
    ''' makes LaborCostPercent return 0.
    ''' </summary>
    Public Overridable Property LaborWeightedWageRate() As Decimal
        Get
            Return _laborWeightedWageRate
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_laborWeightedWageRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _laborWeightedWageRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_laborWeightedWageRate) IsNot Nothing)) Then
                _laborWeightedWageRate = value
                _items = Nothing
                OnPropertyChanged("LaborWeightedWageRate")
            End If
        End Set
    End Property

    Public Overridable Property LaborCostServiceSuccessful() As Boolean
        Get
            Return _laborCostServiceSuccessful
        End Get
        Set(ByVal value As Boolean)
            ' The Boolean is boxed, so as with the other value types only the Equals comparison
            ' decides. Assigning False to a fresh instance raises no notification.
            If (CObj(_laborCostServiceSuccessful) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _laborCostServiceSuccessful.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_laborCostServiceSuccessful) IsNot Nothing)) Then
                _laborCostServiceSuccessful = value
                _items = Nothing
                OnPropertyChanged("LaborCostServiceSuccessful")
            End If
        End Set
    End Property

    Public Overridable Property EntityDate() As DateTime
        Get
            Return _entityDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_entityDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityDate) IsNot Nothing)) Then
                _entityDate = value
                _items = Nothing
                OnPropertyChanged("EntityDate")
            End If
        End Set
    End Property

    Public Overridable Property ParamBPRAboveMinimum() As Decimal
        Get
            Return _paramBPRAboveMinimum
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_paramBPRAboveMinimum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _paramBPRAboveMinimum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_paramBPRAboveMinimum) IsNot Nothing)) Then
                _paramBPRAboveMinimum = value
                _items = Nothing
                OnPropertyChanged("ParamBPRAboveMinimum")
            End If
        End Set
    End Property

    Public Overridable Property ParamDailySalesBreakpoint() As Double
        Get
            Return _paramDailySalesBreakpoint
        End Get
        Set(ByVal value As Double)
            If (CObj(_paramDailySalesBreakpoint) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _paramDailySalesBreakpoint.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_paramDailySalesBreakpoint) IsNot Nothing)) Then
                _paramDailySalesBreakpoint = value
                _items = Nothing
                OnPropertyChanged("ParamDailySalesBreakpoint")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same null-safe string comparison as DayOfWeek, so a change from Nothing to String.Empty
    ''' counts as a change and raises a notification.
    ''' </summary>
    Public Overridable Property ParamMinimumStaffingHours() As String
        Get
            Return _paramMinimumStaffingHours
        End Get
        Set(ByVal value As String)
            If (_paramMinimumStaffingHours Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _paramMinimumStaffingHours.Equals(value)) OrElse (value Is Nothing AndAlso _paramMinimumStaffingHours IsNot Nothing)) Then
                _paramMinimumStaffingHours = value
                _items = Nothing
                OnPropertyChanged("ParamMinimumStaffingHours")
            End If
        End Set
    End Property

    Public Overridable Property EntityClass() As String
        Get
            Return _entityClass
        End Get
        Set(ByVal value As String)
            If (_entityClass Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entityClass.Equals(value)) OrElse (value Is Nothing AndAlso _entityClass IsNot Nothing)) Then
                _entityClass = value
                _items = Nothing
                OnPropertyChanged("EntityClass")
            End If
        End Set
    End Property

#End Region ' Properties

#Region " Default Values "

    ''' <summary>
    ''' Leaves every field at its type default (0, False, Nothing, DateTime default), not at the
    ''' sentinels used by Empty and the loading constructors.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, skipping the setters. So no change notifications are raised,
    ''' and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New( _
        ByVal tradingDate As DateTime, _
        ByVal dayOfWeek As String, _
        ByVal tradingDateLastYear As DateTime, _
        ByVal weekNumber As String, _
        ByVal salesThisYear As Decimal, _
        ByVal salesLastYear As Decimal, _
        ByVal salesDollarChangeVsLastYear As Decimal, _
        ByVal salesPercentChangeVsLastYear As Double, _
        ByVal salesBudgetThisYear As Decimal, _
        ByVal salesDollarVsBudget As Decimal, _
        ByVal salesPercentVsBudget As Double, _
        ByVal salesForecastThisYear As Decimal, _
        ByVal transactionsThisYear As Long, _
        ByVal transactionsLastYear As Long, _
        ByVal transactionsChangeVsLastYear As Long, _
        ByVal transactionsPercentChangeVsLastYear As Double, _
        ByVal laborHoursUsed As Double, _
        ByVal laborCost As Double, _
        ByVal laborTargetHours As Double, _
        ByVal laborWeightedWageRate As Decimal, _
        ByVal laborCostServiceSuccessful As Boolean, _
        ByVal entityDate As DateTime, _
        ByVal paramBPRAboveMinimum As Decimal, _
        ByVal paramDailySalesBreakpoint As Double, _
        ByVal paramMinimumStaffingHours As String, _
        ByVal entityClass As String)

        Me._tradingDate = tradingDate
        Me._dayOfWeek = dayOfWeek
        Me._tradingDateLastYear = tradingDateLastYear
        Me._weekNumber = weekNumber
        Me._salesThisYear = salesThisYear
        Me._salesLastYear = salesLastYear
        Me._salesDollarChangeVsLastYear = salesDollarChangeVsLastYear
        Me._salesPercentChangeVsLastYear = salesPercentChangeVsLastYear
        Me._salesBudgetThisYear = salesBudgetThisYear
        Me._salesDollarVsBudget = salesDollarVsBudget
        Me._salesPercentVsBudget = salesPercentVsBudget
        Me._salesForecastThisYear = salesForecastThisYear
        Me._transactionsThisYear = transactionsThisYear
        Me._transactionsLastYear = transactionsLastYear
        Me._transactionsChangeVsLastYear = transactionsChangeVsLastYear
        Me._transactionsPercentChangeVsLastYear = transactionsPercentChangeVsLastYear
        Me._laborHoursUsed = laborHoursUsed
        Me._laborCost = laborCost
        Me._laborTargetHours = laborTargetHours
        Me._laborWeightedWageRate = laborWeightedWageRate
        Me._laborCostServiceSuccessful = laborCostServiceSuccessful
        Me._entityDate = entityDate
        Me._paramBPRAboveMinimum = paramBPRAboveMinimum
        Me._paramDailySalesBreakpoint = paramDailySalesBreakpoint
        Me._paramMinimumStaffingHours = paramMinimumStaffingHours
        Me._entityClass = entityClass

    End Sub

#End Region ' Default Values

#Region " Reader Loading "

    ''' <summary>
    ''' Closes the reader after this one row is loaded. Use the two-argument form when more rows
    ''' must be read from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Read is not called here, so the reader must already be on the row to load. Each lookup
    ''' supplies a fallback for a missing or unreadable column.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The non-string fallbacks match the sentinels Empty uses. String columns fall back to
        ' Nothing here, while the dictionary constructor and Empty use String.Empty.
        Me._tradingDate = DataHelper.TryGetValueFromReader(reader, "TradingDate", MxConstants.DATETIME_NULL)
        Me._dayOfWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "DayOfWeek", Nothing)
        Me._tradingDateLastYear = DataHelper.TryGetValueFromReader(reader, "TradingDateLastYear", MxConstants.DATETIME_NULL)
        Me._weekNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "WeekNumber", Nothing)
        Me._salesThisYear = DataHelper.TryGetValueFromReader(reader, "SalesThisYear", Decimal.MinValue)
        Me._salesLastYear = DataHelper.TryGetValueFromReader(reader, "SalesLastYear", Decimal.MinValue)
        Me._salesDollarChangeVsLastYear = DataHelper.TryGetValueFromReader(reader, "SalesDollarChangeVsLastYear", Decimal.MinValue)
        Me._salesPercentChangeVsLastYear = DataHelper.TryGetValueFromReader(reader, "SalesPercentChangeVsLastYear", Double.MinValue)
        Me._salesBudgetThisYear = DataHelper.TryGetValueFromReader(reader, "SalesBudgetThisYear", Decimal.MinValue)
        Me._salesDollarVsBudget = DataHelper.TryGetValueFromReader(reader, "SalesDollarVsBudget", Decimal.MinValue)
        Me._salesPercentVsBudget = DataHelper.TryGetValueFromReader(reader, "SalesPercentVsBudget", Double.MinValue)
        Me._salesForecastThisYear = DataHelper.TryGetValueFromReader(reader, "SalesForecastThisYear", Decimal.MinValue)
        Me._transactionsThisYear = DataHelper.TryGetValueFromReader(reader, "TransactionsThisYear", Long.MinValue)
        Me._transactionsLastYear = DataHelper.TryGetValueFromReader(reader, "TransactionsLastYear", Long.MinValue)
        Me._transactionsChangeVsLastYear = DataHelper.TryGetValueFromReader(reader, "TransactionsChangeVsLastYear", Long.MinValue)
        Me._transactionsPercentChangeVsLastYear = DataHelper.TryGetValueFromReader(reader, "TransactionsPercentChangeVsLastYear", Double.MinValue)
        Me._laborHoursUsed = DataHelper.TryGetValueFromReader(reader, "LaborHoursUsed", Double.MinValue)
        Me._laborCost = DataHelper.TryGetValueFromReader(reader, "LaborCost", Double.MinValue)
        Me._laborTargetHours = DataHelper.TryGetValueFromReader(reader, "LaborTargetHours", Double.MinValue)
        Me._laborWeightedWageRate = DataHelper.TryGetValueFromReader(reader, "LaborWeightedWageRate", Decimal.MinValue)
        Me._laborCostServiceSuccessful = DataHelper.TryGetValueFromReader(reader, "LaborCostServiceSuccessful", False)
        Me._entityDate = DataHelper.TryGetValueFromReader(reader, "EntityDate", MxConstants.DATETIME_NULL)
        Me._paramBPRAboveMinimum = DataHelper.TryGetValueFromReader(reader, "ParamBPRAboveMinimum", Decimal.MinValue)
        Me._paramDailySalesBreakpoint = DataHelper.TryGetValueFromReader(reader, "ParamDailySalesBreakpoint", Double.MinValue)
        Me._paramMinimumStaffingHours = DataHelper.TryGetValueFromReader(Of String)(reader, "ParamMinimumStaffingHours", Nothing)
        Me._entityClass = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityClass", Nothing)
        ' Pass False when building one DayTrack per row in a loop, otherwise the first row closes
        ' the reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same field order as the reader constructor, but string keys fall back to String.Empty. No
    ''' reader or other resource is closed.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._tradingDate = DataHelper.TryGetValueFromDictionary(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
        Me._dayOfWeek = DataHelper.TryGetValueFromDictionary(dictionary, "DayOfWeek", String.Empty)
        Me._tradingDateLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "TradingDateLastYear", MxConstants.DATETIME_NULL)
        Me._weekNumber = DataHelper.TryGetValueFromDictionary(dictionary, "WeekNumber", String.Empty)
        Me._salesThisYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesThisYear", Decimal.MinValue)
        Me._salesLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLastYear", Decimal.MinValue)
        Me._salesDollarChangeVsLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesDollarChangeVsLastYear", Decimal.MinValue)
        Me._salesPercentChangeVsLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesPercentChangeVsLastYear", Double.MinValue)
        Me._salesBudgetThisYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesBudgetThisYear", Decimal.MinValue)
        Me._salesDollarVsBudget = DataHelper.TryGetValueFromDictionary(dictionary, "SalesDollarVsBudget", Decimal.MinValue)
        Me._salesPercentVsBudget = DataHelper.TryGetValueFromDictionary(dictionary, "SalesPercentVsBudget", Double.MinValue)
        Me._salesForecastThisYear = DataHelper.TryGetValueFromDictionary(dictionary, "SalesForecastThisYear", Decimal.MinValue)
        Me._transactionsThisYear = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionsThisYear", Long.MinValue)
        Me._transactionsLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionsLastYear", Long.MinValue)
        Me._transactionsChangeVsLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionsChangeVsLastYear", Long.MinValue)
        Me._transactionsPercentChangeVsLastYear = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionsPercentChangeVsLastYear", Double.MinValue)
        Me._laborHoursUsed = DataHelper.TryGetValueFromDictionary(dictionary, "LaborHoursUsed", Double.MinValue)
        Me._laborCost = DataHelper.TryGetValueFromDictionary(dictionary, "LaborCost", Double.MinValue)
        Me._laborTargetHours = DataHelper.TryGetValueFromDictionary(dictionary, "LaborTargetHours", Double.MinValue)
        Me._laborWeightedWageRate = DataHelper.TryGetValueFromDictionary(dictionary, "LaborWeightedWageRate", Decimal.MinValue)
        Me._laborCostServiceSuccessful = DataHelper.TryGetValueFromDictionary(dictionary, "LaborCostServiceSuccessful", False)
        Me._entityDate = DataHelper.TryGetValueFromDictionary(dictionary, "EntityDate", MxConstants.DATETIME_NULL)
        Me._paramBPRAboveMinimum = DataHelper.TryGetValueFromDictionary(dictionary, "ParamBPRAboveMinimum", Decimal.MinValue)
        Me._paramDailySalesBreakpoint = DataHelper.TryGetValueFromDictionary(dictionary, "ParamDailySalesBreakpoint", Double.MinValue)
        Me._paramMinimumStaffingHours = DataHelper.TryGetValueFromDictionary(dictionary, "ParamMinimumStaffingHours", String.Empty)
        Me._entityClass = DataHelper.TryGetValueFromDictionary(dictionary, "EntityClass", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so each value that differs from the new instance's defaults
    ''' raises a change notification. A Nothing source throws NullReferenceException on the first
    ''' property read.
    ''' </summary>
    Public Sub New(ByVal source As DayTrack)
        ' Computed properties are not copied; they are worked out from the copied stored values
        ' when read.
        Me.TradingDate = source.TradingDate
        Me.DayOfWeek = source.DayOfWeek
        Me.TradingDateLastYear = source.TradingDateLastYear
        Me.WeekNumber = source.WeekNumber
        Me.SalesThisYear = source.SalesThisYear
        Me.SalesLastYear = source.SalesLastYear
        Me.SalesDollarChangeVsLastYear = source.SalesDollarChangeVsLastYear
        Me.SalesPercentChangeVsLastYear = source.SalesPercentChangeVsLastYear
        Me.SalesBudgetThisYear = source.SalesBudgetThisYear
        Me.SalesDollarVsBudget = source.SalesDollarVsBudget
        Me.SalesPercentVsBudget = source.SalesPercentVsBudget
        Me.SalesForecastThisYear = source.SalesForecastThisYear
        Me.TransactionsThisYear = source.TransactionsThisYear
        Me.TransactionsLastYear = source.TransactionsLastYear
        Me.TransactionsChangeVsLastYear = source.TransactionsChangeVsLastYear
        Me.TransactionsPercentChangeVsLastYear = source.TransactionsPercentChangeVsLastYear
        Me.LaborHoursUsed = source.LaborHoursUsed
        Me.LaborCost = source.LaborCost
        Me.LaborTargetHours = source.LaborTargetHours
        Me.LaborWeightedWageRate = source.LaborWeightedWageRate
        Me.LaborCostServiceSuccessful = source.LaborCostServiceSuccessful
        Me.EntityDate = source.EntityDate
        Me.ParamBPRAboveMinimum = source.ParamBPRAboveMinimum
        Me.ParamDailySalesBreakpoint = source.ParamDailySalesBreakpoint
        Me.ParamMinimumStaffingHours = source.ParamMinimumStaffingHours
        Me.EntityClass = source.EntityClass
    End Sub

#End Region ' Reader Loading

#Region " Items "

    ''' <summary>
    ''' Cache for Items. Nothing means it must be rebuilt, and every setter resets it to Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets the dictionary of property names and values.
    ''' </summary>
    ''' <value>A dictionary, containing the property names and current values.</value>
    ''' <remarks>This is primarily used for mapping entity properties to persistence data stores.</remarks>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily on first read after creation or after any setter, so repeated reads
            ' without changes cost nothing.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                ' Value-type fields are boxed into the dictionary when it is built, so later field
                ' changes appear only after the cache is cleared. The key order follows
                ' PropertyInformation.
                _items.Add("TradingDate", Me._tradingDate)
                _items.Add("DayOfWeek", Me._dayOfWeek)
                _items.Add("TradingDateLastYear", Me._tradingDateLastYear)
                _items.Add("WeekNumber", Me._weekNumber)
                _items.Add("SalesThisYear", Me._salesThisYear)
                _items.Add("SalesLastYear", Me._salesLastYear)
                _items.Add("SalesDollarChangeVsLastYear", Me._salesDollarChangeVsLastYear)
                _items.Add("SalesPercentChangeVsLastYear", Me._salesPercentChangeVsLastYear)
                _items.Add("SalesBudgetThisYear", Me._salesBudgetThisYear)
                _items.Add("SalesDollarVsBudget", Me._salesDollarVsBudget)
                _items.Add("SalesPercentVsBudget", Me._salesPercentVsBudget)
                _items.Add("SalesForecastThisYear", Me._salesForecastThisYear)
                _items.Add("TransactionsThisYear", Me._transactionsThisYear)
                _items.Add("TransactionsLastYear", Me._transactionsLastYear)
                _items.Add("TransactionsChangeVsLastYear", Me._transactionsChangeVsLastYear)
                _items.Add("TransactionsPercentChangeVsLastYear", Me._transactionsPercentChangeVsLastYear)
                _items.Add("LaborHoursUsed", Me._laborHoursUsed)
                _items.Add("LaborCost", Me._laborCost)
                _items.Add("LaborTargetHours", Me._laborTargetHours)
                _items.Add("LaborWeightedWageRate", Me._laborWeightedWageRate)
                _items.Add("LaborCostServiceSuccessful", Me._laborCostServiceSuccessful)
                _items.Add("EntityDate", Me._entityDate)
                _items.Add("ParamBPRAboveMinimum", Me._paramBPRAboveMinimum)
                _items.Add("ParamDailySalesBreakpoint", Me._paramDailySalesBreakpoint)
                _items.Add("ParamMinimumStaffingHours", Me._paramMinimumStaffingHours)
                _items.Add("EntityClass", Me._entityClass)
            End If
            ' Returns the same dictionary instance until a setter clears it, so every caller that
            ' reads it in between shares it.
            Return _items
        End Get
    End Property

#End Region ' Items

#Region " Empty "

    ''' <summary>
    ''' Lazily filled shared instance behind Empty, kept for the life of the type.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As DayTrack

    ''' <summary>
    ''' Gets a object with all property values set to the system-defined empty values.
    ''' </summary>
    ''' <value>Instance of DayTrack with system-defined empty values.</value>
    ''' <remarks>This is primarily used for mapping to output parameters from persistence data store read to determine which values are empty.</remarks>
    Public Shared ReadOnly Property Empty() As DayTrack
        Get
            ' Built on first access and reused afterwards, so all callers see the same DayTrack
            ' instance.
            If _empty Is Nothing Then
                ' Filled through the setters, so each sentinel that differs from the type default
                ' raises a notification on this new instance before any caller can see it.
                Dim emptyInstance As New DayTrack
                With emptyInstance
                    ' The date and numeric sentinels match the fallbacks passed by the reader and
                    ' dictionary constructors, so a field equal to its Empty counterpart means no
                    ' value was loaded.
                    .TradingDate = MxConstants.DATETIME_NULL
                    ' String.Empty matches the dictionary constructor's fallback. The reader
                    ' constructor uses Nothing for the same columns.
                    .DayOfWeek = String.Empty
                    .TradingDateLastYear = MxConstants.DATETIME_NULL
                    .WeekNumber = String.Empty
                    .SalesThisYear = Decimal.MinValue
                    .SalesLastYear = Decimal.MinValue
                    .SalesDollarChangeVsLastYear = Decimal.MinValue
                    .SalesPercentChangeVsLastYear = Double.MinValue
                    .SalesBudgetThisYear = Decimal.MinValue
                    .SalesDollarVsBudget = Decimal.MinValue
                    .SalesPercentVsBudget = Double.MinValue
                    .SalesForecastThisYear = Decimal.MinValue
                    .TransactionsThisYear = Long.MinValue
                    .TransactionsLastYear = Long.MinValue
                    .TransactionsChangeVsLastYear = Long.MinValue
                    .TransactionsPercentChangeVsLastYear = Double.MinValue
                    .LaborHoursUsed = Double.MinValue
                    .LaborCost = Double.MinValue
                    .LaborTargetHours = Double.MinValue
                    .LaborWeightedWageRate = Decimal.MinValue
                    ' False equals the field default, so this assignment raises no notification.
                    .LaborCostServiceSuccessful = False
                    .EntityDate = MxConstants.DATETIME_NULL
                    .ParamBPRAboveMinimum = Decimal.MinValue
                    .ParamDailySalesBreakpoint = Double.MinValue
                    .ParamMinimumStaffingHours = String.Empty
                    .EntityClass = String.Empty
                End With
                ' The shared field is assigned only after every sentinel is set, so later reads of
                ' Empty get a fully populated instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region ' Empty

#Region " Property Information "

    ''' <summary>
    ''' Returns reflection information for properties
    ''' </summary>
    ''' <returns>PropertyInfoCollection containing PropertyInfo objects that can be used for reflection</returns>
    ''' <remarks>Note that this is different from ReaderPropertyInformation, which excludes read-only properties.</remarks>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Type.GetProperty returns Nothing for a name with no matching public property, so
        ' renaming a property without updating its string here would add Nothing to the
        ' collection.
        Dim info As System.Reflection.PropertyInfo
        Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
        ' Only the 26 settable properties are listed. The computed read-only properties such as
        ' LaborHoursVsTarget are left out, which is why ReaderPropertyInformation can return this
        ' same list.
        With GetType(DayTrack)
            ' The order matches the constructors and Items, from TradingDate through EntityClass.
            info = .GetProperty("TradingDate")
            properties.Add(info)
            info = .GetProperty("DayOfWeek")
            properties.Add(info)
            info = .GetProperty("TradingDateLastYear")
            properties.Add(info)
            info = .GetProperty("WeekNumber")
            properties.Add(info)
            info = .GetProperty("SalesThisYear")
            properties.Add(info)
            info = .GetProperty("SalesLastYear")
            properties.Add(info)
            info = .GetProperty("SalesDollarChangeVsLastYear")
            properties.Add(info)
            info = .GetProperty("SalesPercentChangeVsLastYear")
            properties.Add(info)
            info = .GetProperty("SalesBudgetThisYear")
            properties.Add(info)
            info = .GetProperty("SalesDollarVsBudget")
            properties.Add(info)
            info = .GetProperty("SalesPercentVsBudget")
            properties.Add(info)
            info = .GetProperty("SalesForecastThisYear")
            properties.Add(info)
            info = .GetProperty("TransactionsThisYear")
            properties.Add(info)
            info = .GetProperty("TransactionsLastYear")
            properties.Add(info)
            info = .GetProperty("TransactionsChangeVsLastYear")
            properties.Add(info)
            info = .GetProperty("TransactionsPercentChangeVsLastYear")
            properties.Add(info)
            info = .GetProperty("LaborHoursUsed")
            properties.Add(info)
            info = .GetProperty("LaborCost")
            properties.Add(info)
            info = .GetProperty("LaborTargetHours")
            properties.Add(info)
            info = .GetProperty("LaborWeightedWageRate")
            properties.Add(info)
            info = .GetProperty("LaborCostServiceSuccessful")
            properties.Add(info)
            info = .GetProperty("EntityDate")
            properties.Add(info)
            info = .GetProperty("ParamBPRAboveMinimum")
            properties.Add(info)
            info = .GetProperty("ParamDailySalesBreakpoint")
            properties.Add(info)
            info = .GetProperty("ParamMinimumStaffingHours")
            properties.Add(info)
            info = .GetProperty("EntityClass")
            properties.Add(info)
        End With
        ' A new collection is built on each call; nothing is cached, unlike Items and Empty.
        Return properties
    End Function

    ''' <summary>Gets reflection information for properties that should be automatically populated when reading from IDataReader.</summary>
    ''' <returns>PropertyInfoCollection containing PropertyInfo objects that can be used for reflection</returns>
    ''' <remarks>This excludes read-only properties and properties marked with ReadOnlyPropertyAttribute</remarks>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' PropertyInformation lists no read-only properties or properties with the ReadOnlyPropertyAttribute(),
        '  so ReaderPropertyInformation and PropertyInformation are the same.
        Return PropertyInformation()
    End Function

#End Region ' Property Information

End Class
