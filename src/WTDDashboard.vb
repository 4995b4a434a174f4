''' <summary>
''' Carries one row of dashboard figures for an entity as plain settable properties: sales,
''' last-year sales, labour cost, promos, voids, cash over/under and dates. The DataRow constructor
''' fills them from named columns, while the parameterless constructor leaves every field at its
''' type default. SalesComp and LabourPercentage are computed on each read from the stored amounts
''' and return 0 instead of dividing by zero. ShowDetails and FormatDate are never set by the row
''' constructor, so they hold only what callers assign.
''' </summary>
Public Class WTDDashboard
    Sub New()
    End Sub

    Private _entityID As Int64
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Int64)
            _entityID = Value
        End Set
    End Property

    Private _entityName As String
    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal Value As String)
            _entityName = Value
        End Set
    End Property

    Private _wtdSales As Decimal
    ''' <summary>
    ''' Loaded from the same SalesCurrent column as SalesCurrent, so after row construction the two
    ''' are equal until one is reassigned.
    ''' </summary>
    Public Overridable Property WTDSales() As Decimal
        Get
            Return _wtdSales
        End Get
        Set(ByVal Value As Decimal)
            _wtdSales = Value
        End Set
    End Property

    Private _date As DateTime
    Public Overridable Property [Date]() As DateTime
        Get
            Return _date
        End Get
        Set(ByVal Value As DateTime)
            _date = Value
        End Set
    End Property

    Private _lastUpdate As DateTime
    ''' <summary>
    ''' Backed by _lastUpdate, which the row constructor fills from the LiveLinkLastSale measure.
    ''' </summary>
    Public Overridable Property LastSale() As DateTime
        Get
            Return _lastUpdate
        End Get
        Set(ByVal Value As DateTime)
            _lastUpdate = Value
        End Set
    End Property

    Private _salesCurrent As Decimal
    Public Overridable Property SalesCurrent() As Decimal
        Get
            Return _salesCurrent
        End Get
        Set(ByVal Value As Decimal)
            _salesCurrent = Value
        End Set
    End Property

    Private _grossSalesCurrent As Decimal
    Public Overridable Property GrossSalesCurrent() As Decimal
        Get
            Return _grossSalesCurrent
        End Get
        Set(ByVal Value As Decimal)
            _grossSalesCurrent = Value
        End Set
    End Property

    Private _salesLastYear As Decimal
    Public Overridable Property SalesLastYear() As Decimal
        Get
            Return _salesLastYear
        End Get
        Set(ByVal Value As Decimal)
            _salesLastYear = Value
        End Set
    End Property

    Private _labourCost As Decimal
    Public Overridable Property LabourCost() As Decimal
        Get
            Return _labourCost
        End Get
        Set(ByVal Value As Decimal)
            _labourCost = Value
        End Set
    End Property

    Private _cashOverUnder As Decimal
    Public Overridable Property CashOverUnder() As Decimal
        Get
            Return _cashOverUnder
        End Get
        Set(ByVal Value As Decimal)
            _cashOverUnder = Value
        End Set
    End Property

    Private _promos As Decimal
    Public Overridable Property Promos() As Decimal
        Get
            Return _promos
        End Get
        Set(ByVal Value As Decimal)
            _promos = Value
        End Set
    End Property

    Private _voids As Decimal
    Public Overridable Property Voids() As Decimal
        Get
            Return _voids
        End Get
        Set(ByVal Value As Decimal)
            _voids = Value
        End Set
    End Property

    Private _weekOfDay As String
    ''' <summary>
    ''' The row constructor fills this from the DayOfWeek column.
    ''' </summary>
    Public Overridable Property WeekOfDay() As String
        Get
            Return _weekOfDay
        End Get
        Set(ByVal Value As String)
            _weekOfDay = Value
        End Set
    End Property

    Private _showDetails As Boolean
    Public Overridable Property ShowDetails() As Boolean
        Get
            Return _showDetails
        End Get
        Set(ByVal Value As Boolean)
            _showDetails = Value
        End Set
    End Property

    Private _weekNumber As String
    Public Overridable Property WeekNumber() As String
        Get
            Return _weekNumber
        End Get
        Set(ByVal Value As String)
            _weekNumber = Value
        End Set
    End Property

    Public ReadOnly Property SalesComp() As Double
        Get
            ' Gives the year-over-year change as a fraction: current 110 against last year 100
            ' gives (110 - 100) / 100 = 0.1. A zero last-year figure returns 0, because Decimal
            ' division by zero would throw.
            If Me.SalesLastYear = 0 Then
                Return 0
            End If
            Return CDbl((Me.SalesCurrent - Me.SalesLastYear) / Me.SalesLastYear)
        End Get
    End Property

    Private _formatDate As String
    Public Overridable Property FormatDate() As String
        Get
            Return _formatDate
        End Get
        Set(ByVal Value As String)
            _formatDate = Value
        End Set
    End Property

    Private _royaltySales As Decimal
    ''' <summary>
    ''' Filled from the Sales column, which is a different column from the SalesCurrent column
    ''' behind SalesCurrent and WTDSales.
    ''' </summary>
    Public Overridable Property RoyaltySales() As Decimal
        Get
            Return _royaltySales
        End Get
        Set(ByVal Value As Decimal)
            _royaltySales = Value
        End Set
    End Property

    Public ReadOnly Property LabourPercentage() As Double
        Get
            ' Gives labour cost as a fraction of gross sales; for example, 250 over 1000 gives
            ' 0.25. Zero gross sales returns 0, because the Decimal division would otherwise
            ' throw.
            If Me.GrossSalesCurrent = 0 Then
                Return 0
            End If
            Return CDbl(Me.LabourCost / Me.GrossSalesCurrent)
        End Get
    End Property

    ''' <summary>
    ''' Column keys mix bracketed measure names with plain names, and each must match the row's
    ''' column name exactly. Text columns are given an empty-string default, amounts 0D and dates
    ''' DateTime.MinValue.
    ''' </summary>
    Sub New(ByVal row As DataRow)
        _date = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "[Measures].[TradingDate]", DateTime.MinValue)
        _weekOfDay = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "DayOfWeek", "")
        _entityName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "[Measures].[EntityName]", "")
        _weekNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "WeekNumber", "")
        _salesLastYear = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "LYSales", 0D)
        _salesCurrent = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "SalesCurrent", 0D)
        _promos = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Promos", 0D)
        _voids = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Voids", 0D)
        _cashOverUnder = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "CashOverUnder", 0D)
        _royaltySales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Sales", 0D)
        _wtdSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "SalesCurrent", 0D)
        _lastUpdate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "[Measures].[LiveLinkLastSale]", DateTime.MinValue)
        _labourCost = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "LabourCost", 0D)
        ' GrossSales is the divisor for LabourPercentage, so when this value is zero that
        ' percentage reads as 0.
        _grossSalesCurrent = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "[Measures].[GrossSales]", 0D)
    End Sub
End Class
