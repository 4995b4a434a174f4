' Holds one row of weekly summary figures and derives totals and ratios from them. The figures
' cover sales, labour pay and taxes, freebies, opening, purchase and closing stock amounts,
' discounts and cash over, each tied to an entity, a date range and a stock-take group. An
' instance can be filled from an IDataReader, from an IDictionary, from explicit arguments, or
' through the property setters. Each setter compares the new value with the old one before storing
' it. It then drops the cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt
' from the current fields the next time it is read. The derived properties are recomputed on every
' read, and every ratio among them divides by Total_Sales. PropertyInformation lists the stored
' properties by name for callers that work through reflection.
Imports System
Imports System.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Reflection

Namespace Inventory.Reporting

	''' <summary>
	''' Entity with thirty-one stored fields, each exposed through an Overridable property of the
	''' same name, plus read-only figures computed from those properties on every read.
	''' </summary>
	<Serializable()> _
	Public Class WeeklySummary
		Inherits EntityBase

#Region " Class level variables"

''' <summary>
''' Backing fields for the stored properties, hidden from the debugger so that only the properties
''' show when an instance is inspected. The same thirty-one names, in this order, are used as reader
''' columns, dictionary keys, Items keys and PropertyInformation entries. Adding a field therefore
''' means updating every one of those lists.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _managerFreebies As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _employeeFreebies As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _promo As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _total_Sales As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _missing_Delivery_Tickets As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _manager As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inShop As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _driver As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tax1 As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dMR As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vacation As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _training_Pay As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tax2 As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vacationTax As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _trainingTax As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As DateTime
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As DateTime
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeGroup As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _opening_Amt As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchase_Amt As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Amt As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closing_Amt As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Int32
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalDiscounts As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalCashOver As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _royalty_Sales_Amt As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _theoreticalUsage As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _theoreticalEIAmount As Double
''' <summary>
''' Shared instance behind Empty. It is created on first access, and that one object is then handed
''' to every caller.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As WeeklySummary
''' <summary>
''' Name-to-value snapshot built by Items. Every setter resets it to Nothing, so a change made
''' through a setter is never followed by a stale snapshot.
''' </summary>
Private _items As Generic.Dictionary(Of String, Object)

#End Region

#Region " Class level extended variables "

#Region " Extended Properties "

		' used for WeeklySum
		Public ReadOnly Property ManagerCOGS() As Double
			Get
				' Share of sales. For example, Manager 300 with Total_Sales 5000 gives 0.06. A
				' zero total returns 0 instead of dividing, because Double division by zero would
				' yield Infinity or NaN rather than throw.
				If Total_Sales <> 0 Then
					Return Manager / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' used for WeeklySum
		Public ReadOnly Property InShopCOGS() As Double
			Get
				If Total_Sales <> 0 Then
					Return InShop / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' used for WeeklySum
		Public ReadOnly Property DriverCOGS() As Double
			Get
				If Total_Sales <> 0 Then
					Return Driver / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' used for WeeklySum
		Public ReadOnly Property Tax1COGS() As Double
			Get
				If Total_Sales <> 0 Then
					Return Tax1 / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' used for WeeklySum
		Public ReadOnly Property DMRCOGS() As Double
			Get
				If Total_Sales <> 0 Then
					Return DMR / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' used for WeeklySum
		Public ReadOnly Property VacationCOGS() As Double
			Get
				' Vacation is measured alone here, while TotalVacationTraining adds it to
				' Training_Pay and Tax2.
				If Total_Sales <> 0 Then
					Return Vacation / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' used for WeeklySum
		Public ReadOnly Property TrainingPayCOGS() As Double
			Get
				If Total_Sales <> 0 Then
					Return Training_Pay / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' used for WeeklySum
		Public ReadOnly Property VacationTaxCOGS() As Double
			Get
				' VacationTax and TrainingTax each get their own ratio, but neither is added into
				' LaborCost, TotalVacationTraining or TotalLabor.
				If Total_Sales <> 0 Then
					Return VacationTax / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' used for WeeklySum
		Public ReadOnly Property TrainingTaxCOGS() As Double
			Get
				' As with the other ratios, a negative Total_Sales passes the zero guard and flips
				' the sign of the result. For example, 40 / -2000 gives -0.02.
				If Total_Sales <> 0 Then
					Return TrainingTax / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' NOTE: Labor Cost does not include vacation and training pay because it is displayed seperately in ResultsApp
		Public ReadOnly Property LaborCost() As Double
			Get
				' Example: Manager 300 + InShop 500 + Driver 200 + Tax1 80 + DMR 20 = 1100.
				Return Manager + InShop + Driver + Tax1 + DMR
			End Get
		End Property

		''' <summary>
		''' Uses the LaborCost sum above. For example, 1100 / 5000 = 0.22, and zero sales give 0.
		''' </summary>
		Public ReadOnly Property LaborCostCOGS() As Double
			Get
				If Total_Sales <> 0 Then
					Return LaborCost / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		Public ReadOnly Property TotalVacationTraining() As Double
			Get
				' Sums Vacation, Training_Pay and Tax2 only; VacationTax and TrainingTax are not
				' added. For example, 100 + 50 + 10 = 160.
				Return Vacation + Training_Pay + Tax2
			End Get
		End Property

		Public ReadOnly Property TotalVacationTrainingCOGS() As Double
			Get
				If Total_Sales <> 0 Then
					' With the numbers above, 160 / 5000 = 0.032.
					Return TotalVacationTraining / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		Public ReadOnly Property TotalFreebies() As Double
			Get
				' Plain sum of the four freebie amounts. For example, 40 + 25 + 60 + 15 = 140. No
				' ratio against sales is derived from it here.
				Return ManagerFreebies + EmployeeFreebies + Promo + Waste
			End Get
		End Property

		' Merge Labor cost and Supp Payroll cost (supplemental payroll = vacation and training pay)
		Public ReadOnly Property TotalLabor() As Double
			Get
				' Despite the name, this returns a ratio of sales, while TotalLaborAbs returns the
				' amount. For example, (1100 + 160) / 5000 = 0.252, and zero sales give 0.
				If Total_Sales <> 0 Then
					Return (LaborCost + TotalVacationTraining) / Total_Sales
				Else
					Return 0
				End If
			End Get
		End Property

		' Merge Labor cost and Supp Payroll cost (supplemental payroll = vacation and training pay)
		Public ReadOnly Property TotalLaborAbs() As Double
			Get
				' Absolute counterpart of TotalLabor, 1260 in the running example. When sales are
				' nonzero it equals TotalLabor multiplied by Total_Sales.
				Return LaborCost + TotalVacationTraining
			End Get
		End Property

		'' COST = open + purch - Close
		Public Property COST() As Double
			Get
				' Always recomputed from the three stock amounts. For example, 500 + 200 - 300 =
				' 400, and a closing amount above opening plus purchases gives a negative cost,
				' such as 100 + 50 - 200 = -50. The setter stores nothing, so an assigned value is
				' discarded.
				Return Opening_Amt + Purchase_Amt - Closing_Amt
			End Get
			Set(ByVal value As Double)

			End Set
		End Property

		Public ReadOnly Property SortCategory() As String
			Get
				' Int32.MinValue marks "no order", and in that case the group name is returned
				' alone. Otherwise SortOrder 3 with group "Dairy" gives "3 - Dairy". A Nothing
				' group renders as empty, giving "3 - ".
				If SortOrder = Int32.MinValue Then
					Return StockTakeGroup
				Else
					Return String.Format("{0} - {1}", SortOrder, StockTakeGroup)
				End If
			End Get
		End Property

#End Region

#End Region

#Region " Class level Properties "

''' <summary>
''' One of the four amounts summed by TotalFreebies.
''' </summary>
Public Overridable Property ManagerFreebies() As Double 
			Get
				Return _managerFreebies
			End Get
      Set(ByVal Value As Double)
         ' Every setter uses this three-part test: Nothing to a value, a changed value, or a value
         ' to Nothing. For a Double, CObj boxes the number and the box is never Nothing, so only
         ' the middle Equals test can be true. Assigning the current value therefore leaves the
         ' cache and any listeners untouched.
         If  CObj(_managerFreebies) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _managerFreebies.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_managerFreebies) Is Nothing) Then

				_managerFreebies = Value
				' Dropping the snapshot forces Items to rebuild with the new value on its next
				' read. Without this line, Items would keep reporting the old figure.
				_items = Nothing
			' Raised after both the field and the cache are updated, so a handler that reads this
			' property or Items sees the new value.
			OnPropertyChanged("ManagerFreebies")
         End If
      End Set
   End Property

Public Overridable Property EmployeeFreebies() As Double 
			Get
				Return _employeeFreebies
			End Get
      Set(ByVal Value As Double)
         If  CObj(_employeeFreebies) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _employeeFreebies.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_employeeFreebies) Is Nothing) Then

				_employeeFreebies = Value
				_items = Nothing
			OnPropertyChanged("EmployeeFreebies")
         End If
      End Set
   End Property

Public Overridable Property Promo() As Double 
			Get
				Return _promo
			End Get
      Set(ByVal Value As Double)
         If  CObj(_promo) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _promo.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_promo) Is Nothing) Then

				_promo = Value
				_items = Nothing
			OnPropertyChanged("Promo")
         End If
      End Set
   End Property

Public Overridable Property Waste() As Double 
			Get
				Return _waste
			End Get
      Set(ByVal Value As Double)
         If  CObj(_waste) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _waste.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_waste) Is Nothing) Then

				_waste = Value
				_items = Nothing
			OnPropertyChanged("Waste")
         End If
      End Set
   End Property

''' <summary>
''' Divisor for every ratio property, so a change here alters all of them. Even so, only this
''' property's own name is passed to OnPropertyChanged.
''' </summary>
Public Overridable Property Total_Sales() As Double 
			Get
				Return _total_Sales
			End Get
      Set(ByVal Value As Double)
         If  CObj(_total_Sales) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _total_Sales.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_total_Sales) Is Nothing) Then

				_total_Sales = Value
				_items = Nothing
			OnPropertyChanged("Total_Sales")
         End If
      End Set
   End Property

Public Overridable Property Missing_Delivery_Tickets() As Double 
			Get
				Return _missing_Delivery_Tickets
			End Get
      Set(ByVal Value As Double)
         If  CObj(_missing_Delivery_Tickets) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _missing_Delivery_Tickets.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_missing_Delivery_Tickets) Is Nothing) Then

				_missing_Delivery_Tickets = Value
				_items = Nothing
			OnPropertyChanged("Missing_Delivery_Tickets")
         End If
      End Set
   End Property

''' <summary>
''' Part of LaborCost, together with InShop, Driver, Tax1 and DMR.
''' </summary>
Public Overridable Property Manager() As Double 
			Get
				Return _manager
			End Get
      Set(ByVal Value As Double)
         If  CObj(_manager) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _manager.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_manager) Is Nothing) Then

				_manager = Value
				_items = Nothing
			OnPropertyChanged("Manager")
         End If
      End Set
   End Property

Public Overridable Property InShop() As Double 
			Get
				Return _inShop
			End Get
      Set(ByVal Value As Double)
         If  CObj(_inShop) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _inShop.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_inShop) Is Nothing) Then

				_inShop = Value
				_items = Nothing
			OnPropertyChanged("InShop")
         End If
      End Set
   End Property

Public Overridable Property Driver() As Double 
			Get
				Return _driver
			End Get
      Set(ByVal Value As Double)
         If  CObj(_driver) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _driver.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_driver) Is Nothing) Then

				_driver = Value
				_items = Nothing
			OnPropertyChanged("Driver")
         End If
      End Set
   End Property

Public Overridable Property Tax1() As Double 
			Get
				Return _tax1
			End Get
      Set(ByVal Value As Double)
         If  CObj(_tax1) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _tax1.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_tax1) Is Nothing) Then

				_tax1 = Value
				_items = Nothing
			OnPropertyChanged("Tax1")
         End If
      End Set
   End Property

Public Overridable Property DMR() As Double 
			Get
				Return _dMR
			End Get
      Set(ByVal Value As Double)
         If  CObj(_dMR) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _dMR.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_dMR) Is Nothing) Then

				_dMR = Value
				_items = Nothing
			OnPropertyChanged("DMR")
         End If
      End Set
   End Property

Public Overridable Property Vacation() As Double 
			Get
				Return _vacation
			End Get
      Set(ByVal Value As Double)
         If  CObj(_vacation) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _vacation.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_vacation) Is Nothing) Then

				_vacation = Value
				_items = Nothing
			OnPropertyChanged("Vacation")
         End If
      End Set
   End Property

Public Overridable Property Training_Pay() As Double 
			Get
				Return _training_Pay
			End Get
      Set(ByVal Value As Double)
         If  CObj(_training_Pay) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _training_Pay.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_training_Pay) Is Nothing) Then

				_training_Pay = Value
				_items = Nothing
			OnPropertyChanged("Training_Pay")
         End If
      End Set
   End Property

''' <summary>
''' Added into TotalVacationTraining. Unlike the other pay and tax figures, it has no ratio property
''' of its own.
''' </summary>
Public Overridable Property Tax2() As Double 
			Get
				Return _tax2
			End Get
      Set(ByVal Value As Double)
         If  CObj(_tax2) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _tax2.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_tax2) Is Nothing) Then

				_tax2 = Value
				_items = Nothing
			OnPropertyChanged("Tax2")
         End If
      End Set
   End Property

Public Overridable Property VacationTax() As Double 
			Get
				Return _vacationTax
			End Get
      Set(ByVal Value As Double)
         If  CObj(_vacationTax) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _vacationTax.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_vacationTax) Is Nothing) Then

				_vacationTax = Value
				_items = Nothing
			OnPropertyChanged("VacationTax")
         End If
      End Set
   End Property

Public Overridable Property TrainingTax() As Double 
			Get
				Return _trainingTax
			End Get
      Set(ByVal Value As Double)
         If  CObj(_trainingTax) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _trainingTax.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_trainingTax) Is Nothing) Then

				_trainingTax = Value
				_items = Nothing
			OnPropertyChanged("TrainingTax")
         End If
      End Set
   End Property

''' <summary>
''' Int64 follows the same boxed comparison as the Double properties: only a differing value passes
''' the test.
''' </summary>
Public Overridable Property EntityID() As Int64 
			Get
				Return _entityID
			End Get
      Set(ByVal Value As Int64)
         If  CObj(_entityID) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _entityID.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then

				_entityID = Value
				_items = Nothing
			OnPropertyChanged("EntityID")
         End If
      End Set
   End Property

Public Overridable Property Entity() As String 
			Get
				Return _entity
			End Get
      Set(ByVal Value As String)
         ' For strings the Nothing checks do real work. The first clause catches a change from
         ' Nothing to text, and the third catches text to Nothing. The middle clause calls
         ' _entity.Equals only when Value isn't Nothing; if _entity were Nothing, the first clause
         ' would already have been true. String.Equals is ordinal and case-sensitive, so changing
         ' "abc" to "ABC" counts as a change.
         If  _entity Is Nothing AndAlso Not (Value Is Nothing) OrElse _
             ( Not (Value Is Nothing) AndAlso Not _entity.Equals(Value)) OrElse _
             (Value Is Nothing AndAlso Not _entity Is Nothing) Then

				_entity = Value
				_items = Nothing
			OnPropertyChanged("Entity")
         End If
      End Set
   End Property

Public Overridable Property StartDate() As DateTime 
			Get
				Return _startDate
			End Get
      Set(ByVal Value As DateTime)
         ' DateTime.Equals compares ticks only. Assigning the same instant with a different Kind
         ' is therefore not treated as a change and raises nothing.
         If  CObj(_startDate) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _startDate.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_startDate) Is Nothing) Then

				_startDate = Value
				_items = Nothing
			OnPropertyChanged("StartDate")
         End If
      End Set
   End Property

Public Overridable Property EndDate() As DateTime 
			Get
				Return _endDate
			End Get
      Set(ByVal Value As DateTime)
         If  CObj(_endDate) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _endDate.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_endDate) Is Nothing) Then

				_endDate = Value
				_items = Nothing
			OnPropertyChanged("EndDate")
         End If
      End Set
   End Property

Public Overridable Property StockTakeGroup() As String 
			Get
				Return _stockTakeGroup
			End Get
      Set(ByVal Value As String)
         ' Feeds SortCategory, which shows this text either alone or after the sort number.
         If  _stockTakeGroup Is Nothing AndAlso Not (Value Is Nothing) OrElse _
             ( Not (Value Is Nothing) AndAlso Not _stockTakeGroup.Equals(Value)) OrElse _
             (Value Is Nothing AndAlso Not _stockTakeGroup Is Nothing) Then

				_stockTakeGroup = Value
				_items = Nothing
			OnPropertyChanged("StockTakeGroup")
         End If
      End Set
   End Property

''' <summary>
''' Opening_Amt, Purchase_Amt and Closing_Amt together make up COST.
''' </summary>
Public Overridable Property Opening_Amt() As Double 
			Get
				Return _opening_Amt
			End Get
      Set(ByVal Value As Double)
         If  CObj(_opening_Amt) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _opening_Amt.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_opening_Amt) Is Nothing) Then

				_opening_Amt = Value
				_items = Nothing
			OnPropertyChanged("Opening_Amt")
         End If
      End Set
   End Property

Public Overridable Property Purchase_Amt() As Double 
			Get
				Return _purchase_Amt
			End Get
      Set(ByVal Value As Double)
         If  CObj(_purchase_Amt) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _purchase_Amt.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_purchase_Amt) Is Nothing) Then

				_purchase_Amt = Value
				_items = Nothing
			OnPropertyChanged("Purchase_Amt")
         End If
      End Set
   End Property

Public Overridable Property Sales_Amt() As Double 
			Get
				Return _sales_Amt
			End Get
      Set(ByVal Value As Double)
         If  CObj(_sales_Amt) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _sales_Amt.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_sales_Amt) Is Nothing) Then

				_sales_Amt = Value
				_items = Nothing
			OnPropertyChanged("Sales_Amt")
         End If
      End Set
   End Property

Public Overridable Property Closing_Amt() As Double 
			Get
				Return _closing_Amt
			End Get
      Set(ByVal Value As Double)
         If  CObj(_closing_Amt) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _closing_Amt.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_closing_Amt) Is Nothing) Then

				_closing_Amt = Value
				_items = Nothing
			OnPropertyChanged("Closing_Amt")
         End If
      End Set
   End Property

''' <summary>
''' SortCategory treats Int32.MinValue as "no order". A value of 0 counts as a real order and is
''' shown as "0 - ".
''' </summary>
Public Overridable Property SortOrder() As Int32 
			Get
				Return _sortOrder
			End Get
      Set(ByVal Value As Int32)
         If  CObj(_sortOrder) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _sortOrder.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing) Then

				_sortOrder = Value
				_items = Nothing
			OnPropertyChanged("SortOrder")
         End If
      End Set
   End Property

Public Overridable Property TotalDiscounts() As Double 
			Get
				Return _totalDiscounts
			End Get
      Set(ByVal Value As Double)
         If  CObj(_totalDiscounts) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _totalDiscounts.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_totalDiscounts) Is Nothing) Then

				_totalDiscounts = Value
				_items = Nothing
			OnPropertyChanged("TotalDiscounts")
         End If
      End Set
   End Property

Public Overridable Property TotalCashOver() As Double 
			Get
				Return _totalCashOver
			End Get
      Set(ByVal Value As Double)
         If  CObj(_totalCashOver) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _totalCashOver.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_totalCashOver) Is Nothing) Then

				_totalCashOver = Value
				_items = Nothing
			OnPropertyChanged("TotalCashOver")
         End If
      End Set
   End Property

Public Overridable Property Royalty_Sales_Amt() As Double 
			Get
				Return _royalty_Sales_Amt
			End Get
      Set(ByVal Value As Double)
         If  CObj(_royalty_Sales_Amt) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _royalty_Sales_Amt.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_royalty_Sales_Amt) Is Nothing) Then

				_royalty_Sales_Amt = Value
				_items = Nothing
			OnPropertyChanged("Royalty_Sales_Amt")
         End If
      End Set
   End Property

Public Overridable Property TheoreticalUsage() As Double 
			Get
				Return _theoreticalUsage
			End Get
      Set(ByVal Value As Double)
         If  CObj(_theoreticalUsage) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _theoreticalUsage.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_theoreticalUsage) Is Nothing) Then

				_theoreticalUsage = Value
				_items = Nothing
			OnPropertyChanged("TheoreticalUsage")
         End If
      End Set
   End Property

Public Overridable Property TheoreticalEIAmount() As Double 
			Get
				Return _theoreticalEIAmount
			End Get
      Set(ByVal Value As Double)
         If  CObj(_theoreticalEIAmount) Is Nothing AndAlso Not (CObj(Value) Is Nothing) OrElse _
             ( Not (CObj(Value) Is Nothing) AndAlso Not _theoreticalEIAmount.Equals(Value)) OrElse _
             (CObj(Value) Is Nothing AndAlso Not CObj(_theoreticalEIAmount) Is Nothing) Then

				_theoreticalEIAmount = Value
				_items = Nothing
			OnPropertyChanged("TheoreticalEIAmount")
         End If
      End Set
   End Property

#End Region

#Region " Public Methods "

''' <summary>
''' Fields keep their type defaults: 0 for numbers, Nothing for strings, and DateTime.MinValue for
''' the dates, since that is the default DateTime. Empty builds on this constructor.
''' </summary>
Public Sub New()
MyBase.New()
End Sub

'   Public Methods Consructor
	Public Sub New ( _
     ByVal managerFreebies As Double, _
     ByVal employeeFreebies As Double, _
     ByVal promo As Double, _
     ByVal waste As Double, _
     ByVal total_Sales As Double, _
     ByVal missing_Delivery_Tickets As Double, _
     ByVal manager As Double, _
     ByVal inShop As Double, _
     ByVal driver As Double, _
     ByVal tax1 As Double, _
     ByVal dMR As Double, _
     ByVal vacation As Double, _
     ByVal training_Pay As Double, _
     ByVal tax2 As Double, _
     ByVal vacationTax As Double, _
     ByVal trainingTax As Double, _
     ByVal entityID As Int64, _
     ByVal entity As String, _
     ByVal startDate As DateTime, _
     ByVal endDate As DateTime, _
     ByVal stockTakeGroup As String, _
     ByVal opening_Amt As Double, _
     ByVal purchase_Amt As Double, _
     ByVal sales_Amt As Double, _
     ByVal closing_Amt As Double, _
     ByVal sortOrder As Int32, _
     ByVal totalDiscounts As Double, _
     ByVal totalCashOver As Double, _
     ByVal royalty_Sales_Amt As Double, _
     ByVal theoreticalUsage As Double, _
     ByVal theoreticalEIAmount As Double)

		' Fields are written directly rather than through the setters. No change events fire
		' during construction, and _items stays Nothing until Items is first read.
		_managerFreebies = managerFreebies
		_employeeFreebies = employeeFreebies
		_promo = promo
		_waste = waste
		_total_Sales = total_Sales
		_missing_Delivery_Tickets = missing_Delivery_Tickets
		_manager = manager
		_inShop = inShop
		_driver = driver
		_tax1 = tax1
		_dMR = dMR
		_vacation = vacation
		_training_Pay = training_Pay
		_tax2 = tax2
		_vacationTax = vacationTax
		_trainingTax = trainingTax
		_entityID = entityID
		_entity = entity
		_startDate = startDate
		_endDate = endDate
		_stockTakeGroup = stockTakeGroup
		_opening_Amt = opening_Amt
		_purchase_Amt = purchase_Amt
		_sales_Amt = sales_Amt
		_closing_Amt = closing_Amt
		_sortOrder = sortOrder
		_totalDiscounts = totalDiscounts
		_totalCashOver = totalCashOver
		_royalty_Sales_Amt = royalty_Sales_Amt
		_theoreticalUsage = theoreticalUsage
		_theoreticalEIAmount = theoreticalEIAmount
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' Closes the reader once this one row is loaded. Use the two-argument form with False when
		' several rows are read from the same reader.
		Me.New(reader, True)
	End Sub

	'   Public Methods Data Reader Consructor
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		' Each field is read from the column named after its property, with 0, Nothing or
		' DateTime.MinValue passed as the fallback. This constructor does not call Read itself.
		_managerFreebies = DataHelper.TryGetValueFromReader(Of Double)(reader, "ManagerFreebies", 0)
		_employeeFreebies = DataHelper.TryGetValueFromReader(Of Double)(reader, "EmployeeFreebies", 0)
		_promo = DataHelper.TryGetValueFromReader(Of Double)(reader, "Promo", 0)
		_waste = DataHelper.TryGetValueFromReader(Of Double)(reader, "Waste", 0)
		_total_Sales = DataHelper.TryGetValueFromReader(Of Double)(reader, "Total_Sales", 0)
		_missing_Delivery_Tickets = DataHelper.TryGetValueFromReader(Of Double)(reader, "Missing_Delivery_Tickets", 0)
		_manager = DataHelper.TryGetValueFromReader(Of Double)(reader, "Manager", 0)
		_inShop = DataHelper.TryGetValueFromReader(Of Double)(reader, "InShop", 0)
		_driver = DataHelper.TryGetValueFromReader(Of Double)(reader, "Driver", 0)
		_tax1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "Tax1", 0)
		_dMR = DataHelper.TryGetValueFromReader(Of Double)(reader, "DMR", 0)
		_vacation = DataHelper.TryGetValueFromReader(Of Double)(reader, "Vacation", 0)
		_training_Pay = DataHelper.TryGetValueFromReader(Of Double)(reader, "Training_Pay", 0)
		_tax2 = DataHelper.TryGetValueFromReader(Of Double)(reader, "Tax2", 0)
		_vacationTax = DataHelper.TryGetValueFromReader(Of Double)(reader, "VacationTax", 0)
		_trainingTax = DataHelper.TryGetValueFromReader(Of Double)(reader, "TrainingTax", 0)
		_entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", 0)
		_entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
		_startDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartDate", DateTime.MinValue)
		_endDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndDate", DateTime.MinValue)
		_stockTakeGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeGroup", Nothing)
		_opening_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Opening_Amt", 0)
		_purchase_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Purchase_Amt", 0)
		_sales_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales_Amt", 0)
		_closing_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Closing_Amt", 0)
		' The fallback is 0, not Int32.MinValue, so a row without this column gives a SortCategory
		' prefixed with "0 - ".
		_sortOrder = DataHelper.TryGetValueFromReader(Of Int32)(reader, "SortOrder", 0)
		_totalDiscounts = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalDiscounts", 0)
		_totalCashOver = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalCashOver", 0)
		_royalty_Sales_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Royalty_Sales_Amt", 0)
		_theoreticalUsage = DataHelper.TryGetValueFromReader(Of Double)(reader, "TheoreticalUsage", 0)
		_theoreticalEIAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "TheoreticalEIAmount", 0)

		' Closing here ends the reader for any later rows too, which is why the flag exists. The
		' close happens only after all thirty-one fields have been read.
		If closeAfterRead Then
			reader.Close()
		End If

	End Sub

	'' hard set constructor - using the provided dictionary to set the values
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)

		' Uses the same keys as the reader columns and the same fallbacks. Only the values are
		' copied into the fields; the dictionary itself is not kept, so later edits to it don't
		' reach this instance.
		_managerFreebies = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ManagerFreebies", 0)
		_employeeFreebies = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "EmployeeFreebies", 0)
		_promo = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Promo", 0)
		_waste = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Waste", 0)
		_total_Sales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Total_Sales", 0)
		_missing_Delivery_Tickets = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Missing_Delivery_Tickets", 0)
		_manager = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Manager", 0)
		_inShop = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InShop", 0)
		_driver = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Driver", 0)
		_tax1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Tax1", 0)
		_dMR = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DMR", 0)
		_vacation = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Vacation", 0)
		_training_Pay = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Training_Pay", 0)
		_tax2 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Tax2", 0)
		_vacationTax = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VacationTax", 0)
		_trainingTax = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TrainingTax", 0)
		_entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", 0)
		_entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", Nothing)
		_startDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", DateTime.MinValue)
		_endDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", DateTime.MinValue)
		_stockTakeGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeGroup", Nothing)
		_opening_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Opening_Amt", 0)
		_purchase_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Purchase_Amt", 0)
		_sales_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Amt", 0)
		_closing_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Closing_Amt", 0)
		_sortOrder = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", 0)
		_totalDiscounts = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalDiscounts", 0)
		_totalCashOver = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalCashOver", 0)
		_royalty_Sales_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Royalty_Sales_Amt", 0)
		_theoreticalUsage = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TheoreticalUsage", 0)
		_theoreticalEIAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TheoreticalEIAmount", 0)


	End Sub

#End Region

#Region " Public Shared and public overrides Shared Methods "


#End Region

#Region " Private Methods "


#End Region

#Region " Protected Methods "


#End Region

#Region " Static Properties "


#End Region

#Region " Public Overrides Methods "


#End Region

#Region " Serialization and Comparison Implementation "

	''' <summary>
	''' XmlIgnore keeps the snapshot out of XmlSerializer output; the stored properties already
	''' carry the same data.
	''' </summary>
	<Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Built on the first read after construction or after any setter has run, then reused
			' by later reads. The values are boxed copies, so editing the returned dictionary
			' changes neither the fields nor the properties. Such edits last only until the next
			' setter clears the cache.
			If _items Is Nothing Then
				_items = New Generic.Dictionary(Of String, Object)

				' Keys follow the field order. Dictionary.Add throws on a repeated key, so each
				' name must appear exactly once.
				_items.Add("ManagerFreebies", _managerFreebies)
				_items.Add("EmployeeFreebies", _employeeFreebies)
				_items.Add("Promo", _promo)
				_items.Add("Waste", _waste)
				_items.Add("Total_Sales", _total_Sales)
				_items.Add("Missing_Delivery_Tickets", _missing_Delivery_Tickets)
				_items.Add("Manager", _manager)
				_items.Add("InShop", _inShop)
				_items.Add("Driver", _driver)
				_items.Add("Tax1", _tax1)
				_items.Add("DMR", _dMR)
				_items.Add("Vacation", _vacation)
				_items.Add("Training_Pay", _training_Pay)
				_items.Add("Tax2", _tax2)
				_items.Add("VacationTax", _vacationTax)
				_items.Add("TrainingTax", _trainingTax)
				_items.Add("EntityID", _entityID)
				_items.Add("Entity", _entity)
				_items.Add("StartDate", _startDate)
				_items.Add("EndDate", _endDate)
				_items.Add("StockTakeGroup", _stockTakeGroup)
				_items.Add("Opening_Amt", _opening_Amt)
				_items.Add("Purchase_Amt", _purchase_Amt)
				_items.Add("Sales_Amt", _sales_Amt)
				_items.Add("Closing_Amt", _closing_Amt)
				_items.Add("SortOrder", _sortOrder)
				_items.Add("TotalDiscounts", _totalDiscounts)
				_items.Add("TotalCashOver", _totalCashOver)
				_items.Add("Royalty_Sales_Amt", _royalty_Sales_Amt)
				_items.Add("TheoreticalUsage", _theoreticalUsage)
				_items.Add("TheoreticalEIAmount", _theoreticalEIAmount)

			End If
			' Returns the cached dictionary itself, not a copy. Two reads with no setter call in
			' between give the same object.
			Return _items
		End Get

	End Property

	''' <summary>
	''' Shared instance with every stored property at its type default.
	''' </summary>
	Public Shared ReadOnly Property [Empty] As WeeklySummary

		Get
			' Built once, kept in _empty and returned on every later access. Because it is one
			' shared object, setting a property on it changes it for every caller that holds it.
			If _empty Is Nothing Then

				Dim emptyInstance As New WeeklySummary

				With emptyInstance
					' Assigning Nothing converts to each type's default: 0, DateTime.MinValue, or
					' Nothing for strings. A freshly constructed instance already holds these
					' values, so no setter test passes and no events fire.
					.ManagerFreebies = Nothing
					.EmployeeFreebies = Nothing
					.Promo = Nothing
					.Waste = Nothing
					.Total_Sales = Nothing
					.Missing_Delivery_Tickets = Nothing
					.Manager = Nothing
					.InShop = Nothing
					.Driver = Nothing
					.Tax1 = Nothing
					.DMR = Nothing
					.Vacation = Nothing
					.Training_Pay = Nothing
					.Tax2 = Nothing
					.VacationTax = Nothing
					.TrainingTax = Nothing
					.EntityID = Nothing
					.Entity = Nothing
					.StartDate = Nothing
					.EndDate = Nothing
					.StockTakeGroup = Nothing
					.Opening_Amt = Nothing
					.Purchase_Amt = Nothing
					.Sales_Amt = Nothing
					.Closing_Amt = Nothing
					.SortOrder = Nothing
					.TotalDiscounts = Nothing
					.TotalCashOver = Nothing
					.Royalty_Sales_Amt = Nothing
					.TheoreticalUsage = Nothing
					.TheoreticalEIAmount = Nothing
				End With
				' Stored only after every property is assigned, so the reference saved in _empty
				' points to a fully set-up instance.
				_empty = emptyInstance

			End If
			Return _empty
		End Get

	End Property

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		' Collects the thirty-one stored properties in field order. The derived read-only
		' properties such as COST and the ratios are not included.
		Dim propertiesInfo = New PropertyInfoCollection

		Dim type As Type = GetType(WeeklySummary)

		' Type.GetProperty returns Nothing when no public property has that name. Renaming a
		' property without updating its string here would add Nothing to the collection.
		propertiesInfo.Add(type.GetProperty("ManagerFreebies"))
		propertiesInfo.Add(type.GetProperty("EmployeeFreebies"))
		propertiesInfo.Add(type.GetProperty("Promo"))
		propertiesInfo.Add(type.GetProperty("Waste"))
		propertiesInfo.Add(type.GetProperty("Total_Sales"))
		propertiesInfo.Add(type.GetProperty("Missing_Delivery_Tickets"))
		propertiesInfo.Add(type.GetProperty("Manager"))
		propertiesInfo.Add(type.GetProperty("InShop"))
		propertiesInfo.Add(type.GetProperty("Driver"))
		propertiesInfo.Add(type.GetProperty("Tax1"))
		propertiesInfo.Add(type.GetProperty("DMR"))
		propertiesInfo.Add(type.GetProperty("Vacation"))
		propertiesInfo.Add(type.GetProperty("Training_Pay"))
		propertiesInfo.Add(type.GetProperty("Tax2"))
		propertiesInfo.Add(type.GetProperty("VacationTax"))
		propertiesInfo.Add(type.GetProperty("TrainingTax"))
		propertiesInfo.Add(type.GetProperty("EntityID"))
		propertiesInfo.Add(type.GetProperty("Entity"))
		propertiesInfo.Add(type.GetProperty("StartDate"))
		propertiesInfo.Add(type.GetProperty("EndDate"))
		propertiesInfo.Add(type.GetProperty("StockTakeGroup"))
		propertiesInfo.Add(type.GetProperty("Opening_Amt"))
		propertiesInfo.Add(type.GetProperty("Purchase_Amt"))
		propertiesInfo.Add(type.GetProperty("Sales_Amt"))
		propertiesInfo.Add(type.GetProperty("Closing_Amt"))
		propertiesInfo.Add(type.GetProperty("SortOrder"))
		propertiesInfo.Add(type.GetProperty("TotalDiscounts"))
		propertiesInfo.Add(type.GetProperty("TotalCashOver"))
		propertiesInfo.Add(type.GetProperty("Royalty_Sales_Amt"))
		propertiesInfo.Add(type.GetProperty("TheoreticalUsage"))
		propertiesInfo.Add(type.GetProperty("TheoreticalEIAmount"))

		Return propertiesInfo
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Reader-based loading uses the same column names as the property names, so it returns the
		' same list as PropertyInformation.
		Return PropertyInformation()
	End Function

#End Region

End Class

End Namespace
