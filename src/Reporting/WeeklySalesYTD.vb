#Region "Imports statements"
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Data
Imports System.Xml.Serialization
#End Region

Namespace Reporting


#Region "WeeklySalesYTD Class"

''' <summary>
''' One entity's week in a year-to-date sales report, with this year's and last year's figures side
''' by side. The derived properties are fractions of adjusted sales and return 0 rather than
''' dividing by zero. A settable property raises PropertyChanged only on a real change, and then
''' drops the cached Items.
''' </summary>
<Serializable()>
	Public Class WeeklySalesYTD
    Inherits EntityBase

#Region "ReadOnly Propeties"
    ''' <summary>
    ''' Returns Total_Sales. Variance and the percentage figures do not use it; they divide by
    ''' AdjustedSales.
    ''' </summary>
    Public ReadOnly Property SalesYTD() As Decimal
        Get
            ' Reads the same field as Total_Sales, so it changes whenever that property does. Yet
            ' the setter raises PropertyChanged only with the name "Total_Sales", so a listener
            ' bound to "SalesYTD" gets no notice of its own.
            Return Me.Total_Sales
        End Get
    End Property

    ''' <summary>
    ''' Returns Prev_Total_Sales, not PreviousYearAdjustedSales, which Variance and
    ''' Prev_LaborPercentSales use.
    ''' </summary>
    Public ReadOnly Property LastYearSales() As Decimal
        Get
            ' Mirrors Prev_Total_Sales. The Prev_Total_Sales setter names only itself in
            ' PropertyChanged, so a view bound to LastYearSales has to listen for
            ' "Prev_Total_Sales" to refresh.
            Return Me.Prev_Total_Sales
        End Get
    End Property

    ''' <summary>
    ''' Positive when this year's adjusted sales are higher and negative when lower: AdjustedSales
    ''' 90 against PreviousYearAdjustedSales 100 gives (90 - 100) / 100 = -0.1. When only the prior
    ''' year is zero, for example 500 against 0, the guard still returns 0. So a 0 here can mean
    ''' either no change or no prior-year base.
    ''' </summary>
    Public ReadOnly Property Variance() As Decimal
        Get
            ' This is a fraction, not a percentage. Example: AdjustedSales 110 and
            ' PreviousYearAdjustedSales 100 give (110 - 100) / 100 = 0.1. With no prior-year
            ' adjusted sales the result is 0, because Decimal division by zero throws
            ' DivideByZeroException. It compares adjusted sales, not the Total_Sales values behind
            ' SalesYTD and LastYearSales.
            If (Not Decimal.Equals(PreviousYearAdjustedSales, 0)) Then
                ' Decimal division keeps about 28 significant digits and is not rounded here.
                ' AdjustedSales 100 against 300 gives -200 / 300 =
                ' -0.6666666666666666666666666667, so any rounding for display is left to the
                ' caller.
                Return ((AdjustedSales - PreviousYearAdjustedSales) / PreviousYearAdjustedSales)
            Else
                ' The guard tests for exact zero only, so a tiny prior figure such as 0.01 still
                ' divides: 10 against 0.01 gives 9.99 / 0.01 = 999. A negative prior figure also
                ' divides and flips the sign: 50 against -100 gives 150 / -100 = -1.5.
                Return 0
            End If
        End Get
    End Property


    ''' <summary>
    ''' Labour cost as a fraction of this year's adjusted sales. Example: 2500 / 10000 = 0.25. Zero
    ''' adjusted sales gives 0 instead of a DivideByZeroException.
    ''' </summary>
    Public ReadOnly Property LaborPercentSales() As Decimal
        Get
            ' Only an exact zero skips the division. Negative adjusted sales still divide, so
            ' LaborCostYTD 500 over AdjustedSales -1000 returns -0.5.
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                ' Decimal division throws OverflowException when the quotient exceeds Decimal's
                ' range, and a very small divisor can cause that. A cost of 1E+27 over 0.01 gives
                ' 1E+29, which is too large, and this getter does not catch the exception.
                Return LaborCostYTD / AdjustedSales
            Else
                ' With this branch, a week with no adjusted sales reads as 0 labour percent, the
                ' same value a week with no labour cost gives.
                Return 0
            End If

        End Get
    End Property

    ''' <summary>
    ''' Prior-year counterpart of LaborPercentSales. It divides by prior-year adjusted sales, so
    ''' both years are on the same basis. It is 0 when that figure is zero.
    ''' </summary>
    Public ReadOnly Property Prev_LaborPercentSales() As Decimal
        Get
            ' Tests the prior-year divisor apart from AdjustedSales. So a record with
            ' AdjustedSales 10000 and PreviousYearAdjustedSales 0 gets a real LaborPercentSales
            ' but 0 here.
            If (Not Decimal.Equals(PreviousYearAdjustedSales, 0)) Then
                ' Example: Prev_LaborCost 2400 over PreviousYearAdjustedSales 9600 gives 0.25, a
                ' fraction on the same scale as this year's LaborPercentSales.
                Return Prev_LaborCost / PreviousYearAdjustedSales
            Else
                Return 0
            End If

        End Get
    End Property

    ''' <summary>
    ''' Each cost line from here through CateringPercent follows one rule. The cost is divided by
    ''' this year's adjusted sales and returned as a fraction, or 0 when adjusted sales is zero.
    ''' Example: BreadCost 300 over AdjustedSales 10000 gives 0.03.
    ''' </summary>
    Public ReadOnly Property BreadPercent() As Decimal
        Get
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                Return BreadCost / AdjustedSales
            Else
                Return 0
            End If
        End Get
    End Property


    ''' <summary>
    ''' Only labour has a prior-year cost field in this class, so this fraction and the other cost
    ''' fractions exist for the current year alone.
    ''' </summary>
    Public ReadOnly Property FoodPercent() As Decimal
        Get
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                ' The cost fractions share one divisor, so they add: BreadCost 300 and FoodCost
                ' 2800 over AdjustedSales 10000 give 0.03 + 0.28 = 0.31 of the same base.
                Return FoodCost / AdjustedSales
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: SidesCost 450 over AdjustedSales 10000 gives 0.045. With AdjustedSales 0 it gives 0
    ''' whatever SidesCost holds.
    ''' </summary>
    Public ReadOnly Property SidesPercent() As Decimal
        Get
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                Return SidesCost / AdjustedSales
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' A negative cost such as a credit passes straight through: PaperCost -50 over AdjustedSales
    ''' 10000 gives -0.005.
    ''' </summary>
    Public ReadOnly Property PaperPercent() As Decimal
        Get
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                Return PaperCost / AdjustedSales
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: ProduceCost 1250 over AdjustedSales 25000 gives 0.05.
    ''' </summary>
    Public ReadOnly Property ProducePercent() As Decimal
        Get
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                Return ProduceCost / AdjustedSales
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Like every derived figure in this class, this reads BeverageCost and AdjustedSales through
    ''' their Overridable properties, not the fields. A derived class that overrides either property
    ''' therefore changes the result here too.
    ''' </summary>
    Public ReadOnly Property BeveragePercent() As Decimal
        Get
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                Return BeverageCost / AdjustedSales
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: CateringCost 800 over AdjustedSales 16000 gives 0.05.
    ''' </summary>
    Public ReadOnly Property CateringPercent() As Decimal
        Get
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                Return CateringCost / AdjustedSales
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' COGSSales over adjusted sales, as a fraction. Example: 3200 / 10000 = 0.32. It is 0 when
    ''' adjusted sales is zero.
    ''' </summary>
    Public ReadOnly Property COGSPercentSales() As Decimal
        Get
            ' COGSSales is read as its own stored figure. Nothing here checks it against the
            ' separate cost lines, so this fraction and the sum of the cost fractions can differ.
            If (Not Decimal.Equals(AdjustedSales, 0)) Then
                Return COGSSales / AdjustedSales
            Else
                Return 0
            End If
        End Get
    End Property
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Fills only nine fields from the row; the rest keep their defaults. So a record built this
    ''' way shows 0 for SalesYTD, LastYearSales and every cost percent. WeekNumber falls back to an
    ''' empty string here, but to Nothing in the other loaders.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        ' The reader and dictionary constructors rely on the implicit base call that Visual Basic
        ' inserts, directly or through Me.New. So every path runs EntityBase construction before
        ' any field is set.
        MyBase.New()
        ' This constructor reads through MxDataUtility, not DataHelper. Each call names the column
        ' and passes the fallback for that field as its last argument.
        _entityID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "EntityID", 0)
        _weekNumber = MxDataUtility.TryGetValueFromRow(Of String)(row, "WeekNumber", "")
        _cashOverUnderYTD = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "CashOverUnderYTD", 0)
        ' No derived property in this class reads RoyaltySales or PreviousYearRoyaltySales. They
        ' are reached only through their own properties and Items.
        _royaltySales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "RoyaltySales", 0)
        _previousYearRoyaltySales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "PreviousYearRoyaltySales", 0)
        ' Both adjusted figures are read here, so Variance, LaborPercentSales and
        ' Prev_LaborPercentSales give real fractions for a row-built record. For example,
        ' AdjustedSales 10000 with LaborCostYTD 2500 still shows 0.25.
        _adjustedSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "AdjustedSales", 0)
        _previousYearAdjustedSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "PreviousYearAdjustedSales", 0)
        _laborCostYTD = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "LaborCostYTD", 0)
        _prev_LaborCost = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Prev_LaborCost", 0)
    End Sub

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor, and Empty builds its shared instance
    ''' through this one. All fields keep their type defaults: zero, DateTime.MinValue and Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

	''' <summary>
	''' Assigns every field exactly as given, without going through the setters. So no
	''' PropertyChanged is raised, nothing is checked, and Nothing strings stay Nothing.
	''' </summary>
	Public Sub New(ByVal entityID As Int64, ByVal endDate As DateTime, ByVal total_Sales As Decimal, ByVal prev_Total_Sales As Decimal, ByVal entity As String, ByVal periodNo As Int32, ByVal fiscalYear As String, ByVal prev_FiscalYear As String, _
     ByVal currencyCode As String, ByVal reportingRate As Double, ByVal symbol As String, ByVal laborCostYTD As Decimal, ByVal prev_LaborCost As Decimal, ByVal cashOverUnderYTD As Decimal, ByVal monthNo As Int32, ByVal breadCost As Decimal, ByVal foodCost As Decimal, ByVal sidesCost As Decimal, ByVal paperCost As Decimal, ByVal produceCost As Decimal, ByVal beverageCost As Decimal, ByVal cateringCost As Decimal, ByVal cOGSSales As Decimal, ByVal adjustedSales As Decimal, ByVal previousYearAdjustedSales As Decimal, ByVal royaltySales As Decimal, ByVal previousYearRoyaltySales As Decimal, ByVal weekNumber As String)
        ' Arguments are positional, and several neighbours share a type. total_Sales and
        ' prev_Total_Sales are both Decimal, as are adjustedSales and previousYearAdjustedSales,
        ' so swapping two arguments compiles and silently swaps the figures.
        Me._entityID = entityID
        Me._endDate = endDate
        Me._total_Sales = total_Sales
        Me._prev_Total_Sales = prev_Total_Sales
        Me._entity = entity
        Me._periodNo = periodNo
        Me._fiscalYear = fiscalYear
        Me._prev_FiscalYear = prev_FiscalYear
        Me._currencyCode = currencyCode
        ' ReportingRate is the one Double among the Decimal money fields, and no derived property
        ' here multiplies or divides by it.
        Me._reportingRate = reportingRate
        Me._symbol = symbol
        Me._laborCostYTD = laborCostYTD
        Me._prev_LaborCost = prev_LaborCost
        Me._cashOverUnderYTD = cashOverUnderYTD
        ' MonthNo and PeriodNo are stored as passed, with no range check, so 0 or 13 is kept as
        ' given.
        Me._monthNo = monthNo
        Me._breadCost = breadCost
        Me._foodCost = foodCost
        Me._sidesCost = sidesCost
        Me._paperCost = paperCost
        Me._produceCost = produceCost
        Me._beverageCost = beverageCost
        Me._cateringCost = cateringCost
        Me._cOGSSales = cOGSSales
        ' adjustedSales is the divisor for all nine current-year fractions, so passing 0 makes
        ' every one of them return 0.
        Me._adjustedSales = adjustedSales
        Me._previousYearAdjustedSales = previousYearAdjustedSales
        Me._royaltySales = royaltySales
        Me._previousYearRoyaltySales = previousYearRoyaltySales
        Me._weekNumber = weekNumber
    End Sub

    ''' <summary>
    ''' Closes the reader once the row is read, so use this only when a single row is wanted. To
    ''' walk several rows, use the overload with closeAfterRead False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Passing True ties the reader's lifetime to this one row. After construction the reader
        ' is closed, and its remaining rows can no longer be read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row, so the caller must already have called Read. Columns are
    ''' found by name, and the last argument of each call is the fallback value for that field.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Columns are looked up by name, so their order in the query does not matter here. Each
        ' name must match the column as the query returns it, for example "Prev_Total_Sales" with
        ' its underscores.
        Me._entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", 0)
        ' New DateTime() is DateTime.MinValue, the fallback used when no end date is found.
        Me._endDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndDate", New DateTime())
        Me._total_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Total_Sales", 0)
        Me._prev_Total_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Prev_Total_Sales", 0)
        Me._entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        Me._periodNo = DataHelper.TryGetValueFromReader(Of Int32)(reader, "PeriodNo", 0)
        ' The string fields fall back to Nothing, not an empty string, so code that compares
        ' FiscalYear or Prev_FiscalYear has to allow for Nothing.
        Me._fiscalYear = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
        Me._prev_FiscalYear = DataHelper.TryGetValueFromReader(Of String)(reader, "Prev_FiscalYear", Nothing)
        Me._currencyCode = DataHelper.TryGetValueFromReader(Of String)(reader, "CurrencyCode", Nothing)
        Me._reportingRate = DataHelper.TryGetValueFromReader(Of Double)(reader, "ReportingRate", 0)
        Me._symbol = DataHelper.TryGetValueFromReader(Of String)(reader, "Symbol", Nothing)
        Me._laborCostYTD = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LaborCostYTD", 0)
        Me._prev_LaborCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Prev_LaborCost", 0)
        Me._cashOverUnderYTD = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CashOverUnderYTD", 0)
        Me._monthNo = DataHelper.TryGetValueFromReader(Of Int32)(reader, "MonthNo", 0)
        Me._breadCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "BreadCost", 0)
        Me._foodCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "FoodCost", 0)
        Me._sidesCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SidesCost", 0)
        Me._paperCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PaperCost", 0)
        Me._produceCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ProduceCost", 0)
        Me._beverageCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "BeverageCost", 0)
        Me._cateringCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CateringCost", 0)
        Me._cOGSSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "COGSSales", 0)
        Me._adjustedSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AdjustedSales", 0)
        Me._previousYearAdjustedSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PreviousYearAdjustedSales", 0)
        Me._royaltySales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "RoyaltySales", 0)
        Me._previousYearRoyaltySales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PreviousYearRoyaltySales", 0)
        Me._weekNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "WeekNumber", Nothing)
        ' With closeAfterRead False the reader stays open on this row, and the caller advances or
        ' closes it.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' The keys expected here are the same names that Items produces.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Reads the same 28 keys that Items writes, name for name, so passing another record's
        ' Items feeds this constructor every stored value. Derived figures such as Variance are
        ' not keys; they are recomputed from the fields.
        Me._entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", 0)
        Me._endDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", New DateTime())
        Me._total_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Total_Sales", 0)
        Me._prev_Total_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Prev_Total_Sales", 0)
        Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", Nothing)
        Me._periodNo = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "PeriodNo", 0)
        Me._fiscalYear = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", Nothing)
        Me._prev_FiscalYear = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Prev_FiscalYear", Nothing)
        Me._currencyCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CurrencyCode", Nothing)
        Me._reportingRate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ReportingRate", 0)
        Me._symbol = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Symbol", Nothing)
        Me._laborCostYTD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LaborCostYTD", 0)
        Me._prev_LaborCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Prev_LaborCost", 0)
        Me._cashOverUnderYTD = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashOverUnderYTD", 0)
        Me._monthNo = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "MonthNo", 0)
        Me._breadCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BreadCost", 0)
        Me._foodCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FoodCost", 0)
        Me._sidesCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SidesCost", 0)
        Me._paperCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PaperCost", 0)
        Me._produceCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ProduceCost", 0)
        Me._beverageCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BeverageCost", 0)
        Me._cateringCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CateringCost", 0)
        Me._cOGSSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "COGSSales", 0)
        Me._adjustedSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AdjustedSales", 0)
        Me._previousYearAdjustedSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PreviousYearAdjustedSales", 0)
        Me._royaltySales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "RoyaltySales", 0)
        Me._previousYearRoyaltySales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PreviousYearRoyaltySales", 0)
        Me._weekNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WeekNumber", Nothing)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Overridable, but the constructors write _entityID directly and never call this property, so
    ''' an override does not run while a record is loaded.
    ''' </summary>
    Public Overridable Property EntityID() As Int64
        Get
            Return Me._entityID
        End Get
        Set(ByVal Value As Int64)
            ' For a value type, CObj boxes the value, and a boxed value is never Nothing, so only
            ' the Equals test decides here. Assigning the current value raises no PropertyChanged
            ' and keeps the cached Items dictionary. The same holds for every numeric and date
            ' setter below.
            If (CObj(Me._entityID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._entityID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._entityID) Is Nothing) Then
                ' The field is written before the cache is cleared and before the event fires. So
                ' any handler run by the event sees the new value both in the property and in a
                ' rebuilt Items.
                Me._entityID = Value
                ' Clearing the cache makes the next Items read rebuild from the fields. Every
                ' setter does this, so a new property must do it too or Items will hold the old
                ' value.
                _items = Nothing
                ' The name is a literal string. Renaming the property without changing it leaves
                ' listeners waiting on the old name.
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hides the backing field in the debugger so each value appears once, under its property. The
    ''' same attribute is on every field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityID As Int64
    ''' <summary>
    ''' DateTime.Equals compares ticks and ignores Kind. So setting a Utc date with the same ticks
    ''' as a stored Local one raises no event, and the field keeps the old Kind.
    ''' </summary>
    Public Overridable Property EndDate() As DateTime
        Get
            Return Me._endDate
        End Get
        Set(ByVal Value As DateTime)
            If (CObj(Me._endDate) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._endDate.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._endDate) Is Nothing) Then
                Me._endDate = Value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _endDate As DateTime
    ''' <summary>
    ''' Decimal.Equals compares value, not scale. Setting 1.00 over a stored 1.0 counts as no
    ''' change, so the field keeps 1.0 and no event fires.
    ''' </summary>
    Public Overridable Property Total_Sales() As Decimal
        Get
            Return Me._total_Sales
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._total_Sales) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._total_Sales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._total_Sales) Is Nothing) Then
                Me._total_Sales = Value
                _items = Nothing
                OnPropertyChanged("Total_Sales")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _total_Sales As Decimal
    ''' <summary>
    ''' Both this property and LastYearSales read _prev_Total_Sales, but only "Prev_Total_Sales" is
    ''' announced on change.
    ''' </summary>
    Public Overridable Property Prev_Total_Sales() As Decimal
        Get
            Return Me._prev_Total_Sales
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._prev_Total_Sales) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._prev_Total_Sales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._prev_Total_Sales) Is Nothing) Then
                Me._prev_Total_Sales = Value
                _items = Nothing
                OnPropertyChanged("Prev_Total_Sales")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _prev_Total_Sales As Decimal
    Public Overridable Property Entity() As String
        Get
            Return Me._entity
        End Get
        Set(ByVal Value As String)
            ' String setters use String.Equals, which is ordinal and case sensitive, so "abc"
            ' replacing "ABC" counts as a change. Nothing replacing Nothing is no change, while
            ' Nothing to text, or text to Nothing, is a change.
            If (Me._entity Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not Me._entity.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._entity Is Nothing) Then
                Me._entity = Value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entity As String
    ''' <summary>
    ''' PeriodNo takes any Int32, including 0 and negatives. The setter checks only whether the
    ''' value differs.
    ''' </summary>
    Public Overridable Property PeriodNo() As Int32
        Get
            Return Me._periodNo
        End Get
        Set(ByVal Value As Int32)
            If (CObj(Me._periodNo) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._periodNo.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._periodNo) Is Nothing) Then
                Me._periodNo = Value
                _items = Nothing
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _periodNo As Int32
    ''' <summary>
    ''' The comparison is ordinal, so a value with a trailing space differs from the same value
    ''' without it, and setting it raises PropertyChanged.
    ''' </summary>
    Public Overridable Property FiscalYear() As String
        Get
            Return Me._fiscalYear
        End Get
        Set(ByVal Value As String)
            If (Me._fiscalYear Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not Me._fiscalYear.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._fiscalYear Is Nothing) Then
                Me._fiscalYear = Value
                _items = Nothing
                OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _fiscalYear As String
    Public Overridable Property Prev_FiscalYear() As String
        Get
            Return Me._prev_FiscalYear
        End Get
        Set(ByVal Value As String)
            If (Me._prev_FiscalYear Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not Me._prev_FiscalYear.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._prev_FiscalYear Is Nothing) Then
                Me._prev_FiscalYear = Value
                _items = Nothing
                OnPropertyChanged("Prev_FiscalYear")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _prev_FiscalYear As String
    Public Overridable Property CurrencyCode() As String
        Get
            Return Me._currencyCode
        End Get
        Set(ByVal Value As String)
            If (Me._currencyCode Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not Me._currencyCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._currencyCode Is Nothing) Then
                Me._currencyCode = Value
                _items = Nothing
                OnPropertyChanged("CurrencyCode")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _currencyCode As String
    ''' <summary>
    ''' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. So setting NaN twice
    ''' raises one event, and setting -0.0 over 0.0 raises none.
    ''' </summary>
    Public Overridable Property ReportingRate() As Double
        Get
            Return Me._reportingRate
        End Get
        Set(ByVal Value As Double)
            If (CObj(Me._reportingRate) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._reportingRate.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._reportingRate) Is Nothing) Then
                Me._reportingRate = Value
                _items = Nothing
                OnPropertyChanged("ReportingRate")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _reportingRate As Double
    Public Overridable Property Symbol() As String
        Get
            Return Me._symbol
        End Get
        Set(ByVal Value As String)
            If (Me._symbol Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not Me._symbol.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._symbol Is Nothing) Then
                Me._symbol = Value
                _items = Nothing
                OnPropertyChanged("Symbol")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _symbol As String
    ''' <summary>
    ''' LaborPercentSales divides this by AdjustedSales. A change here announces "LaborCostYTD"
    ''' only, not "LaborPercentSales".
    ''' </summary>
    Public Overridable Property LaborCostYTD() As Decimal
        Get
            Return Me._laborCostYTD
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._laborCostYTD) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._laborCostYTD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._laborCostYTD) Is Nothing) Then
                Me._laborCostYTD = Value
                _items = Nothing
                OnPropertyChanged("LaborCostYTD")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _laborCostYTD As Decimal
    ''' <summary>
    ''' Prev_LaborPercentSales is the only derived figure that reads this value.
    ''' </summary>
    Public Overridable Property Prev_LaborCost() As Decimal
        Get
            Return Me._prev_LaborCost
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._prev_LaborCost) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._prev_LaborCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._prev_LaborCost) Is Nothing) Then
                Me._prev_LaborCost = Value
                _items = Nothing
                OnPropertyChanged("Prev_LaborCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _prev_LaborCost As Decimal
    ''' <summary>
    ''' No derived property reads CashOverUnderYTD. It is loaded by every constructor that reads a
    ''' source, the DataRow one included.
    ''' </summary>
    Public Overridable Property CashOverUnderYTD() As Decimal
        Get
            Return Me._cashOverUnderYTD
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._cashOverUnderYTD) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._cashOverUnderYTD.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._cashOverUnderYTD) Is Nothing) Then
                Me._cashOverUnderYTD = Value
                _items = Nothing
                OnPropertyChanged("CashOverUnderYTD")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _cashOverUnderYTD As Decimal
    ''' <summary>
    ''' MonthNo is stored as given, so 0 or 13 is kept. Only a differing value raises the event.
    ''' </summary>
    Public Overridable Property MonthNo() As Int32
        Get
            Return Me._monthNo
        End Get
        Set(ByVal Value As Int32)
            If (CObj(Me._monthNo) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._monthNo.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._monthNo) Is Nothing) Then
                Me._monthNo = Value
                _items = Nothing
                OnPropertyChanged("MonthNo")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _monthNo As Int32
    ''' <summary>
    ''' Each cost setter from here on moves only its own fraction. BreadCost going from 300 to 400
    ''' with AdjustedSales 10000 moves BreadPercent from 0.03 to 0.04 and changes no other figure.
    ''' </summary>
    Public Overridable Property BreadCost() As Decimal
        Get
            Return Me._breadCost
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._breadCost) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._breadCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._breadCost) Is Nothing) Then
                Me._breadCost = Value
                _items = Nothing
                OnPropertyChanged("BreadCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _breadCost As Decimal
    Public Overridable Property FoodCost() As Decimal
        Get
            Return Me._foodCost
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._foodCost) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._foodCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._foodCost) Is Nothing) Then
                Me._foodCost = Value
                _items = Nothing
                OnPropertyChanged("FoodCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _foodCost As Decimal
    Public Overridable Property SidesCost() As Decimal
        Get
            Return Me._sidesCost
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._sidesCost) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._sidesCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._sidesCost) Is Nothing) Then
                Me._sidesCost = Value
                _items = Nothing
                OnPropertyChanged("SidesCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sidesCost As Decimal
    Public Overridable Property PaperCost() As Decimal
        Get
            Return Me._paperCost
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._paperCost) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._paperCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._paperCost) Is Nothing) Then
                Me._paperCost = Value
                _items = Nothing
                OnPropertyChanged("PaperCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _paperCost As Decimal
    Public Overridable Property ProduceCost() As Decimal
        Get
            Return Me._produceCost
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._produceCost) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._produceCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._produceCost) Is Nothing) Then
                Me._produceCost = Value
                _items = Nothing
                OnPropertyChanged("ProduceCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _produceCost As Decimal
    Public Overridable Property BeverageCost() As Decimal
        Get
            Return Me._beverageCost
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._beverageCost) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._beverageCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._beverageCost) Is Nothing) Then
                Me._beverageCost = Value
                _items = Nothing
                OnPropertyChanged("BeverageCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _beverageCost As Decimal
    Public Overridable Property CateringCost() As Decimal
        Get
            Return Me._cateringCost
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._cateringCost) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._cateringCost.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._cateringCost) Is Nothing) Then
                Me._cateringCost = Value
                _items = Nothing
                OnPropertyChanged("CateringCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _cateringCost As Decimal
    ''' <summary>
    ''' COGSPercentSales is the only derived figure that reads COGSSales.
    ''' </summary>
    Public Overridable Property COGSSales() As Decimal
        Get
            Return Me._cOGSSales
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._cOGSSales) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._cOGSSales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._cOGSSales) Is Nothing) Then
                Me._cOGSSales = Value
                _items = Nothing
                OnPropertyChanged("COGSSales")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _cOGSSales As Decimal
    ''' <summary>
    ''' This value is the divisor for nine fractions and a term of Variance, so one change here
    ''' moves ten derived figures. PropertyChanged still names only "AdjustedSales".
    ''' </summary>
    Public Overridable Property AdjustedSales() As Decimal
        Get
            Return Me._adjustedSales
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._adjustedSales) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._adjustedSales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._adjustedSales) Is Nothing) Then
                Me._adjustedSales = Value
                _items = Nothing
                OnPropertyChanged("AdjustedSales")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _adjustedSales As Decimal
    ''' <summary>
    ''' Variance and Prev_LaborPercentSales both divide by this value. Setting it to 0 makes both
    ''' return 0 on their next read.
    ''' </summary>
    Public Overridable Property PreviousYearAdjustedSales() As Decimal
        Get
            Return Me._previousYearAdjustedSales
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._previousYearAdjustedSales) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._previousYearAdjustedSales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._previousYearAdjustedSales) Is Nothing) Then
                Me._previousYearAdjustedSales = Value
                _items = Nothing
                OnPropertyChanged("PreviousYearAdjustedSales")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _previousYearAdjustedSales As Decimal
    ''' <summary>
    ''' No derived property in this class reads RoyaltySales.
    ''' </summary>
    Public Overridable Property RoyaltySales() As Decimal
        Get
            Return Me._royaltySales
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._royaltySales) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._royaltySales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._royaltySales) Is Nothing) Then
                Me._royaltySales = Value
                _items = Nothing
                OnPropertyChanged("RoyaltySales")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _royaltySales As Decimal
    Public Overridable Property PreviousYearRoyaltySales() As Decimal
        Get
            Return Me._previousYearRoyaltySales
        End Get
        Set(ByVal Value As Decimal)
            If (CObj(Me._previousYearRoyaltySales) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not Me._previousYearRoyaltySales.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._previousYearRoyaltySales) Is Nothing) Then
                Me._previousYearRoyaltySales = Value
                _items = Nothing
                OnPropertyChanged("PreviousYearRoyaltySales")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _previousYearRoyaltySales As Decimal
    ''' <summary>
    ''' The DataRow constructor stores "" here, while the others store Nothing. Ordinal comparison
    ''' treats these as different, so setting "" on a reader-built record raises PropertyChanged.
    ''' </summary>
    Public Overridable Property WeekNumber() As String
        Get
            Return Me._weekNumber
        End Get
        Set(ByVal Value As String)
            If (Me._weekNumber Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not Me._weekNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._weekNumber Is Nothing) Then
                Me._weekNumber = Value
                _items = Nothing
                OnPropertyChanged("WeekNumber")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _weekNumber As String
#End Region

#Region "EntityBase Props and Methods"
    ''' <summary>
    ''' XmlSerializer cannot serialize a Dictionary, and every entry already appears as its own
    ''' property. Keeping Items out leaves the XML with one copy of each value.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Items is built lazily from the fields. Constructors write the fields directly and
            ' need no reset, because _items starts as Nothing. Only the property setters clear it.
            ' The keys are the same names that New(IDictionary) looks up.
            If _items Is Nothing Then
                ' A rebuild creates a new dictionary instead of editing the old one. A caller
                ' still holding the earlier Items keeps a snapshot that no later setter updates.
                _items = New Collections.Generic.Dictionary(Of String, Object)
                ' Dictionary.Add throws ArgumentException on a repeated key, so every key in this
                ' block must be distinct. A new field needs its own new key here.
                _items.Add("EntityID", Me._entityID)
                ' Value-type fields are boxed into the dictionary as copies, so changing an entry
                ' never changes the field or the property behind it.
                _items.Add("EndDate", Me._endDate)
                _items.Add("Total_Sales", Me._total_Sales)
                _items.Add("Prev_Total_Sales", Me._prev_Total_Sales)
                ' String entries may hold Nothing. The dictionary accepts null values and refuses
                ' only null keys.
                _items.Add("Entity", Me._entity)
                _items.Add("PeriodNo", Me._periodNo)
                _items.Add("FiscalYear", Me._fiscalYear)
                _items.Add("Prev_FiscalYear", Me._prev_FiscalYear)
                _items.Add("CurrencyCode", Me._currencyCode)
                _items.Add("ReportingRate", Me._reportingRate)
                _items.Add("Symbol", Me._symbol)
                _items.Add("LaborCostYTD", Me._laborCostYTD)
                _items.Add("Prev_LaborCost", Me._prev_LaborCost)
                _items.Add("CashOverUnderYTD", Me._cashOverUnderYTD)
                _items.Add("MonthNo", Me._monthNo)
                _items.Add("BreadCost", Me._breadCost)
                _items.Add("FoodCost", Me._foodCost)
                _items.Add("SidesCost", Me._sidesCost)
                _items.Add("PaperCost", Me._paperCost)
                _items.Add("ProduceCost", Me._produceCost)
                _items.Add("BeverageCost", Me._beverageCost)
                _items.Add("CateringCost", Me._cateringCost)
                _items.Add("COGSSales", Me._cOGSSales)
                _items.Add("AdjustedSales", Me._adjustedSales)
                _items.Add("PreviousYearAdjustedSales", Me._previousYearAdjustedSales)
                _items.Add("RoyaltySales", Me._royaltySales)
                _items.Add("PreviousYearRoyaltySales", Me._previousYearRoyaltySales)
                ' WeekNumber is added last here, as it is in PropertyInformation, so the two
                ' sequences line up entry for entry.
                _items.Add("WeekNumber", Me._weekNumber)
            End If
            ' The cached instance itself is returned. A caller that changes this dictionary
            ' changes what later reads see, until a setter clears the cache.
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' The class is marked Serializable, so binary serialization includes this private field, and a
    ''' cache built before serializing travels with the object.
    ''' </summary>
    Private _items As Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Empty returns the same reference on every call. A reference comparison with Empty therefore
    ''' tells whether a record is that shared instance, not whether its values are all defaults.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WeeklySalesYTD
        Get
            ' One shared instance serves every caller. Its properties stay settable, so a change
            ' made through Empty is seen by everyone who reads it afterwards.
            If _empty Is Nothing Then
                ' Built through the parameterless constructor, so its fields already hold the type
                ' defaults before the With block runs.
                Dim emptyInstance As New WeeklySalesYTD
                With emptyInstance
                    ' Assigning Nothing gives each value type its default: zero for numbers and
                    ' DateTime.MinValue for EndDate. These already equal the fields of a fresh
                    ' instance, and the strings are already Nothing. So the setters see no change
                    ' here and raise no events.
                    .EntityID = Nothing
                    .EndDate = Nothing
                    .Total_Sales = Nothing
                    .Prev_Total_Sales = Nothing
                    .Entity = Nothing
                    .PeriodNo = Nothing
                    .FiscalYear = Nothing
                    .Prev_FiscalYear = Nothing
                    .CurrencyCode = Nothing
                    .ReportingRate = Nothing
                    .Symbol = Nothing
                    .LaborCostYTD = Nothing
                    .Prev_LaborCost = Nothing
                    .CashOverUnderYTD = Nothing
                    .MonthNo = Nothing
                    .BreadCost = Nothing
                    .FoodCost = Nothing
                    .SidesCost = Nothing
                    .PaperCost = Nothing
                    .ProduceCost = Nothing
                    .BeverageCost = Nothing
                    .CateringCost = Nothing
                    .COGSSales = Nothing
                    .AdjustedSales = Nothing
                    .PreviousYearAdjustedSales = Nothing
                    .RoyaltySales = Nothing
                    .PreviousYearRoyaltySales = Nothing
                    .WeekNumber = Nothing
                End With
                ' Stored only after the With block finishes. Later calls find _empty set and
                ' return it without building again.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As WeeklySalesYTD

#End Region

#Region "Methods"
    ''' <summary>
    ''' Lists the stored properties in the same order as Items and leaves out the derived read-only
    ''' ones. Type.GetProperty returns Nothing for a name that does not exist. So when a property is
    ''' renamed, its string here must be renamed as well.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on each call, so a caller can add or remove entries without
        ' affecting other callers.
        Dim _propertyInfo As New PropertyInfoCollection
        Dim _type As Type = GetType(WeeklySalesYTD)
        _propertyInfo.Add(_type.GetProperty("EntityID"))
        _propertyInfo.Add(_type.GetProperty("EndDate"))
        _propertyInfo.Add(_type.GetProperty("Total_Sales"))
        _propertyInfo.Add(_type.GetProperty("Prev_Total_Sales"))
        _propertyInfo.Add(_type.GetProperty("Entity"))
        _propertyInfo.Add(_type.GetProperty("PeriodNo"))
        _propertyInfo.Add(_type.GetProperty("FiscalYear"))
        _propertyInfo.Add(_type.GetProperty("Prev_FiscalYear"))
        _propertyInfo.Add(_type.GetProperty("CurrencyCode"))
        _propertyInfo.Add(_type.GetProperty("ReportingRate"))
        _propertyInfo.Add(_type.GetProperty("Symbol"))
        _propertyInfo.Add(_type.GetProperty("LaborCostYTD"))
        _propertyInfo.Add(_type.GetProperty("Prev_LaborCost"))
        _propertyInfo.Add(_type.GetProperty("CashOverUnderYTD"))
        _propertyInfo.Add(_type.GetProperty("MonthNo"))
        _propertyInfo.Add(_type.GetProperty("BreadCost"))
        _propertyInfo.Add(_type.GetProperty("FoodCost"))
        _propertyInfo.Add(_type.GetProperty("SidesCost"))
        _propertyInfo.Add(_type.GetProperty("PaperCost"))
        _propertyInfo.Add(_type.GetProperty("ProduceCost"))
        _propertyInfo.Add(_type.GetProperty("BeverageCost"))
        _propertyInfo.Add(_type.GetProperty("CateringCost"))
        _propertyInfo.Add(_type.GetProperty("COGSSales"))
        _propertyInfo.Add(_type.GetProperty("AdjustedSales"))
        _propertyInfo.Add(_type.GetProperty("PreviousYearAdjustedSales"))
        _propertyInfo.Add(_type.GetProperty("RoyaltySales"))
        _propertyInfo.Add(_type.GetProperty("PreviousYearRoyaltySales"))
        _propertyInfo.Add(_type.GetProperty("WeekNumber"))
        Return _propertyInfo
    End Function

    ''' <summary>
    ''' Readers share the type's property list. A column added to the reader constructor needs a
    ''' matching entry in PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Delegates to PropertyInformation, so each call again builds a fresh collection by
        ' reflection. A caller that handles many rows can keep one result instead of calling this
        ' for every row.
        Return PropertyInformation()
    End Function


#End Region

End Class

#End Region
End Namespace
