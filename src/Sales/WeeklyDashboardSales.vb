' Holds one row of weekly sales figures for a dashboard and derives ratios from them on each read.
' The stored figures are current-week gross and net sales, transaction count, average ticket,
' target, budget and forecast, plus last-week and last-year comparison values. Instances are
' filled by one of three constructors (explicit arguments, a DataRow, or an IDictionary) or
' through the property setters, which call OnPropertyChanged only when the value actually changes.
' Every setter also clears the cached Items dictionary, so the next read of Items rebuilds a
' name-to-value snapshot of the stored fields. The shared Empty instance, Items and
' PropertyInformation all use the same 21 stored property names that the constructors read as
' column or key names.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utility
Imports RENVATEC.Utilities

Namespace Sales
    ''' <summary>
    ''' Entity with 21 stored values and 14 read-only ratios; the ratios are never cached and are
    ''' recalculated from the current fields on every read.
    ''' </summary>
    <Serializable()> Public Class WeeklyDashboardSales
        Inherits EntityBase

#Region " Calculated Properties "

        ''' <summary>
        ''' Fractional change of current gross sales against last week's, returned as a Double
        ''' rather than a percentage: GrossSales 1100 with SalesLW 1000 gives 100 / 1000 = 0.1, and
        ''' 900 against 1000 gives -0.1.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLW() As Double
            Get
                ' The zero check is needed because Decimal division by zero throws
                ' DivideByZeroException; a missing baseline therefore reports 0, the same value as
                ' an unchanged week, while negative baselines are divided as they are.
                If Me.SalesLW = 0 Then
                    Return 0
                Else
                    Return (Me.GrossSales - Me.SalesLW) / Me.SalesLW
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same calculation against last year's gross sales: GrossSales 1500 with SalesLY 1200
        ''' gives 300 / 1200 = 0.25.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLY() As Double
            Get
                If Me.SalesLY = 0 Then
                    Return 0
                Else
                    Return (Me.GrossSales - Me.SalesLY) / Me.SalesLY
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net-sales counterpart of VarianceSalesLW, comparing NetSales with SalesLWNet so both
        ''' sides of the ratio are net figures.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLWNet() As Double
            Get
                If Me.SalesLWNet = 0 Then
                    Return 0
                Else
                    Return (Me.NetSales - Me.SalesLWNet) / Me.SalesLWNet
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net sales against last year's net sales: NetSales 800 with SalesLYNet 1000 gives -200 /
        ''' 1000 = -0.2.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLYNet() As Double
            Get
                If Me.SalesLYNet = 0 Then
                    Return 0
                Else
                    Return (Me.NetSales - Me.SalesLYNet) / Me.SalesLYNet
                End If
            End Get
        End Property

        ''' <summary>
        ''' TransactionCount is a Long while TransLW is a Decimal, so the subtraction and division
        ''' run in Decimal before the result widens to Double: 120 transactions against 100 gives
        ''' 0.2.
        ''' </summary>
        Public ReadOnly Property VarianceTransactionLW() As Double
            Get
                If Me.TransLW = 0 Then
                    Return 0
                Else
                    Return (Me.TransactionCount - Me.TransLW) / Me.TransLW
                End If
            End Get
        End Property

        ''' <summary>
        ''' Year-on-year transaction change; when TransLY is 0 the guard returns 0 even if
        ''' TransactionCount is positive.
        ''' </summary>
        Public ReadOnly Property VarianceTransactionLY() As Double
            Get
                If Me.TransLY = 0 Then
                    Return 0
                Else
                    Return (Me.TransactionCount - Me.TransLY) / Me.TransLY
                End If
            End Get
        End Property

        ''' <summary>
        ''' Compares the stored AvgTicket with TicketLW, neither of which is recomputed here from
        ''' sales and counts, so the result depends only on what was loaded into those two fields:
        ''' 55 against 50 gives 0.1.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketLW() As Double
            Get
                If Me.TicketLW = 0 Then
                    Return 0
                Else
                    Return (Me.AvgTicket - Me.TicketLW) / Me.TicketLW
                End If
            End Get
        End Property

        ''' <summary>
        ''' Year-on-year average ticket change: AvgTicket 45 against TicketLY 50 gives -5 / 50 =
        ''' -0.1.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketLY() As Double
            Get
                If Me.TicketLY = 0 Then
                    Return 0
                Else
                    Return (Me.AvgTicket - Me.TicketLY) / Me.TicketLY
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net-based average ticket against last week's net-based value, read from AvgTicketNet and
        ''' TicketLWNet.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketLWNet() As Double
            Get
                If Me.TicketLWNet = 0 Then
                    Return 0
                Else
                    Return (Me.AvgTicketNet - Me.TicketLWNet) / Me.TicketLWNet
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net-based average ticket against last year's; a zero TicketLYNet yields 0 rather than an
        ''' exception.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketLYNet() As Double
            Get
                If Me.TicketLYNet = 0 Then
                    Return 0
                Else
                    Return (Me.AvgTicketNet - Me.TicketLYNet) / Me.TicketLYNet
                End If
            End Get
        End Property

        ''' <summary>
        ''' Share of the target already reached in gross sales: GrossSales 4000 against Target 5000
        ''' gives 0.8, and beating the target gives values above 1; a zero Target returns 0.
        ''' </summary>
        Public ReadOnly Property TargetAchieved() As Double
            Get
                If Me.Target = 0 Then
                    Return 0
                Else
                    Return Me.GrossSales / Me.Target
                End If
            End Get
        End Property

        ''' <summary>
        ''' Share of the target still to go, mathematically 1 minus TargetAchieved whenever Target
        ''' is non-zero: Target 5000 with GrossSales 4000 gives 0.2, and GrossSales 6000 gives -0.2
        ''' once the target is passed.
        ''' </summary>
        Public ReadOnly Property TargetRemaining() As Double
            Get
                If Me.Target = 0 Then
                    Return 0
                Else
                    Return (Me.Target - Me.GrossSales) / Me.Target
                End If
            End Get
        End Property


        ''' <summary>
        ''' This is really money in the bank. Target - NetSales
        ''' </summary>
        Public ReadOnly Property TargetRemainingNet() As Double
            Get
                ' The difference is divided by Target, so the result is a fraction of target
                ' rather than an amount: Target 5000 with NetSales 3500 gives 1500 / 5000 = 0.3,
                ' while TargetRemaining on the same row uses GrossSales instead.
                If Me.Target = 0 Then
                    Return 0
                Else
                    Return (Me.Target - Me.NetSales) / Me.Target
                End If
            End Get
        End Property

        ''' <summary>
        ''' Evaluates the same expression with the same zero guard as TargetAchieved, so the two
        ''' always return equal values.
        ''' </summary>
        Public ReadOnly Property SalesVsTarget() As Double
            Get
                If Me.Target = 0 Then
                    Return 0
                Else
                    Return Me.GrossSales / Me.Target
                End If
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Represents the text to be displayed on the RowHeading Column value of Gross Sales
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _rowHeading As String
        ''' <summary>
        ''' Row label text; its setter compares with String.Equals, which is ordinal and
        ''' case-sensitive, so changing "Total" to "TOTAL" counts as a change and triggers a
        ''' notification.
        ''' </summary>
        Public Overridable Property RowHeading() As String
            Get
                Return _rowHeading
            End Get
            Set(ByVal value As String)
                ' AndAlso binds tighter than OrElse, so the test reads as (old Nothing and new
                ' set) or (new set and different from old) or (new Nothing and old set); Equals
                ' runs only when both strings are set, so it is never called on Nothing, and
                ' assigning Nothing over Nothing or an equal string does nothing.
                If _rowHeading Is Nothing AndAlso value IsNot Nothing OrElse ((value IsNot Nothing) AndAlso (Not _rowHeading.Equals(value)) OrElse (value Is Nothing) AndAlso (_rowHeading IsNot Nothing)) Then
                    _rowHeading = value
                    ' Clearing the cache keeps Items from serving the old heading; the field is
                    ' written before OnPropertyChanged, so anything it triggers that reads
                    ' RowHeading or Items sees the new value.
                    _items = Nothing
                    OnPropertyChanged("RowHeading")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current week (Sun - Sat) Gross Sales (Services & SaleItems) PLUS Giftertificates
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _grossSales As Decimal = 0
        Public Overridable Property GrossSales() As Decimal
            Get
                Return _grossSales
            End Get
            Set(ByVal value As Decimal)
                ' Boxing a Decimal with CObj never yields Nothing, so the first and last clauses
                ' are always False and the test reduces to Not _grossSales.Equals(value);
                ' Decimal.Equals compares numeric value, so setting 100.00 over 100 counts as no
                ' change.
                If CObj(_grossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _grossSales.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_grossSales) IsNot Nothing)) Then
                    _grossSales = value
                    ' Every stored-value setter resets _items like this; a property added to Items
                    ' needs the same reset, or Items keeps returning its old value.
                    _items = Nothing
                    OnPropertyChanged("GrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current week (Sun - Sat) Gross Sales (Services & Sale Items) MINUS Returns MINUS Giftertifites
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _netSales As Decimal = 0
        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                ' Same boxed-value pattern as GrossSales: only a numerically different value
                ' updates the field, clears the cache and notifies.
                If CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _netSales.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_netSales) IsNot Nothing)) Then
                    _netSales = value
                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current week (Sun - Sat) Pay In Transaction Count
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _transactionCount As Long = 0
        ''' <summary>
        ''' The current count is a Long, whereas the last-week and last-year counts it is compared
        ''' with are stored as Decimal.
        ''' </summary>
        Public Overridable Property TransactionCount() As Long
            Get
                Return _transactionCount
            End Get
            Set(ByVal value As Long)
                ' Long.Equals compares exactly, so assigning the count it already holds raises no
                ' notification.
                If CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _transactionCount.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_transactionCount) IsNot Nothing)) Then
                    _transactionCount = value
                    _items = Nothing
                    OnPropertyChanged("TransactionCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current week (Sun - Sat) Target based on mininum budget requirements per network
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _target As Decimal = 0
        ''' <summary>
        ''' Denominator of TargetAchieved, TargetRemaining, TargetRemainingNet and SalesVsTarget; a
        ''' change notifies "Target" only, and no notification is raised for those four derived
        ''' ratios.
        ''' </summary>
        Public Overridable Property Target() As Decimal
            Get
                Return _target
            End Get
            Set(ByVal value As Decimal)
                If CObj(_target) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _target.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_target) IsNot Nothing)) Then
                    _target = value
                    _items = Nothing
                    OnPropertyChanged("Target")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current week (Sun - Sat) Average Transaction value
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _avgTicket As Decimal = 0
        ''' <summary>
        ''' Stored as supplied; nothing in this class derives it from GrossSales and
        ''' TransactionCount, so it can differ from their quotient.
        ''' </summary>
        Public Overridable Property AvgTicket() As Decimal
            Get
                Return _avgTicket
            End Get
            Set(ByVal value As Decimal)
                If CObj(_avgTicket) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _avgTicket.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_avgTicket) IsNot Nothing)) Then
                    _avgTicket = value
                    _items = Nothing
                    OnPropertyChanged("AvgTicket")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current week (Sun - Sat) Average Transaction value based on NetSales instead of Gross Sales
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _avgTicketNet As Decimal = 0
        ''' <summary>
        ''' Current net-based average ticket read by VarianceAvgTicketLWNet and
        ''' VarianceAvgTicketLYNet; like AvgTicket it is stored, not computed.
        ''' </summary>
        Public Overridable Property AvgTicketNet() As Decimal
            Get
                Return _avgTicketNet
            End Get
            Set(ByVal value As Decimal)
                If CObj(_avgTicketNet) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _avgTicketNet.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_avgTicketNet) IsNot Nothing)) Then
                    _avgTicketNet = value
                    _items = Nothing
                    OnPropertyChanged("AvgTicketNet")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current week (Sun - Sat) Budget for Sales
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _budget As Decimal = 0
        ''' <summary>
        ''' Stored and exposed through Items and PropertyInformation, but no calculated property in
        ''' this class reads it; the target ratios divide by Target instead.
        ''' </summary>
        Public Overridable Property Budget() As Decimal
            Get
                Return _budget
            End Get
            Set(ByVal value As Decimal)
                If CObj(_budget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _budget.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_budget) IsNot Nothing)) Then
                    _budget = value
                    _items = Nothing
                    OnPropertyChanged("Budget")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sales Last Week
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _salesLW As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceSalesLW; changing it notifies "SalesLW" only, not the variance
        ''' that depends on it.
        ''' </summary>
        Public Overridable Property SalesLW() As Decimal
            Get
                Return _salesLW
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _salesLW.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_salesLW) IsNot Nothing)) Then
                    _salesLW = value
                    _items = Nothing
                    OnPropertyChanged("SalesLW")
                End If
            End Set
        End Property

        ''' <summary>
        '''  Sales Last Year
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _salesLY As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceSalesLY; a value of 0 makes that variance report 0.
        ''' </summary>
        Public Overridable Property SalesLY() As Decimal
            Get
                Return _salesLY
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _salesLY.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_salesLY) IsNot Nothing)) Then
                    _salesLY = value
                    _items = Nothing
                    OnPropertyChanged("SalesLY")
                End If
            End Set
        End Property

        ''' <summary>
        '''  Net Sales Last Week
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _salesLWNet As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceSalesLWNet, compared against NetSales rather than GrossSales.
        ''' </summary>
        Public Overridable Property SalesLWNet() As Decimal
            Get
                Return _salesLWNet
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesLWNet) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _salesLWNet.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_salesLWNet) IsNot Nothing)) Then
                    _salesLWNet = value
                    _items = Nothing
                    OnPropertyChanged("SalesLWNet")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Net Sales Last Year
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _salesLYNet As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceSalesLYNet; the same boxed-value change test applies.
        ''' </summary>
        Public Overridable Property SalesLYNet() As Decimal
            Get
                Return _salesLYNet
            End Get
            Set(ByVal value As Decimal)
                If CObj(_salesLYNet) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _salesLYNet.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_salesLYNet) IsNot Nothing)) Then
                    _salesLYNet = value
                    _items = Nothing
                    OnPropertyChanged("SalesLYNet")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Transaction Count Last Week
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _transLW As Decimal = 0
        ''' <summary>
        ''' Held as Decimal even though it counts transactions, so whatever fractional value is
        ''' loaded goes into VarianceTransactionLW unchanged.
        ''' </summary>
        Public Overridable Property TransLW() As Decimal
            Get
                Return _transLW
            End Get
            Set(ByVal value As Decimal)
                If CObj(_transLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _transLW.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_transLW) IsNot Nothing)) Then
                    _transLW = value
                    _items = Nothing
                    OnPropertyChanged("TransLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Transaction Count Last Year
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _transLY As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceTransactionLY, also held as Decimal.
        ''' </summary>
        Public Overridable Property TransLY() As Decimal
            Get
                Return _transLY
            End Get
            Set(ByVal value As Decimal)
                If CObj(_transLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _transLY.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_transLY) IsNot Nothing)) Then
                    _transLY = value
                    _items = Nothing
                    OnPropertyChanged("TransLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Average Ticket Value Last Week
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _ticketLW As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceAvgTicketLW, compared with the stored AvgTicket.
        ''' </summary>
        Public Overridable Property TicketLW() As Decimal
            Get
                Return _ticketLW
            End Get
            Set(ByVal value As Decimal)
                If CObj(_ticketLW) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _ticketLW.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_ticketLW) IsNot Nothing)) Then
                    _ticketLW = value
                    _items = Nothing
                    OnPropertyChanged("TicketLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Average Ticket Value Last Year
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _ticketLY As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceAvgTicketLY.
        ''' </summary>
        Public Overridable Property TicketLY() As Decimal
            Get
                Return _ticketLY
            End Get
            Set(ByVal value As Decimal)
                If CObj(_ticketLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _ticketLY.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_ticketLY) IsNot Nothing)) Then
                    _ticketLY = value
                    _items = Nothing
                    OnPropertyChanged("TicketLY")
                End If
            End Set
        End Property

        ''' <summary>
        '''  Average Ticket Value Last Week, based on Net Sales
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _ticketLWNet As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceAvgTicketLWNet, compared with AvgTicketNet.
        ''' </summary>
        Public Overridable Property TicketLWNet() As Decimal
            Get
                Return _ticketLWNet
            End Get
            Set(ByVal value As Decimal)
                If CObj(_ticketLWNet) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _ticketLWNet.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_ticketLWNet) IsNot Nothing)) Then
                    _ticketLWNet = value
                    _items = Nothing
                    OnPropertyChanged("TicketLWNet")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Average Ticket Value Last Year, based on Net Sales
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _ticketLYNet As Decimal = 0
        ''' <summary>
        ''' Denominator for VarianceAvgTicketLYNet.
        ''' </summary>
        Public Overridable Property TicketLYNet() As Decimal
            Get
                Return _ticketLYNet
            End Get
            Set(ByVal value As Decimal)
                If CObj(_ticketLYNet) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _ticketLYNet.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_ticketLYNet) IsNot Nothing)) Then
                    _ticketLYNet = value
                    _items = Nothing
                    OnPropertyChanged("TicketLYNet")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Forecast is stored, cached in Items and listed by PropertyInformation, but no calculated
        ''' property in this class reads it.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _forecast As Decimal = 0
        Public Overridable Property Forecast() As Decimal
            Get
                Return _forecast
            End Get
            Set(ByVal value As Decimal)
                If CObj(_forecast) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _forecast.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_forecast) IsNot Nothing)) Then
                    _forecast = value
                    _items = Nothing
                    OnPropertyChanged("Forecast")
                End If
            End Set
        End Property

        ''' <summary>
        '''  Name of the store location
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _storeName As String
        ''' <summary>
        ''' Uses the same null-aware, case-sensitive comparison as RowHeading.
        ''' </summary>
        Public Overridable Property StoreName() As String
            Get
                Return _storeName
            End Get
            Set(ByVal value As String)
                If _storeName Is Nothing AndAlso value IsNot Nothing OrElse ((value IsNot Nothing) AndAlso (Not _storeName.Equals(value)) OrElse (value Is Nothing) AndAlso (_storeName IsNot Nothing)) Then
                    _storeName = value
                    _items = Nothing
                    OnPropertyChanged("StoreName")
                End If
            End Set
        End Property


        ''' <summary>
        '''  Week ending day
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private _weekEndingDate As Date
        ''' <summary>
        ''' Date is a value type, so as with the Decimal setters only Equals decides whether the
        ''' value changed.
        ''' </summary>
        Public Overridable Property WeekEndingDate() As Date
            Get
                Return _weekEndingDate
            End Get
            Set(ByVal value As Date)
                If CObj(_weekEndingDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse ((CObj(value) IsNot Nothing) AndAlso (Not _weekEndingDate.Equals(value)) OrElse (CObj(value) Is Nothing) AndAlso (CObj(_weekEndingDate) IsNot Nothing)) Then
                    _weekEndingDate = value
                    _items = Nothing
                    OnPropertyChanged("WeekEndingDate")
                End If
            End Set
        End Property

#Region " Construction "

        ''' <summary>
        ''' Leaves numeric fields at 0, strings at Nothing and WeekEndingDate at the default Date;
        ''' Empty starts from this constructor and then sets values through the setters.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Writes the fields directly and bypasses the setters, so no OnPropertyChanged runs during
        ''' construction and _items stays Nothing until Items is first read; arguments are
        ''' positional and follow the field types, with transactionCount a Long and transLW and
        ''' transLY Decimals.
        ''' </summary>
        Public Sub New(ByVal rowHeading As String, ByVal grossSales As Decimal, ByVal netSales As Decimal, ByVal transactionCount As Long, ByVal target As Decimal, ByVal avgTicket As Decimal, ByVal avgTicketNet As Decimal, ByVal budget As Decimal, ByVal salesLW As Decimal, ByVal salesLY As Decimal, ByVal salesLWNet As Decimal, ByVal salesLYNet As Decimal, ByVal transLW As Decimal, ByVal transLY As Decimal, ByVal ticketLW As Decimal, ByVal ticketLY As Decimal, ByVal ticketLWNet As Decimal, ByVal ticketLYNet As Decimal, ByVal forecast As Decimal, ByVal storeName As String, ByVal weekEndingDate As Date)
            _rowHeading = rowHeading
            _grossSales = grossSales
            _netSales = netSales
            _transactionCount = transactionCount
            _target = target
            _avgTicket = avgTicket
            _avgTicketNet = avgTicketNet
            _budget = budget
            _salesLW = salesLW
            _salesLY = salesLY
            _salesLWNet = salesLWNet
            _salesLYNet = salesLYNet
            _transLW = transLW
            _transLY = transLY
            _ticketLW = ticketLW
            _ticketLY = ticketLY
            _ticketLWNet = ticketLWNet
            _ticketLYNet = ticketLYNet
            _forecast = forecast
            _storeName = storeName
            _weekEndingDate = weekEndingDate
        End Sub

        ''' <summary>
        ''' Reads each field from the column with the property's name through
        ''' DataHelper.TryGetValueFromRow, passing a typed default; the two string fields get
        ''' Nothing as their default here, while the dictionary constructor passes String.Empty.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _rowHeading = DataHelper.TryGetValueFromRow(row, "RowHeading", CType(Nothing, String))
            _grossSales = DataHelper.TryGetValueFromRow(row, "GrossSales", CType(0, Decimal))
            _netSales = DataHelper.TryGetValueFromRow(row, "NetSales", CType(0, Decimal))
            _transactionCount = DataHelper.TryGetValueFromRow(row, "TransactionCount", CType(0, Long))
            _target = DataHelper.TryGetValueFromRow(row, "Target", CType(0, Decimal))
            _avgTicket = DataHelper.TryGetValueFromRow(row, "AvgTicket", CType(0, Decimal))
            _avgTicketNet = DataHelper.TryGetValueFromRow(row, "AvgTicketNet", CType(0, Decimal))
            _budget = DataHelper.TryGetValueFromRow(row, "Budget", CType(0, Decimal))
            _salesLW = DataHelper.TryGetValueFromRow(row, "SalesLW", CType(0, Decimal))
            _salesLY = DataHelper.TryGetValueFromRow(row, "SalesLY", CType(0, Decimal))
            _salesLWNet = DataHelper.TryGetValueFromRow(row, "SalesLWNet", CType(0, Decimal))
            _salesLYNet = DataHelper.TryGetValueFromRow(row, "SalesLYNet", CType(0, Decimal))
            _transLW = DataHelper.TryGetValueFromRow(row, "TransLW", CType(0, Decimal))
            _transLY = DataHelper.TryGetValueFromRow(row, "TransLY", CType(0, Decimal))
            _ticketLW = DataHelper.TryGetValueFromRow(row, "TicketLW", CType(0, Decimal))
            _ticketLY = DataHelper.TryGetValueFromRow(row, "TicketLY", CType(0, Decimal))
            _ticketLWNet = DataHelper.TryGetValueFromRow(row, "TicketLWNet", CType(0, Decimal))
            _ticketLYNet = DataHelper.TryGetValueFromRow(row, "TicketLYNet", CType(0, Decimal))
            _forecast = DataHelper.TryGetValueFromRow(row, "Forecast", CType(0, Decimal))
            _storeName = DataHelper.TryGetValueFromRow(row, "StoreName", CType(Nothing, String))
            ' The date default is MxConstants.DATETIME_NULL, the same value Empty assigns to
            ' WeekEndingDate.
            _weekEndingDate = DataHelper.TryGetValueFromRow(row, "WeekEndingDate", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Reads the same 21 names as the DataRow constructor, which are also the keys Items
        ''' produces, so a dictionary taken from Items lines up with these keys.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            _rowHeading = DataHelper.TryGetValueFromDictionary(dictionary, "RowHeading", String.Empty)
            _grossSales = DataHelper.TryGetValueFromDictionary(dictionary, "GrossSales", CType(0, Decimal))
            _netSales = DataHelper.TryGetValueFromDictionary(dictionary, "NetSales", CType(0, Decimal))
            _transactionCount = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", CType(0, Long))
            _target = DataHelper.TryGetValueFromDictionary(dictionary, "Target", CType(0, Decimal))
            _avgTicket = DataHelper.TryGetValueFromDictionary(dictionary, "AvgTicket", CType(0, Decimal))
            _avgTicketNet = DataHelper.TryGetValueFromDictionary(dictionary, "AvgTicketNet", CType(0, Decimal))
            _budget = DataHelper.TryGetValueFromDictionary(dictionary, "Budget", CType(0, Decimal))
            _salesLW = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLW", CType(0, Decimal))
            _salesLY = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLY", CType(0, Decimal))
            _salesLWNet = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLWNet", CType(0, Decimal))
            _salesLYNet = DataHelper.TryGetValueFromDictionary(dictionary, "SalesLYNet", CType(0, Decimal))
            _transLW = DataHelper.TryGetValueFromDictionary(dictionary, "TransLW", CType(0, Decimal))
            _transLY = DataHelper.TryGetValueFromDictionary(dictionary, "TransLY", CType(0, Decimal))
            _ticketLW = DataHelper.TryGetValueFromDictionary(dictionary, "TicketLW", CType(0, Decimal))
            _ticketLY = DataHelper.TryGetValueFromDictionary(dictionary, "TicketLY", CType(0, Decimal))
            _ticketLWNet = DataHelper.TryGetValueFromDictionary(dictionary, "TicketLWNet", CType(0, Decimal))
            _ticketLYNet = DataHelper.TryGetValueFromDictionary(dictionary, "TicketLYNet", CType(0, Decimal))
            _forecast = DataHelper.TryGetValueFromDictionary(dictionary, "Forecast", CType(0, Decimal))
            _storeName = DataHelper.TryGetValueFromDictionary(dictionary, "StoreName", String.Empty)
            _weekEndingDate = DataHelper.TryGetValueFromDictionary(dictionary, "WeekEndingDate", MxConstants.DATETIME_NULL)
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Lazily built cache of field values keyed by property name; Nothing marks it as stale,
        ''' and each setter puts it back to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' XmlIgnore keeps this dictionary out of XML serialization, so it is never written out
        ''' alongside the fields it copies.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built only when a setter has cleared the cache, so repeated reads return the
                ' same dictionary instance; value-type fields are boxed as they are added, so the
                ' entries are copies that later field writes do not alter, which is why the
                ' setters must discard it.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)

                    ' Dictionary.Add throws on a duplicate key, and the dictionary is new at this
                    ' point, so each key may appear only once in this list.
                    _items.Add("RowHeading", _rowHeading)
                    _items.Add("GrossSales", _grossSales)
                    _items.Add("NetSales", _netSales)
                    _items.Add("TransactionCount", _transactionCount)
                    _items.Add("Target", _target)
                    _items.Add("AvgTicket", _avgTicket)
                    _items.Add("AvgTicketNet", _avgTicketNet)
                    _items.Add("Budget", _budget)
                    _items.Add("SalesLW", _salesLW)
                    _items.Add("SalesLY", _salesLY)
                    _items.Add("SalesLWNet", _salesLWNet)
                    _items.Add("SalesLYNet", _salesLYNet)
                    _items.Add("TransLW", _transLW)
                    _items.Add("TransLY", _transLY)
                    _items.Add("TicketLW", _ticketLW)
                    _items.Add("TicketLY", _ticketLY)
                    _items.Add("TicketLWNet", _ticketLWNet)
                    _items.Add("TicketLYNet", _ticketLYNet)
                    _items.Add("Forecast", _forecast)
                    _items.Add("StoreName", _storeName)
                    _items.Add("WeekEndingDate", _weekEndingDate)

                End If
                ' Callers receive the cached instance itself, so any edits they make to it are
                ' seen by later reads until a setter clears the cache.
                Return _items
            End Get
        End Property


#End Region

        ''' <summary>
        ''' Shared instance created on first access of Empty and then handed to every caller.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
        Private Shared _empty As WeeklyDashboardSales
        Public Shared ReadOnly Property Empty() As WeeklyDashboardSales
            Get
                ' The instance is stored in _empty only after the With block has set all its
                ' values.
                If _empty Is Nothing Then
                    Dim emptyInstance As New WeeklyDashboardSales()
                    With emptyInstance
                        ' These assignments go through the setters: RowHeading and StoreName
                        ' change from Nothing to String.Empty and trigger OnPropertyChanged, while
                        ' setting a numeric field to 0 matches its existing 0 and triggers
                        ' nothing.
                        .RowHeading = String.Empty
                        .GrossSales = 0
                        .NetSales = 0
                        .TransactionCount = 0
                        .Target = 0
                        .AvgTicket = 0
                        .AvgTicketNet = 0
                        .Budget = 0
                        .SalesLW = 0
                        .SalesLY = 0
                        .SalesLWNet = 0
                        .SalesLYNet = 0
                        .TransLW = 0
                        .TransLY = 0
                        .TicketLW = 0
                        .TicketLY = 0
                        .TicketLWNet = 0
                        .TicketLYNet = 0
                        .Forecast = 0
                        .StoreName = String.Empty
                        .WeekEndingDate = MxConstants.DATETIME_NULL
                    End With
                    ' Later reads skip creation and return this same object, so changes made
                    ' through any reference to Empty are seen by every caller.
                    _empty = emptyInstance

                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Reflection list of the 21 stored properties in the same order as Items, with the
        ''' calculated ratios left out; Type.GetProperty returns Nothing for a name that matches no
        ''' public property, so renaming a property without updating its string here adds a Nothing
        ''' entry rather than failing.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfo As New PropertyInfoCollection

            ' Uses the declared type itself rather than the runtime type of an instance, so the
            ' list is the same when called on behalf of a derived type.
            Dim type As Type = GetType(WeeklyDashboardSales)
            propertyInfo.Add(type.GetProperty("RowHeading"))
            propertyInfo.Add(type.GetProperty("GrossSales"))
            propertyInfo.Add(type.GetProperty("NetSales"))
            propertyInfo.Add(type.GetProperty("TransactionCount"))
            propertyInfo.Add(type.GetProperty("Target"))
            propertyInfo.Add(type.GetProperty("AvgTicket"))
            propertyInfo.Add(type.GetProperty("AvgTicketNet"))
            propertyInfo.Add(type.GetProperty("Budget"))
            propertyInfo.Add(type.GetProperty("SalesLW"))
            propertyInfo.Add(type.GetProperty("SalesLY"))
            propertyInfo.Add(type.GetProperty("SalesLWNet"))
            propertyInfo.Add(type.GetProperty("SalesLYNet"))
            propertyInfo.Add(type.GetProperty("TransLW"))
            propertyInfo.Add(type.GetProperty("TransLY"))
            propertyInfo.Add(type.GetProperty("TicketLW"))
            propertyInfo.Add(type.GetProperty("TicketLY"))
            propertyInfo.Add(type.GetProperty("TicketLWNet"))
            propertyInfo.Add(type.GetProperty("TicketLYNet"))
            propertyInfo.Add(type.GetProperty("Forecast"))
            propertyInfo.Add(type.GetProperty("StoreName"))
            propertyInfo.Add(type.GetProperty("WeekEndingDate"))
            Return propertyInfo
        End Function

        ''' <summary>
        ''' Returns a newly built collection from PropertyInformation on each call, so both methods
        ''' always list the same properties in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

End Namespace
