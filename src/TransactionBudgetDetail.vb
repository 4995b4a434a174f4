' Holds one row of transaction budget data as a serializable entity. It carries identifiers,
' fiscal-year and date fields, status and type strings, and budget, sales, variance, forecast,
' plan and quantity figures. Instances are built empty, from explicit values, from an IDataReader
' row, from an IDictionary, or by copying another instance. The value, reader and dictionary
' constructors write backing fields directly, while the copy constructor and the Empty builder go
' through the property setters. Each setter stores a value only when it differs, then clears the
' cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt from current fields on
' its next read.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

''' <summary>
''' Serializable POCO object for "TransactionBudgetDetail" business table.
''' </summary>
<Serializable()> _
Public Class TransactionBudgetDetail
		Inherits EntityBase

#Region " Business Entity Properties "

	''' <summary>
	''' Holds the lazily built instance returned by Empty. Being Shared, it belongs to the type
	''' rather than to any instance's serialized state, and the attribute hides it from debugger
	''' variable windows.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As TransactionBudgetDetail
	''' <summary>
	''' Cache behind Items. It is Nothing until Items is first read, and every setter that stores a
	''' changed value resets it to Nothing so the next read rebuilds it. Code that writes a backing
	''' field directly after Items has been read must clear this too, or Items keeps returning the
	''' old values.
	''' </summary>
	Private _items As Generic.Dictionary(Of String, Object)

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _transactionBudgetDetailID As Integer 
	''' <summary>
	''' The reader constructor, the dictionary constructor and Empty all use Int32.MinValue for this
	''' identifier when no value is supplied. The parameterless constructor leaves it at 0.
	''' </summary>
	Public Overridable Property TransactionBudgetDetailID() As Integer
		Get
			Return _transactionBudgetDetailID
		End Get
		Set(ByVal value As Integer)
			' AndAlso binds tighter than OrElse, so this reads as three alternatives. Boxing an
			' Integer never gives Nothing, so the first and third are always False and the test
			' reduces to Not Equals. Setting 5 over a stored 5 changes nothing and raises no
			' event, while setting 6 stores it, clears the cache and notifies.
			If CObj(_transactionBudgetDetailID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _transactionBudgetDetailID.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_transactionBudgetDetailID) IsNot Nothing Then
				_transactionBudgetDetailID = value
				' The Items snapshot is invalidated before notifying, so a change handler that
				' reads Items gets a dictionary rebuilt with the new value.
				_items = Nothing
				OnPropertyChanged("TransactionBudgetDetailID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Long 
	''' <summary>
	''' The Long identifiers follow the Integer pattern, but the reader, dictionary and Empty paths
	''' fall back to 0 for them. So 0 stands both for a missing value and for a stored zero.
	''' </summary>
	Public Overridable Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(ByVal value As Long)
			' As with the Integer setter, boxing a Long is never Nothing, so only the Equals
			' comparison decides whether the value is stored and the event raised.
			If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing Then
				_entityID = value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityTypeID As Long 
	Public Overridable Property EntityTypeID() As Long
		Get
			Return _entityTypeID
		End Get
		Set(ByVal value As Long)
			If CObj(_entityTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _entityTypeID.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_entityTypeID) IsNot Nothing Then
				_entityTypeID = value
				_items = Nothing
				OnPropertyChanged("EntityTypeID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _ownerEntityID As Long 
	Public Overridable Property OwnerEntityID() As Long
		Get
			Return _ownerEntityID
		End Get
		Set(ByVal value As Long)
			If CObj(_ownerEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _ownerEntityID.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_ownerEntityID) IsNot Nothing Then
				_ownerEntityID = value
				_items = Nothing
				OnPropertyChanged("OwnerEntityID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fiscalYear As String 
	''' <summary>
	''' Unlike the other string properties, FiscalYear is Nothing in Empty and in the dictionary
	''' constructor as well as in the reader constructor.
	''' </summary>
	Public Overridable Property FiscalYear() As String
		Get
			Return _fiscalYear
		End Get
		Set(ByVal value As String)
			' For strings all three alternatives matter: Nothing to text, text to different text,
			' and text to Nothing each count as a change. Short-circuiting keeps
			' _fiscalYear.Equals from running on a Nothing field. When the field is Nothing and
			' the value is not, the first alternative wins; when both are Nothing, the second
			' stops at value IsNot Nothing. String.Equals is ordinal and case-sensitive, so "abc"
			' replacing "ABC" is a change, and so is String.Empty replacing Nothing.
			If _fiscalYear Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _fiscalYear.Equals(value) OrElse _
				value Is Nothing AndAlso _fiscalYear IsNot Nothing Then
				_fiscalYear = value
				_items = Nothing
				OnPropertyChanged("FiscalYear")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _startDate As DateTime 
	''' <summary>
	''' The three date properties use MxConstants.DATETIME_NULL in the reader constructor, the
	''' dictionary constructor and Empty.
	''' </summary>
	Public Overridable Property StartDate() As DateTime
		Get
			Return _startDate
		End Get
		Set(ByVal value As DateTime)
			' DateTime.Equals compares ticks only and ignores Kind. Assigning a Utc value over a
			' Local value with equal ticks is therefore not a change, and the stored Kind stays as
			' it was.
			If CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _startDate.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing Then
				_startDate = value
				_items = Nothing
				OnPropertyChanged("StartDate")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _endDate As DateTime 
	Public Overridable Property EndDate() As DateTime
		Get
			Return _endDate
		End Get
		Set(ByVal value As DateTime)
			If CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _endDate.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing Then
				_endDate = value
				_items = Nothing
				OnPropertyChanged("EndDate")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _periodNo As Integer 
	''' <summary>
	''' PeriodNo is 0 in every loading path, unlike the Int32.MinValue used for
	''' TransactionBudgetDetailID.
	''' </summary>
	Public Overridable Property PeriodNo() As Integer
		Get
			Return _periodNo
		End Get
		Set(ByVal value As Integer)
			If CObj(_periodNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _periodNo.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_periodNo) IsNot Nothing Then
				_periodNo = value
				_items = Nothing
				OnPropertyChanged("PeriodNo")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _budgetDate As DateTime 
	''' <summary>
	''' BudgetDate follows the same date rules as StartDate and EndDate, including the tick-only
	''' comparison.
	''' </summary>
	Public Overridable Property BudgetDate() As DateTime
		Get
			Return _budgetDate
		End Get
		Set(ByVal value As DateTime)
			If CObj(_budgetDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _budgetDate.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_budgetDate) IsNot Nothing Then
				_budgetDate = value
				_items = Nothing
				OnPropertyChanged("BudgetDate")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _budgetStatus As String 
	''' <summary>
	''' A missing status is Nothing from the reader constructor but String.Empty from the dictionary
	''' constructor and Empty. The setter treats these as different values, so code testing for "no
	''' status" has to accept both.
	''' </summary>
	Public Overridable Property BudgetStatus() As String
		Get
			Return _budgetStatus
		End Get
		Set(ByVal value As String)
			If _budgetStatus Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _budgetStatus.Equals(value) OrElse _
				value Is Nothing AndAlso _budgetStatus IsNot Nothing Then
				_budgetStatus = value
				_items = Nothing
				OnPropertyChanged("BudgetStatus")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _budgetType As String 
	''' <summary>
	''' BudgetType has the same Nothing versus String.Empty split between loading paths as
	''' BudgetStatus.
	''' </summary>
	Public Overridable Property BudgetType() As String
		Get
			Return _budgetType
		End Get
		Set(ByVal value As String)
			If _budgetType Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _budgetType.Equals(value) OrElse _
				value Is Nothing AndAlso _budgetType IsNot Nothing Then
				_budgetType = value
				_items = Nothing
				OnPropertyChanged("BudgetType")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _adjust As Double 
	''' <summary>
	''' Missing doubles load as Double.MinValue in the reader constructor, the dictionary
	''' constructor and Empty. The parameterless constructor leaves them at 0.0.
	''' </summary>
	Public Overridable Property Adjust() As Double
		Get
			Return _adjust
		End Get
		Set(ByVal value As Double)
			' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning NaN
			' over NaN, or -0.0 over 0.0, therefore stores nothing and raises no event.
			If CObj(_adjust) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _adjust.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_adjust) IsNot Nothing Then
				_adjust = value
				_items = Nothing
				OnPropertyChanged("Adjust")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _budget As Decimal = 0
	Public Overridable Property Budget() As Decimal
		Get
			Return _budget
		End Get
		Set(ByVal value As Decimal)
			' Decimal.Equals compares numeric value and ignores scale. Assigning 1.00 over a
			' stored 1.0 is not a change, so the field keeps 1.0 with its single decimal place.
			If CObj(_budget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _budget.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_budget) IsNot Nothing Then
				_budget = value
				_items = Nothing
				OnPropertyChanged("Budget")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _prevBudget As Decimal = 0
	Public Overridable Property PrevBudget() As Decimal
		Get
			Return _prevBudget
		End Get
		Set(ByVal value As Decimal)
			If CObj(_prevBudget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _prevBudget.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_prevBudget) IsNot Nothing Then
				_prevBudget = value
				_items = Nothing
				OnPropertyChanged("PrevBudget")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _comment As String 
	''' <summary>
	''' A missing comment loads as Nothing from a reader but as String.Empty from a dictionary and
	''' in Empty.
	''' </summary>
	Public Overridable Property Comment() As String
		Get
			Return _comment
		End Get
		Set(ByVal value As String)
			If _comment Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _comment.Equals(value) OrElse _
				value Is Nothing AndAlso _comment IsNot Nothing Then
				_comment = value
				_items = Nothing
				OnPropertyChanged("Comment")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sales_Current As Double 
	''' <summary>
	''' The three sales figures are Double and load as Double.MinValue when absent, so a real zero
	''' and a missing value differ here, unlike the Decimal figures.
	''' </summary>
	Public Overridable Property Sales_Current() As Double
		Get
			Return _sales_Current
		End Get
		Set(ByVal value As Double)
			If CObj(_sales_Current) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _sales_Current.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_sales_Current) IsNot Nothing Then
				_sales_Current = value
				_items = Nothing
				OnPropertyChanged("Sales_Current")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sales_Prev1 As Double 
	Public Overridable Property Sales_Prev1() As Double
		Get
			Return _sales_Prev1
		End Get
		Set(ByVal value As Double)
			If CObj(_sales_Prev1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _sales_Prev1.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_sales_Prev1) IsNot Nothing Then
				_sales_Prev1 = value
				_items = Nothing
				OnPropertyChanged("Sales_Prev1")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sales_Prev2 As Double 
	Public Overridable Property Sales_Prev2() As Double
		Get
			Return _sales_Prev2
		End Get
		Set(ByVal value As Double)
			If CObj(_sales_Prev2) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _sales_Prev2.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_sales_Prev2) IsNot Nothing Then
				_sales_Prev2 = value
				_items = Nothing
				OnPropertyChanged("Sales_Prev2")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fiscalYear_Prev1 As String 
	''' <summary>
	''' The two previous-year labels are Nothing from a reader but String.Empty from a dictionary
	''' and in Empty.
	''' </summary>
	Public Overridable Property FiscalYear_Prev1() As String
		Get
			Return _fiscalYear_Prev1
		End Get
		Set(ByVal value As String)
			If _fiscalYear_Prev1 Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _fiscalYear_Prev1.Equals(value) OrElse _
				value Is Nothing AndAlso _fiscalYear_Prev1 IsNot Nothing Then
				_fiscalYear_Prev1 = value
				_items = Nothing
				OnPropertyChanged("FiscalYear_Prev1")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fiscalYear_Prev2 As String 
	Public Overridable Property FiscalYear_Prev2() As String
		Get
			Return _fiscalYear_Prev2
		End Get
		Set(ByVal value As String)
			If _fiscalYear_Prev2 Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _fiscalYear_Prev2.Equals(value) OrElse _
				value Is Nothing AndAlso _fiscalYear_Prev2 IsNot Nothing Then
				_fiscalYear_Prev2 = value
				_items = Nothing
				OnPropertyChanged("FiscalYear_Prev2")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _varianceBudget As Double 
	''' <summary>
	''' No code in this class derives the variance values from the budget or sales figures. They
	''' change only through their setters or a constructor.
	''' </summary>
	Public Overridable Property VarianceBudget() As Double
		Get
			Return _varianceBudget
		End Get
		Set(ByVal value As Double)
			If CObj(_varianceBudget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _varianceBudget.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_varianceBudget) IsNot Nothing Then
				_varianceBudget = value
				_items = Nothing
				OnPropertyChanged("VarianceBudget")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _varianceCurrent As Double 
	Public Overridable Property VarianceCurrent() As Double
		Get
			Return _varianceCurrent
		End Get
		Set(ByVal value As Double)
			If CObj(_varianceCurrent) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _varianceCurrent.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_varianceCurrent) IsNot Nothing Then
				_varianceCurrent = value
				_items = Nothing
				OnPropertyChanged("VarianceCurrent")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _variancePrev1 As Double 
	Public Overridable Property VariancePrev1() As Double
		Get
			Return _variancePrev1
		End Get
		Set(ByVal value As Double)
			If CObj(_variancePrev1) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _variancePrev1.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_variancePrev1) IsNot Nothing Then
				_variancePrev1 = value
				_items = Nothing
				OnPropertyChanged("VariancePrev1")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _forecast As Decimal = 0
	''' <summary>
	''' Forecast, Plan, Quantity and ForecastQty are Decimal with a zero default in every path, so
	''' the scale rule described at the Budget setter applies to each.
	''' </summary>
	Public Overridable Property Forecast() As Decimal
		Get
			Return _forecast
		End Get
		Set(ByVal value As Decimal)
			If CObj(_forecast) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _forecast.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_forecast) IsNot Nothing Then
				_forecast = value
				_items = Nothing
				OnPropertyChanged("Forecast")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _plan As Decimal = 0
	Public Overridable Property Plan() As Decimal
		Get
			Return _plan
		End Get
		Set(ByVal value As Decimal)
			If CObj(_plan) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _plan.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_plan) IsNot Nothing Then
				_plan = value
				_items = Nothing
				OnPropertyChanged("Plan")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _quantity As Decimal = 0
	Public Overridable Property Quantity() As Decimal
		Get
			Return _quantity
		End Get
		Set(ByVal value As Decimal)
			If CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _quantity.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing Then
				_quantity = value
				_items = Nothing
				OnPropertyChanged("Quantity")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _forecastQty As Decimal = 0
	Public Overridable Property ForecastQty() As Decimal
		Get
			Return _forecastQty
		End Get
		Set(ByVal value As Decimal)
			If CObj(_forecastQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _forecastQty.Equals(value) OrElse _
				CObj(value) Is Nothing AndAlso CObj(_forecastQty) IsNot Nothing Then
				_forecastQty = value
				_items = Nothing
				OnPropertyChanged("ForecastQty")
			End If
		End Set
	End Property

#End Region 
#Region " Constructors "

	''' <summary>
	''' Default Constructor.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Constructor with values.
	''' </summary>
	''' <param name="transactionBudgetDetailID"><see cref="TransactionBudgetDetailID">TransactionBudgetDetail TransactionBudgetDetailID</see> business property.</param>
	''' <param name="entityID"><see cref="EntityID">TransactionBudgetDetail EntityID</see> business property.</param>
	''' <param name="entityTypeID"><see cref="EntityTypeID">TransactionBudgetDetail EntityTypeID</see> business property.</param>
	''' <param name="ownerEntityID"><see cref="OwnerEntityID">TransactionBudgetDetail OwnerEntityID</see> business property.</param>
	''' <param name="fiscalYear"><see cref="FiscalYear">TransactionBudgetDetail FiscalYear</see> business property.</param>
	''' <param name="startDate"><see cref="StartDate">TransactionBudgetDetail StartDate</see> business property.</param>
	''' <param name="endDate"><see cref="EndDate">TransactionBudgetDetail EndDate</see> business property.</param>
	''' <param name="periodNo"><see cref="PeriodNo">TransactionBudgetDetail PeriodNo</see> business property.</param>
	''' <param name="budgetDate"><see cref="BudgetDate">TransactionBudgetDetail BudgetDate</see> business property.</param>
	''' <param name="budgetStatus"><see cref="BudgetStatus">TransactionBudgetDetail BudgetStatus</see> business property.</param>
	''' <param name="budgetType"><see cref="BudgetType">TransactionBudgetDetail BudgetType</see> business property.</param>
	''' <param name="adjust"><see cref="Adjust">TransactionBudgetDetail Adjust</see> business property.</param>
	''' <param name="budget"><see cref="Budget">TransactionBudgetDetail Budget</see> business property.</param>
	''' <param name="prevBudget"><see cref="PrevBudget">TransactionBudgetDetail PrevBudget</see> business property.</param>
	''' <param name="comment"><see cref="Comment">TransactionBudgetDetail Comment</see> business property.</param>
	''' <param name="sales_Current"><see cref="Sales_Current">TransactionBudgetDetail Sales_Current</see> business property.</param>
	''' <param name="sales_Prev1"><see cref="Sales_Prev1">TransactionBudgetDetail Sales_Prev1</see> business property.</param>
	''' <param name="sales_Prev2"><see cref="Sales_Prev2">TransactionBudgetDetail Sales_Prev2</see> business property.</param>
	''' <param name="fiscalYear_Prev1"><see cref="FiscalYear_Prev1">TransactionBudgetDetail FiscalYear_Prev1</see> business property.</param>
	''' <param name="fiscalYear_Prev2"><see cref="FiscalYear_Prev2">TransactionBudgetDetail FiscalYear_Prev2</see> business property.</param>
	''' <param name="varianceBudget"><see cref="VarianceBudget">TransactionBudgetDetail VarianceBudget</see> business property.</param>
	''' <param name="varianceCurrent"><see cref="VarianceCurrent">TransactionBudgetDetail VarianceCurrent</see> business property.</param>
	''' <param name="variancePrev1"><see cref="VariancePrev1">TransactionBudgetDetail VariancePrev1</see> business property.</param>
	''' <param name="forecast"><see cref="Forecast">TransactionBudgetDetail Forecast</see> business property.</param>
	''' <param name="plan"><see cref="Plan">TransactionBudgetDetail Plan</see> business property.</param>
	''' <param name="quantity"><see cref="Quantity">TransactionBudgetDetail Quantity</see> business property.</param>
	''' <param name="forecastQty"><see cref="ForecastQty">TransactionBudgetDetail ForecastQty</see> business property.</param>
	Public Sub New(ByVal transactionBudgetDetailID As Integer, ByVal entityID As Long, ByVal entityTypeID As Long, ByVal ownerEntityID As Long, ByVal fiscalYear As String, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal periodNo As Integer, ByVal budgetDate As DateTime, ByVal budgetStatus As String, ByVal budgetType As String, ByVal adjust As Double, ByVal budget As Decimal, ByVal prevBudget As Decimal, ByVal comment As String, ByVal sales_Current As Double, ByVal sales_Prev1 As Double, ByVal sales_Prev2 As Double, ByVal fiscalYear_Prev1 As String, ByVal fiscalYear_Prev2 As String, ByVal varianceBudget As Double, ByVal varianceCurrent As Double, ByVal variancePrev1 As Double, ByVal forecast As Decimal, ByVal plan As Decimal, ByVal quantity As Decimal, ByVal forecastQty As Decimal)
		' These values go straight into the fields, bypassing the setters, so no change test runs
		' and no OnPropertyChanged is raised. _items is still Nothing at this point, so Items will
		' be built from these values.
		Me._transactionBudgetDetailID = transactionBudgetDetailID
		Me._entityID = entityID
		Me._entityTypeID = entityTypeID
		Me._ownerEntityID = ownerEntityID
		Me._fiscalYear = fiscalYear
		Me._startDate = startDate
		Me._endDate = endDate
		Me._periodNo = periodNo
		Me._budgetDate = budgetDate
		Me._budgetStatus = budgetStatus
		Me._budgetType = budgetType
		Me._adjust = adjust
		Me._budget = budget
		Me._prevBudget = prevBudget
		Me._comment = comment
		Me._sales_Current = sales_Current
		Me._sales_Prev1 = sales_Prev1
		Me._sales_Prev2 = sales_Prev2
		Me._fiscalYear_Prev1 = fiscalYear_Prev1
		Me._fiscalYear_Prev2 = fiscalYear_Prev2
		Me._varianceBudget = varianceBudget
		Me._varianceCurrent = varianceCurrent
		Me._variancePrev1 = variancePrev1
		Me._forecast = forecast
		Me._plan = plan
		Me._quantity = quantity
		Me._forecastQty = forecastQty

	End Sub

	''' <summary>
	''' Constructor using a <see cref="IDataReader" />
	''' </summary>
	''' <param name="reader">Instance of <see cref="IDataReader" /> to use.</param>
	Public Sub New(ByVal reader As IDataReader)
		' This overload passes True, so the reader is closed once this row has been read. To load
		' several rows from one reader, call the two-argument overload with False.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Contructor using a <see cref="IDataReader" />.
	''' </summary>
	''' <param name="reader">Instance of <see cref="IDataReader" /> to use.</param>
	''' <param name="closeAfterRead">Value to indicate whether to call <c>Close()</c> on the passed in <paramref name="reader"/> after reading.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		' Each field is looked up by column name. The third arguments here match Empty's values
		' for numbers and dates, but are Nothing for the strings, where Empty uses String.Empty
		' for all except FiscalYear.
		Me._transactionBudgetDetailID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionBudgetDetailID", Int32.MinValue)
		Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", 0)
		Me._entityTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityTypeID", 0)
		Me._ownerEntityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "OwnerEntityID", 0)
		Me._fiscalYear = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
		Me._startDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
		Me._endDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
		Me._periodNo = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", 0)
		Me._budgetDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BudgetDate", MxConstants.DATETIME_NULL)
		Me._budgetStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "BudgetStatus", Nothing)
		Me._budgetType = DataHelper.TryGetValueFromReader(Of String)(reader, "BudgetType", Nothing)
		' Double.MinValue rather than 0 is the third argument for every Double column, the same
		' value Empty assigns.
		Me._adjust = DataHelper.TryGetValueFromReader(Of Double)(reader, "Adjust", Double.MinValue)
		Me._budget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Budget", Decimal.Zero)
		Me._prevBudget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PrevBudget", Decimal.Zero)
		Me._comment = DataHelper.TryGetValueFromReader(Of String)(reader, "Comment", Nothing)
		Me._sales_Current = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales_Current", Double.MinValue)
		Me._sales_Prev1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales_Prev1", Double.MinValue)
		Me._sales_Prev2 = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales_Prev2", Double.MinValue)
		Me._fiscalYear_Prev1 = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalYear_Prev1", Nothing)
		Me._fiscalYear_Prev2 = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalYear_Prev2", Nothing)
		Me._varianceBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "VarianceBudget", Double.MinValue)
		Me._varianceCurrent = DataHelper.TryGetValueFromReader(Of Double)(reader, "VarianceCurrent", Double.MinValue)
		Me._variancePrev1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "VariancePrev1", Double.MinValue)
		Me._forecast = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Forecast", Decimal.Zero)
		Me._plan = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Plan", Decimal.Zero)
		Me._quantity = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Quantity", Decimal.Zero)
		Me._forecastQty = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ForecastQty", Decimal.Zero)

		' Close runs only after every column has been read. If a lookup above throws, the
		' exception leaves the constructor before this point and the reader stays open.
		If closeAfterRead Then
			reader.Close()
		End If

	End Sub

	''' <summary>
	''' Constructor with an <see cref="IDictionary" />.
	''' </summary>
	''' <param name="dictionary">Instance of <see cref="IDictionary" /> to use.</param>
	Public Sub New(ByVal dictionary As IDictionary)

		' This constructor uses the same field order and fallbacks as the reader constructor,
		' except that string fields other than FiscalYear use String.Empty instead of Nothing. The
		' dictionary is not closed or changed here.
		Me._transactionBudgetDetailID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionBudgetDetailID", Int32.MinValue)
		Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", 0)
		Me._entityTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTypeID", 0)
		Me._ownerEntityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "OwnerEntityID", 0)
		Me._fiscalYear = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", Nothing)
		Me._startDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
		Me._endDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
		Me._periodNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", 0)
		Me._budgetDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BudgetDate", MxConstants.DATETIME_NULL)
		Me._budgetStatus = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BudgetStatus", String.Empty)
		Me._budgetType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BudgetType", String.Empty)
		Me._adjust = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Adjust", Double.MinValue)
		Me._budget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Budget", Decimal.Zero)
		Me._prevBudget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PrevBudget", Decimal.Zero)
		' String.Empty is used here, so a dictionary-built row and a reader-built row lacking a
		' comment hold different values.
		Me._comment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comment", String.Empty)
		Me._sales_Current = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Current", Double.MinValue)
		Me._sales_Prev1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Prev1", Double.MinValue)
		Me._sales_Prev2 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Prev2", Double.MinValue)
		Me._fiscalYear_Prev1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear_Prev1", String.Empty)
		Me._fiscalYear_Prev2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear_Prev2", String.Empty)
		Me._varianceBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VarianceBudget", Double.MinValue)
		Me._varianceCurrent = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VarianceCurrent", Double.MinValue)
		Me._variancePrev1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VariancePrev1", Double.MinValue)
		Me._forecast = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Forecast", Decimal.Zero)
		Me._plan = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Plan", Decimal.Zero)
		Me._quantity = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Quantity", Decimal.Zero)
		Me._forecastQty = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ForecastQty", Decimal.Zero)

	End Sub

#End Region 

#Region " Copy Constructor "

	''' <summary>
	''' Copy Constructor.
	''' </summary>
	Public Sub New(ByVal source As TransactionBudgetDetail)
		' This constructor assigns through the setters, so each value is compared against the new
		' instance's defaults. A source TransactionBudgetDetailID of 0 raises no event, while
		' Int32.MinValue, as on Empty, raises one. A source of Nothing raises
		' NullReferenceException on this first access.
		Me.TransactionBudgetDetailID = source.TransactionBudgetDetailID
		Me.EntityID = source.EntityID
		Me.EntityTypeID = source.EntityTypeID
		Me.OwnerEntityID = source.OwnerEntityID
		Me.FiscalYear = source.FiscalYear
		Me.StartDate = source.StartDate
		Me.EndDate = source.EndDate
		Me.PeriodNo = source.PeriodNo
		Me.BudgetDate = source.BudgetDate
		Me.BudgetStatus = source.BudgetStatus
		Me.BudgetType = source.BudgetType
		Me.Adjust = source.Adjust
		Me.Budget = source.Budget
		Me.PrevBudget = source.PrevBudget
		Me.Comment = source.Comment
		Me.Sales_Current = source.Sales_Current
		Me.Sales_Prev1 = source.Sales_Prev1
		Me.Sales_Prev2 = source.Sales_Prev2
		Me.FiscalYear_Prev1 = source.FiscalYear_Prev1
		Me.FiscalYear_Prev2 = source.FiscalYear_Prev2
		Me.VarianceBudget = source.VarianceBudget
		Me.VarianceCurrent = source.VarianceCurrent
		Me.VariancePrev1 = source.VariancePrev1
		' The Decimal setters ignore scale, but since each target here starts at 0, a nonzero
		' source value is always stored with its own scale.
		Me.Forecast = source.Forecast
		Me.Plan = source.Plan
		Me.Quantity = source.Quantity
		Me.ForecastQty = source.ForecastQty

	End Sub

#End Region 

	''' <summary>
	''' XmlIgnore keeps XmlSerializer from reading or writing this computed dictionary.
	''' </summary>
	<Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
			Get
			' The dictionary is built once and reused until a setter clears _items. Keys are the
			' property names, and values are boxed copies of the fields at build time, added in
			' the order PropertyInformation lists them. Adding a key twice throws
			' ArgumentException, so each new property needs exactly one Add here.
			If _items Is Nothing Then
				_items = New Generic.Dictionary(Of String, Object)
				_items.Add("TransactionBudgetDetailID", _transactionBudgetDetailID)
				_items.Add("EntityID", _entityID)
				_items.Add("EntityTypeID", _entityTypeID)
				_items.Add("OwnerEntityID", _ownerEntityID)
				_items.Add("FiscalYear", _fiscalYear)
				_items.Add("StartDate", _startDate)
				_items.Add("EndDate", _endDate)
				_items.Add("PeriodNo", _periodNo)
				_items.Add("BudgetDate", _budgetDate)
				_items.Add("BudgetStatus", _budgetStatus)
				_items.Add("BudgetType", _budgetType)
				_items.Add("Adjust", _adjust)
				_items.Add("Budget", _budget)
				_items.Add("PrevBudget", _prevBudget)
				_items.Add("Comment", _comment)
				_items.Add("Sales_Current", _sales_Current)
				_items.Add("Sales_Prev1", _sales_Prev1)
				_items.Add("Sales_Prev2", _sales_Prev2)
				_items.Add("FiscalYear_Prev1", _fiscalYear_Prev1)
				_items.Add("FiscalYear_Prev2", _fiscalYear_Prev2)
				_items.Add("VarianceBudget", _varianceBudget)
				_items.Add("VarianceCurrent", _varianceCurrent)
				_items.Add("VariancePrev1", _variancePrev1)
				_items.Add("Forecast", _forecast)
				_items.Add("Plan", _plan)
				_items.Add("Quantity", _quantity)
				_items.Add("ForecastQty", _forecastQty)
			End If
			' Callers receive the cached dictionary itself. Entries they add or change stay until
			' the next setter change discards it.
			Return _items
		End Get
	End Property

	''' <summary>
	''' Returns an Empty <see cref="TransactionBudgetDetail">TransactionBudgetDetail</see>.
	''' </summary>
	Public Shared ReadOnly Property Empty() As TransactionBudgetDetail
		Get
			' The instance is built on first access and then shared. Every caller gets the same
			' object, so setting a property on the result changes what Empty returns from then on.
			If _empty Is Nothing Then
				Dim emptyInstance As New TransactionBudgetDetail()
				With emptyInstance
					' These assignments go through the setters on a fresh instance, so only values
					' that differ from the defaults raise events. TransactionBudgetDetailID moving
					' from 0 to Int32.MinValue raises one; EntityID = 0 and FiscalYear = Nothing
					' do not.
					.TransactionBudgetDetailID = Int32.MinValue
					.EntityID = 0
					.EntityTypeID = 0
					.OwnerEntityID = 0
					.FiscalYear = Nothing
					.StartDate = MxConstants.DATETIME_NULL
					.EndDate = MxConstants.DATETIME_NULL
					.PeriodNo = 0
					.BudgetDate = MxConstants.DATETIME_NULL
					' Empty uses String.Empty here, matching the dictionary constructor but not
					' the reader constructor, which yields Nothing.
					.BudgetStatus = String.Empty
					.BudgetType = String.Empty
					.Adjust = Double.MinValue
					.Budget = Decimal.Zero
					.PrevBudget = Decimal.Zero
					.Comment = String.Empty
					.Sales_Current = Double.MinValue
					.Sales_Prev1 = Double.MinValue
					.Sales_Prev2 = Double.MinValue
					.FiscalYear_Prev1 = String.Empty
					.FiscalYear_Prev2 = String.Empty
					.VarianceBudget = Double.MinValue
					.VarianceCurrent = Double.MinValue
					.VariancePrev1 = Double.MinValue
					.Forecast = Decimal.Zero
					.Plan = Decimal.Zero
					.Quantity = Decimal.Zero
					.ForecastQty = Decimal.Zero
				End With
				' The shared field is assigned only after every property has been set, so within
				' one thread _empty never refers to a half-filled instance.
				_empty = emptyInstance
			End If
			Return _empty
  		End Get
	End Property

#Region " Object Information "

	''' <summary>
	''' Builds a new collection on each call by looking up each property by name on this class.
	''' Type.GetProperty returns Nothing for a name that matches no public property. Renaming a
	''' property without updating its string here would add Nothing to the list rather than fail.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim infoList As New PropertyInfoCollection()
		Dim type As System.Type = GetType(TransactionBudgetDetail)
		' This order, from the identifier to ForecastQty, matches the order used by the
		' constructors and by Items.
		infoList.Add(type.GetProperty("TransactionBudgetDetailID"))
		infoList.Add(type.GetProperty("EntityID"))
		infoList.Add(type.GetProperty("EntityTypeID"))
		infoList.Add(type.GetProperty("OwnerEntityID"))
		infoList.Add(type.GetProperty("FiscalYear"))
		infoList.Add(type.GetProperty("StartDate"))
		infoList.Add(type.GetProperty("EndDate"))
		infoList.Add(type.GetProperty("PeriodNo"))
		infoList.Add(type.GetProperty("BudgetDate"))
		infoList.Add(type.GetProperty("BudgetStatus"))
		infoList.Add(type.GetProperty("BudgetType"))
		infoList.Add(type.GetProperty("Adjust"))
		infoList.Add(type.GetProperty("Budget"))
		infoList.Add(type.GetProperty("PrevBudget"))
		infoList.Add(type.GetProperty("Comment"))
		infoList.Add(type.GetProperty("Sales_Current"))
		infoList.Add(type.GetProperty("Sales_Prev1"))
		infoList.Add(type.GetProperty("Sales_Prev2"))
		infoList.Add(type.GetProperty("FiscalYear_Prev1"))
		infoList.Add(type.GetProperty("FiscalYear_Prev2"))
		infoList.Add(type.GetProperty("VarianceBudget"))
		infoList.Add(type.GetProperty("VarianceCurrent"))
		infoList.Add(type.GetProperty("VariancePrev1"))
		infoList.Add(type.GetProperty("Forecast"))
		infoList.Add(type.GetProperty("Plan"))
		infoList.Add(type.GetProperty("Quantity"))
		infoList.Add(type.GetProperty("ForecastQty"))
		Return infoList
	End Function

	''' <summary>
	''' Returns exactly what PropertyInformation returns: a fresh collection of the same properties.
	''' The reader-based and general property lists therefore stay identical as long as this remains
	''' a plain delegation.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
		End Function

#End Region 
End Class
