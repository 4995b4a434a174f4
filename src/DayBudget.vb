''' <summary>
''' Holds one trading day's budget, sales, transaction, quantity and forecast figures, for the
''' current and the previous comparison. BudgetPeriod sums these fields into period totals. Per-day
''' transaction averages are calculated from gross sales and counts. CurrentSales and PreviousSales
''' return either the net or the gross figure, chosen by the integer stored through SetSales. The
''' period number and trading date are written through methods, and the date is read back only as a
''' formatted string.
''' </summary>
Public Class DayBudget
	Private _currentNetSales As Decimal
	Private _currentGrossSales As Decimal
	Private _currentTransactionCount As Int32
	Private _previousNetSales As Decimal
	Private _previousGrossSales As Decimal
	Private _previousTransactionCount As Int32
	Private _tradingDate As DateTime
	Private _currentBudget As Decimal
	Private _previousBudget As Decimal
	Private _comment As String
	''' <summary>
	''' This value is written and read only through SetPeriodNumber and GetPeriodNumber, not through
	''' a property.
	''' </summary>
	Private _periodNo As Integer
	Private _quantity As Decimal
	Private _forecastQty As Decimal
	Private _forecast As Decimal
	Private _salesType As Integer

	Public Property CurrentNetSales() As Decimal
		Get
			Return _currentNetSales
		End Get
		Set(ByVal value As Decimal)
			_currentNetSales = value
		End Set
	End Property

	Public Property CurrentGrossSales() As Decimal
		Get
			Return _currentGrossSales
		End Get
		Set(ByVal value As Decimal)
			_currentGrossSales = value
		End Set
	End Property

	Public Property CurrentTransactionCount() As Int32
		Get
			Return _currentTransactionCount
		End Get
		Set(ByVal value As Int32)
			_currentTransactionCount = value
		End Set
	End Property

	''' <summary>
	''' Gross sales are divided by the transaction count. For example, 300 over 12 transactions
	''' gives 25. A zero count returns 0 rather than dividing.
	''' </summary>
	Public ReadOnly Property CurrentTransactionAverage() As Decimal
		Get
			If CurrentTransactionCount <> 0 Then
				Return CurrentGrossSales / CType(CurrentTransactionCount, Decimal)
			Else
				Return 0
			End If
		End Get
	End Property

	Public Property PreviousNetSales() As Decimal
		Get
			Return _previousNetSales
		End Get
		Set(ByVal value As Decimal)
			_previousNetSales = value
		End Set
	End Property

	Public Property PreviousGrossSales() As Decimal
		Get
			Return _previousGrossSales
		End Get
		Set(ByVal value As Decimal)
			_previousGrossSales = value
		End Set
	End Property

	Public Property PreviousTransactionCount() As Int32
		Get
			Return _previousTransactionCount
		End Get
		Set(ByVal value As Int32)
			_previousTransactionCount = value
		End Set
	End Property

	''' <summary>
	''' Uses the same rule with the previous figures. A zero previous count gives 0.
	''' </summary>
	Public ReadOnly Property PreviousTransactionAverage() As Decimal
		Get
			If PreviousTransactionCount <> 0 Then
				Return PreviousGrossSales / CType(PreviousTransactionCount, Decimal)
			Else
				Return 0
			End If
		End Get
	End Property

	''' <summary>
	''' The date is set only by SetTradingDate. Without that call, the string shows DateTime's
	''' default value in the current culture's short-date format.
	''' </summary>
	Public ReadOnly Property TradingDate() As String
		Get
			Return _tradingDate.ToString("d", System.Globalization.CultureInfo.CurrentCulture)
		End Get
	End Property

	Public Property CurrentBudget() As Decimal
		Get
			Return _currentBudget
		End Get
		Set(ByVal value As Decimal)
			_currentBudget = value
		End Set
	End Property

	Public Property PreviousBudget() As Decimal
		Get
			Return _previousBudget
		End Get
		Set(ByVal value As Decimal)
			_previousBudget = value
		End Set
	End Property

	Public Property Comment() As String
		Get
			Return _comment
		End Get
		Set(ByVal value As String)
			_comment = value
		End Set
	End Property

	Public Sub SetPeriodNumber(periodNumber As Integer)
		_periodNo = periodNumber
	End Sub

	Public Function GetPeriodNumber() As Integer
		Return _periodNo
	End Function

	Public Sub SetTradingDate(tradingDate As DateTime)
		_tradingDate = tradingDate
	End Sub

	Public Property Quantity() As Decimal
		Get
			Return _quantity
		End Get
		Set(ByVal value As Decimal)
			_quantity = value
		End Set
	End Property

	Public Property ForecastQty() As Decimal
		Get
			Return _forecastQty
		End Get
		Set(ByVal value As Decimal)
			_forecastQty = value
		End Set
	End Property

	Public Property Forecast() As Decimal
		Get
			Return _forecast
		End Get
		Set(ByVal value As Decimal)
			_forecast = value
		End Set
	End Property

	''' <summary>
	''' This is the raw integer from SetSales. The field starts at 0, which the sales properties
	''' treat as net sales.
	''' </summary>
	Public ReadOnly Property SalesType As Integer
		Get
			Return _salesType
		End Get
	End Property

	Public Sub SetSales(salesType As Integer)
		_salesType = salesType
	End Sub


	''' <summary>
	''' Only 0 (BudgetPeriod.SalesType.NetSales) selects net sales. The value 1 and any other value
	''' select gross sales. Until SetSales is called, the net figure is returned.
	''' </summary>
	Public ReadOnly Property CurrentSales() As Decimal
		Get
			If _salesType = BusinessObjects.BudgetPeriod.SalesType.NetSales Then
				Return CurrentNetSales
			Else
				Return CurrentGrossSales
			End If
		End Get
	End Property

	Private _currentSales As Decimal
	Private _previousSales As Decimal

	''' <summary>
	''' Uses the same selection as CurrentSales. For example, a sales type of 1 returns
	''' PreviousGrossSales.
	''' </summary>
	Public ReadOnly Property PreviousSales() As Decimal
		Get
			If _salesType = BusinessObjects.BudgetPeriod.SalesType.NetSales Then
				Return PreviousNetSales
			Else
				Return PreviousGrossSales
			End If
		End Get
	End Property

End Class
