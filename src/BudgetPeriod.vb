''' <summary>
''' Models one budget period as a collection of daily budget rows, and exposes period-wide totals
''' for budget, quantity, forecast, sales and transaction figures. Each total is summed from the day
''' rows the first time it is read and then kept in its backing field. The two transaction-average
''' totals are built from the gross-sales and transaction-count totals. The start and end dates are
''' set through methods and read back only as culture-formatted strings. DayBudgets must therefore
''' be assigned before any total is read.
''' </summary>
Public Class BudgetPeriod
	''' <summary>
	''' Each member carries its display text through the EnumDescription attribute. Numbering starts
	''' at 1, so a default-initialised variable of this type holds no named member.
	''' </summary>
	Enum BudgetTypeEnum
		<RENVATEC.Utilities.EnumDescription("Sales")> Sales = 1
		<RENVATEC.Utilities.EnumDescription("Labour Percent")> LabourPercent = 2
		<RENVATEC.Utilities.EnumDescription("DA Target Gap Percent")> DATargetGapPercent = 3
	End Enum

	''' <summary>
	''' DayBudget compares its integer sales type against this enum. The value 0 selects net sales,
	''' and every other value selects gross sales.
	''' </summary>
	Enum SalesType
		NetSales = 0
		GrossSales = 1
	End Enum

	''' <summary>
	''' Every total property enumerates this sequence, so it must be assigned before any total is
	''' read.
	''' </summary>
	Private _dayBudgets As IEnumerable(Of BusinessObjects.DayBudget)
	Private _periodNumber As Int32
	Private _periodStart As DateTime
	Private _periodEnd As DateTime
	''' <summary>
	''' The value -1 means "not yet computed" in all the total fields below. A total is calculated
	''' on its first read and returned from the field afterwards. A sum that really equals -1 is
	''' recalculated on every read. Assigning DayBudgets again after a read leaves the stored totals
	''' as they were.
	''' </summary>
	Private _currentBudgetTotal As Decimal = -1
	Private _quantityTotal As Decimal = -1
	Private _forecastQtyTotal As Decimal = -1
	Private _forecastTotal As Decimal = -1
	Private _currentNetSalesTotal As Decimal = -1
	Private _currentGrossSalesTotal As Decimal = -1
	Private _currentTransactionCountTotal As Int32 = -1
	Private _currentTransactionAverageTotal As Decimal = -1
	Private _previousBudgetTotal As Decimal = -1
	Private _previousNetSalesTotal As Decimal = -1
	Private _previousGrossSalesTotal As Decimal = -1
	Private _previousTransactionCountTotal As Int32 = -1
	Private _previousTransactionAverageTotal As Decimal = -1
	Private _previousSalesTotal As Decimal = -1
	Private _currentSalesTotal As Decimal = -1

	Public Property DayBudgets() As IEnumerable(Of BusinessObjects.DayBudget)
		Get
			Return _dayBudgets
		End Get
		Set(ByVal value As IEnumerable(Of BusinessObjects.DayBudget))
			_dayBudgets = value
		End Set
	End Property

	Public Property PeriodNumber() As Int32
		Get
			Return _periodNumber
		End Get
		Set(ByVal value As Int32)
			_periodNumber = value
		End Set
	End Property

	''' <summary>
	''' The date comes only from SetPeriodStart. If that was never called, the string shows
	''' DateTime's default value in the current culture's short-date format.
	''' </summary>
	Public ReadOnly Property PeriodStart() As String
		Get
			Return _periodStart.ToString("d", System.Globalization.CultureInfo.CurrentCulture)
		End Get
	End Property

	Public ReadOnly Property PeriodEnd() As String
		Get
			Return _periodEnd.ToString("d", System.Globalization.CultureInfo.CurrentCulture)
		End Get
	End Property

	Public ReadOnly Property CurrentBudgetTotal() As Decimal
		Get
			If _currentBudgetTotal = -1 Then
				' An empty DayBudgets sums to 0. For example, days with budgets 100, 250 and 0
				' give 350.
				_currentBudgetTotal = (From x In _dayBudgets Select x.CurrentBudget).Sum
			End If
			Return _currentBudgetTotal
		End Get
	End Property

	Public ReadOnly Property QuantityTotal() As Decimal
		Get
			If _quantityTotal = CDec(-1) Then
				_quantityTotal = (From x In _dayBudgets Select x.Quantity).Sum
			End If
			Return _quantityTotal
		End Get
	End Property

	Public ReadOnly Property ForecastQtyTotal() As Decimal
		Get
			If _forecastQtyTotal = CDec(-1) Then
				_forecastQtyTotal = (From x In _dayBudgets Select x.ForecastQty).Sum
			End If
			Return _forecastQtyTotal
		End Get
	End Property


	Public ReadOnly Property ForecastTotal() As Decimal
		Get
			If _forecastTotal = CDec(-1) Then
				_forecastTotal = (From x In _dayBudgets Select x.Forecast).Sum
			End If
			Return _forecastTotal

		End Get
	End Property

	Public ReadOnly Property CurrentNetSalesTotal() As Decimal
		Get
			If _currentNetSalesTotal = CDec(-1) Then
				_currentNetSalesTotal = (From x In _dayBudgets Select x.CurrentNetSales).Sum
			End If
			Return _currentNetSalesTotal
		End Get
	End Property

	Public ReadOnly Property CurrentGrossSalesTotal() As Decimal
		Get
			If _currentGrossSalesTotal = CDec(-1) Then
				_currentGrossSalesTotal = (From x In _dayBudgets Select x.CurrentGrossSales).Sum
			End If
			Return _currentGrossSalesTotal
		End Get
	End Property

	Public ReadOnly Property CurrentTransactionCountTotal() As Int32
		Get
			If _currentTransactionCountTotal = -1 Then
				' Enumerable.Sum over Int32 is checked, so a count total beyond Int32.MaxValue
				' throws OverflowException and is never stored.
				_currentTransactionCountTotal = (From x In _dayBudgets Select x.CurrentTransactionCount).Sum
			End If
			Return _currentTransactionCountTotal
		End Get
	End Property

	''' <summary>
	''' The average is taken from the period totals, not from the mean of the daily averages. For
	''' example, days of 1000/50 and 500/10 give 1500/60 = 25, not (20+50)/2 = 35. It always uses
	''' gross sales, whatever the sales type. A zero count stores 0.
	''' </summary>
	Public ReadOnly Property CurrentTransactionAverageTotal() As Decimal
		Get
			If _currentTransactionAverageTotal = CDec(-1) Then
				If CurrentTransactionCountTotal <> 0 Then
					_currentTransactionAverageTotal = CurrentGrossSalesTotal / CType(CurrentTransactionCountTotal, Decimal)
				Else
					_currentTransactionAverageTotal = 0
				End If

			End If
			Return _currentTransactionAverageTotal
		End Get
	End Property

	Public ReadOnly Property PreviousBudgetTotal() As Decimal
		Get
			If _previousBudgetTotal = CDec(-1) Then
				_previousBudgetTotal = (From x In _dayBudgets Select x.PreviousBudget).Sum
			End If
			Return _previousBudgetTotal
		End Get
	End Property

	Public ReadOnly Property PreviousNetSalesTotal() As Decimal
		Get
			If _previousNetSalesTotal = CDec(-1) Then
				_previousNetSalesTotal = (From x In _dayBudgets Select x.PreviousNetSales).Sum
			End If
			Return _previousNetSalesTotal
		End Get
	End Property

	Public ReadOnly Property PreviousGrossSalesTotal() As Decimal
		Get
			If _previousGrossSalesTotal = CDec(-1) Then
				_previousGrossSalesTotal = (From x In _dayBudgets Select x.PreviousGrossSales).Sum
			End If
			Return _previousGrossSalesTotal
		End Get
	End Property

	Public ReadOnly Property PreviousTransactionCountTotal() As Int32
		Get
			If _previousTransactionCountTotal = -1 Then
				_previousTransactionCountTotal = (From x In _dayBudgets Select x.PreviousTransactionCount).Sum
			End If
			Return _previousTransactionCountTotal
		End Get
	End Property

	''' <summary>
	''' Follows the same rule as CurrentTransactionAverageTotal, using previous gross sales and
	''' previous transaction counts. A zero count gives 0.
	''' </summary>
	Public ReadOnly Property PreviousTransactionAverageTotal() As Decimal
		Get
			If _previousTransactionAverageTotal = CDec(-1) Then
				If PreviousTransactionCountTotal <> 0 Then
					_previousTransactionAverageTotal = PreviousGrossSalesTotal / CType(PreviousTransactionCountTotal, Decimal)
				Else
					_previousTransactionAverageTotal = 0
				End If
			End If
			Return _previousTransactionAverageTotal
		End Get
	End Property

	Public Sub SetPeriodStart(periodStartDate As DateTime)
		_periodStart = periodStartDate
	End Sub

	Public Sub SetPeriodEnd(periodEndDate As DateTime)
		_periodEnd = periodEndDate
	End Sub

	''' <summary>
	''' Each day's PreviousSales follows that day's own sales type, so one period can add net
	''' figures for some days and gross figures for others.
	''' </summary>
	Public ReadOnly Property PreviousSalesTotal() As Decimal
		Get
			If _previousSalesTotal = CDec(-1) Then
				_previousSalesTotal = (From x In _dayBudgets Select x.PreviousSales).Sum
			End If
			Return _previousSalesTotal
		End Get
	End Property

	''' <summary>
	''' Each day contributes net or gross sales according to its own SetSales value, just as
	''' PreviousSalesTotal does.
	''' </summary>
	Public ReadOnly Property CurrentSalesTotal() As Decimal
		Get
			If _currentSalesTotal = CDec(-1) Then
				_currentSalesTotal = (From x In _dayBudgets Select x.CurrentSales).Sum
			End If
			Return _currentSalesTotal
		End Get
	End Property
End Class
