''' <summary>
''' A plain, mutable record of six values keyed to one sales item: its code, its name, a calculation
''' period, a forecast held as text, and two nullable doubles for ingredient usage and percent of
''' total. The constructor copies every argument straight into its backing field. Each property is a
''' bare get/set with no validation, no change notification and no derived state, so any value can
''' be replaced after construction. The forecast is stored as a String, so no numeric parsing or
''' formatting happens here. Nothing in either double means the value is absent, which is distinct
''' from zero.
''' </summary>
Public Class DLPSDebugItemSimple

	Private _salesItemCode As String
	Public Property SalesItemCode() As String
		Get
			Return Me._salesItemCode
		End Get
		Set(ByVal value As String)
			Me._salesItemCode = value
		End Set
	End Property

	Private _salesItem As String
	Public Property SalesItem() As String
		Get
			Return Me._salesItem
		End Get
		Set(ByVal value As String)
			Me._salesItem = value
		End Set
	End Property

	Private _calculationPeriod As String
	Public Property CalculationPeriod() As String
		Get
			Return Me._calculationPeriod
		End Get
		Set(ByVal value As String)
			Me._calculationPeriod = value
		End Set
	End Property

	Private _salesItemForecast As String
	Public Property SalesItemForecast() As String
		Get
			Return Me._salesItemForecast
		End Get
		Set(ByVal value As String)
			Me._salesItemForecast = value
		End Set
	End Property

	Private _ingredientItemForecastUsage As Nullable(Of Double)
	Public Property IngredientItemForecastUsage() As Nullable(Of Double)
		Get
			Return Me._ingredientItemForecastUsage
		End Get
		Set(ByVal value As Nullable(Of Double))
			Me._ingredientItemForecastUsage = value
		End Set
	End Property

	Private _salesItemForecastUsagePercentOfTotal As Nullable(Of Double)
	Public Property SalesItemForecastUsagePercentOfTotal() As Nullable(Of Double)
		Get
			Return Me._salesItemForecastUsagePercentOfTotal
		End Get
		Set(ByVal value As Nullable(Of Double))
			Me._salesItemForecastUsagePercentOfTotal = value
		End Set
	End Property

	'Constructor
	Public Sub New(ByVal salesItemCode As String, ByVal salesItem As String, ByVal calculationPeriod As String, _
				   ByVal salesItemForecast As String, ByVal ingredientItemForecastUsage As Nullable(Of Double), _
				   ByVal salesItemForecastUsagePercentOfTotal As Nullable(Of Double))

		Me._salesItemCode = salesItemCode
		Me._salesItem = salesItem
		Me._calculationPeriod = calculationPeriod
		Me._salesItemForecast = salesItemForecast
		Me._ingredientItemForecastUsage = ingredientItemForecastUsage
		Me._salesItemForecastUsagePercentOfTotal = salesItemForecastUsagePercentOfTotal

	End Sub

End Class
