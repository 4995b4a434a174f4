' Holds one store's dashboard figures: current, last-week and last-year sales, week-to-date and
' year-to-date sales and targets, labour cost, transactions, average tickets and cash over/under.
' It also derives ratios from those figures each time they are read. Instances are filled in one
' of several ways: a DataRow, an IDataReader, an IDictionary, the long positional constructor, or
' one setter at a time. A setter that sees a changed value drops the cached Items dictionary and
' announces that one property name. Items rebuilds the dictionary lazily from the fields,
' PropertyInformation lists the same stored properties through reflection, and every derived ratio
' returns 0 when its divisor is zero.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace Sales
    ''' <summary>
    ''' Serializable covers every instance field, including the cached _items dictionary; the shared
    ''' _empty instance belongs to the type, not to any serialized object.
    ''' </summary>
    <Serializable()>
    Public Class DailyDashboardByStore
        Inherits EntityBase

#Region " Fields "
        ''' <summary>
        ''' Each backing field here except _items is hidden from debugger variable windows by
        ''' DebuggerBrowsableState.Never, so inspect values through the public properties while
        ''' debugging.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _entityName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _liveLinkLastSale As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _wTDGrossSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _wTDNetSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _wTDTarget As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _yTDGrossSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _yTDNetSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _yTDTarget As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lYWTDGrossSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lYWTDNetSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lYWTDTarget As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lYYTDGrossSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lYYTDNetSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lYYTDTarget As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _labourCost As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _labourCostLW As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _labourCostLY As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _grossSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _netSales As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _transactions As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _averageTicket As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _averageTicketNet As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _grossSalesLW As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _grossSalesLY As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _netSalesLW As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _netSalesLY As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _transactionsLW As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _transactionsLY As Integer = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _averageTicketLW As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _averageTicketLY As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _averageTicketNetLW As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _averageTicketNetLY As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _cashOverUnder As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _cashOverUnderLW As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _cashOverUnderLY As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _periodNo As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _reportDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As DailyDashboardByStore
        ''' <summary>
        ''' Cache behind Items; Nothing means it must be rebuilt. Every setter that changes a value
        ''' clears it, and the constructors leave it Nothing, so the first Items read after any
        ''' change rebuilds it from the fields.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region " Custom Methods "
        ''' <summary>
        ''' Share of the year-to-date target reached by gross sales, as a fraction rather than a
        ''' percentage: 45000 / 60000 gives 0.75. A zero target returns 0 instead of raising
        ''' Decimal's divide-by-zero error, so 0 means either no sales or no target.
        ''' </summary>
        Public ReadOnly Property TargetAchievedYTD() As Double
            Get
                If Me.YTDTarget = 0D Then
                    Return 0D
                Else
                    ' The quotient is Decimal; returning it from a Double property widens it,
                    ' which can drop digits beyond Double precision.
                    Return Me.YTDGrossSales / Me.YTDTarget
                End If
            End Get
        End Property

        ''' <summary>
        ''' Uses net sales against the same YTDTarget; there is no separate net target, so gross and
        ''' net ratios share one divisor.
        ''' </summary>
        Public ReadOnly Property TargetAchievedYTDNet() As Double
            Get
                If Me.YTDTarget = 0D Then
                    Return 0D
                Else
                    Return Me.YTDNetSales / Me.YTDTarget
                End If
            End Get
        End Property

        ''' <summary>
        ''' Week-to-date counterpart of TargetAchievedYTD; 8400 against a target of 8000 returns
        ''' 1.05, so values above 1 mean the target was exceeded.
        ''' </summary>
        Public ReadOnly Property TargetAchievedWTD() As Double
            Get
                If Me.WTDTarget = 0D Then
                    Return 0D
                Else
                    Return Me.WTDGrossSales / Me.WTDTarget
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net week-to-date sales over the same WTDTarget used for gross, with the same zero guard.
        ''' </summary>
        Public ReadOnly Property TargetAchievedWTDNet() As Double
            Get
                If Me.WTDTarget = 0D Then
                    Return 0D
                Else
                    Return Me.WTDNetSales / Me.WTDTarget
                End If
            End Get
        End Property




        ''' <summary>
        ''' Fraction of the YTD target still outstanding: target 60000 with sales 45000 gives 0.25.
        ''' Once sales pass the target it turns negative, e.g. 66000 gives -0.1. For a nonzero
        ''' target it always equals 1 minus TargetAchievedYTD.
        ''' </summary>
        Public ReadOnly Property TargetRemainingYTD() As Double
            Get
                If Me.YTDTarget = 0D Then
                    Return 0D
                Else
                    Return (Me.YTDTarget - Me.YTDGrossSales) / Me.YTDTarget
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net-sales version of TargetRemainingYTD; added to TargetAchievedYTDNet it gives 1
        ''' whenever YTDTarget is nonzero.
        ''' </summary>
        Public ReadOnly Property TargetRemainingYTDNet() As Double
            Get
                If Me.YTDTarget = 0D Then
                    Return 0D
                Else
                    Return (Me.YTDTarget - Me.YTDNetSales) / Me.YTDTarget
                End If
            End Get
        End Property

        ''' <summary>
        ''' Outstanding fraction of the week-to-date target for gross sales; a target of 8000 and
        ''' sales of 6000 give 0.25.
        ''' </summary>
        Public ReadOnly Property TargetRemainingWTD() As Double
            Get
                If Me.WTDTarget = 0D Then
                    Return 0D
                Else
                    Return (Me.WTDTarget - Me.WTDGrossSales) / Me.WTDTarget
                End If
            End Get
        End Property
        ''' <summary>
        ''' Same as TargetRemainingWTD but with WTDNetSales, sharing the WTDTarget divisor and its
        ''' zero guard.
        ''' </summary>
        Public ReadOnly Property TargetRemainingWTDNet() As Double
            Get
                If Me.WTDTarget = 0D Then
                    Return 0D
                Else
                    Return (Me.WTDTarget - Me.WTDNetSales) / Me.WTDTarget
                End If
            End Get
        End Property



        ''' <summary>
        ''' Compares this year with last year rather than with any target: YTDGrossSales divided by
        ''' LYYTDGrossSales, so 55000 against 50000 gives 1.1. The zero check is on last year's
        ''' sales because that is the divisor.
        ''' </summary>
        Public ReadOnly Property TargetAchievedYTDLY() As Double
            Get
                If Me.LYYTDGrossSales = 0D Then
                    Return 0D
                Else
                    Return Me.YTDGrossSales / Me.LYYTDGrossSales
                End If
            End Get
        End Property

        ''' <summary>
        ''' Year-to-date net sales over last year's year-to-date net sales; a zero LYYTDNetSales
        ''' returns 0.
        ''' </summary>
        Public ReadOnly Property TargetAchievedYTDLYNet() As Double
            Get
                If Me.LYYTDNetSales = 0D Then
                    Return 0D
                Else
                    Return Me.YTDNetSales / Me.LYYTDNetSales
                End If
            End Get
        End Property

        ''' <summary>
        ''' Week-to-date gross sales relative to the same figure last year; 4200 over 4000 gives
        ''' 1.05, and a zero LYWTDGrossSales yields 0.
        ''' </summary>
        Public ReadOnly Property TargetAchievedWTDLY() As Double
            Get
                If Me.LYWTDGrossSales = 0D Then
                    Return 0D
                Else
                    Return Me.WTDGrossSales / Me.LYWTDGrossSales
                End If
            End Get
        End Property

        ''' <summary>
        ''' Net week-to-date counterpart of TargetAchievedWTDLY, guarded on LYWTDNetSales.
        ''' </summary>
        Public ReadOnly Property TargetAchievedWTDLYNet() As Double
            Get
                If Me.LYWTDNetSales = 0D Then
                    Return 0D
                Else
                    Return Me.WTDNetSales / Me.LYWTDNetSales
                End If
            End Get
        End Property

        ''' <summary>
        ''' Built only from last-year values: last year's YTD gross shortfall against last year's
        ''' YTD target, as a fraction of that target. Current-year figures do not affect it. It
        ''' therefore does not pair with TargetAchievedYTDLY the way TargetRemainingYTD pairs with
        ''' TargetAchievedYTD.
        ''' </summary>
        Public ReadOnly Property TargetRemainingYTDLY() As Double
            Get
                If Me.LYYTDTarget = 0D Then
                    Return 0D
                Else
                    Return (Me.LYYTDTarget - Me.LYYTDGrossSales) / Me.LYYTDTarget
                End If
            End Get
        End Property

        ''' <summary>
        ''' Last year's YTD net shortfall against LYYTDTarget; a target of 50000 and net sales of
        ''' 47500 give 0.05.
        ''' </summary>
        Public ReadOnly Property TargetRemainingYTDLYNet() As Double
            Get
                If Me.LYYTDTarget = 0D Then
                    Return 0D
                Else
                    Return (Me.LYYTDTarget - Me.LYYTDNetSales) / Me.LYYTDTarget
                End If
            End Get
        End Property

        ''' <summary>
        ''' Last year's week-to-date gross shortfall against LYWTDTarget; it is negative when last
        ''' year's sales beat last year's target.
        ''' </summary>
        Public ReadOnly Property TargetRemainingWTDLY() As Double
            Get
                If Me.LYWTDTarget = 0D Then
                    Return 0D
                Else
                    Return (Me.LYWTDTarget - Me.LYWTDGrossSales) / Me.LYWTDTarget
                End If
            End Get
        End Property
        ''' <summary>
        ''' Net form of TargetRemainingWTDLY, also built only from last-year values.
        ''' </summary>
        Public ReadOnly Property TargetRemainingWTDLYNet() As Double
            Get
                If Me.LYWTDTarget = 0D Then
                    Return 0D
                Else
                    Return (Me.LYWTDTarget - Me.LYWTDNetSales) / Me.LYWTDTarget
                End If
            End Get
        End Property

        ''' <summary>
        ''' Calculate variance between average ticket last week.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketLW As Double
            Get
                ' Relative change, (current - last week) / last week: 12.60 against 12.00 gives
                ' 0.05. A zero last-week ticket returns 0, which reads the same as no change.
                If Me.AverageTicketLW = 0 Then
                    Return 0
                End If
                Return (Me.AverageTicket - Me.AverageTicketLW) / Me.AverageTicketLW
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between average ticket last year.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketLY As Double
            Get
                ' Same formula against last year's ticket; 11.20 now versus 14.00 gives -0.2.
                If Me.AverageTicketLY = 0 Then
                    Return 0
                End If
                Return (Me.AverageTicket - Me.AverageTicketLY) / Me.AverageTicketLY
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between average ticket (net) last week.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketNetLW As Double
            Get
                ' Works on the stored net average tickets, which this class keeps as given rather
                ' than deriving them from NetSales and Transactions.
                If Me.AverageTicketNetLW = 0 Then
                    Return 0
                End If
                Return (Me.AverageTicketNet - Me.AverageTicketNetLW) / Me.AverageTicketNetLW
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between average ticket (net) last year.
        ''' </summary>
        Public ReadOnly Property VarianceAvgTicketNetLY As Double
            Get
                ' The guard compares a Decimal with the Integer literal 0, which widens to
                ' Decimal, so 0.00 also counts as zero.
                If Me.AverageTicketNetLY = 0 Then
                    Return 0
                End If
                Return (Me.AverageTicketNet - Me.AverageTicketNetLY) / Me.AverageTicketNetLY
            End Get
        End Property

        ''' <summary>
        ''' Calculate variance between transaction last week.
        ''' </summary>
        Public ReadOnly Property VarianceTransactionLW As Double
            Get
                ' Counts are Integers, so the zero guard is an exact test, and the subtraction
                ' below is done in Integer before CDbl converts it.
                If Me.TransactionsLW = 0 Then
                    Return 0
                End If
                ' 110 transactions against 100 last week gives 10 / 100 = 0.1. The CDbl calls make
                ' the Double division explicit, though VB's / operator already returns Double for
                ' Integer operands.
                Return CDbl(Me.Transactions - Me.TransactionsLW) / CDbl(Me.TransactionsLW)
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between transaction last year.
        ''' </summary>
        Public ReadOnly Property VarianceTransactionLY As Double
            Get
                ' Last-year transaction variance; 90 against 120 gives -0.25.
                If Me.TransactionsLY = 0 Then
                    Return 0
                End If
                Return CDbl(Me.Transactions - Me.TransactionsLY) / CDbl(Me.TransactionsLY)
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between gross sales last week.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLW As Double
            Get
                ' GrossSalesLW is also the divisor of LabourCostPercentLW, so a zero there makes
                ' both this variance and that percentage return 0.
                If Me.GrossSalesLW = 0 Then
                    Return 0
                End If
                Return (Me.GrossSales - Me.GrossSalesLW) / Me.GrossSalesLW
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between gross sales last year.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLY As Double
            Get
                ' Gross sales against last year: 13200 versus 12000 gives 0.1.
                If Me.GrossSalesLY = 0 Then
                    Return 0
                End If
                Return (Me.GrossSales - Me.GrossSalesLY) / Me.GrossSalesLY
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between net sales last week.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLWNet As Double
            Get
                ' Guarded on NetSalesLW only; a zero NetSales with a nonzero NetSalesLW yields -1.
                If Me.NetSalesLW = 0 Then
                    Return 0
                End If
                Return (Me.NetSales - Me.NetSalesLW) / Me.NetSalesLW
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between net sales last year.
        ''' </summary>
        Public ReadOnly Property VarianceSalesLYNet As Double
            Get
                ' Net sales against last year, with the same shape and guard as
                ' VarianceSalesLWNet.
                If Me.NetSalesLY = 0 Then
                    Return 0
                End If
                Return (Me.NetSales - Me.NetSalesLY) / Me.NetSalesLY
            End Get
        End Property

        ''' <summary>
        ''' Calculate variance between Labour Cost and Labour Cost last week.
        ''' </summary>
        Public ReadOnly Property VarianceLabourCostLW As Double
            Get
                ' A rise in cost gives a positive value, e.g. 2100 versus 2000 gives 0.05.
                If Me.LabourCostLW = 0 Then
                    Return 0
                End If
                Return (Me.LabourCost - Me.LabourCostLW) / Me.LabourCostLW
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between Labour Cost and Labour Cost last year.
        ''' </summary>
        Public ReadOnly Property VarianceLabourCostLY As Double
            Get
                ' Labour cost against last year, guarded on LabourCostLY.
                If Me.LabourCostLY = 0 Then
                    Return 0
                End If
                Return (Me.LabourCost - Me.LabourCostLY) / Me.LabourCostLY
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between Cash Over/(Under) and Cash Over/(Under) last week.
        ''' </summary>
        Public ReadOnly Property VarianceCashOverUnderLW As Double
            Get
                ' Cash over/under can be negative, and dividing by a negative figure flips the
                ' sign. Current -5 against last week's -10 gives (-5 - -10) / -10 = -0.5 although
                ' the shortfall halved, so read the sign together with the raw values.
                If Me.CashOverUnderLW = 0 Then
                    Return 0
                End If
                Return (Me.CashOverUnder - Me.CashOverUnderLW) / Me.CashOverUnderLW
            End Get
        End Property
        ''' <summary>
        ''' Calculate variance between Cash Over/(Under) and Cash Over/(Under) last year.
        ''' </summary>
        Public ReadOnly Property VarianceCashOverUnderLY As Double
            Get
                ' Last-year counterpart; a last-year figure of 4 and a current -2 give -1.5.
                If Me.CashOverUnderLY = 0 Then
                    Return 0
                End If
                Return (Me.CashOverUnder - Me.CashOverUnderLY) / Me.CashOverUnderLY
            End Get
        End Property

        ''' <summary>
        ''' Calculate  Labour % to LC
        ''' </summary>
        Public ReadOnly Property LabourCostPercent As Double
            Get
                ' Unlike the other ratios this is scaled by 100: labour cost 1800 on gross sales
                ' 12000 gives 15, not 0.15. Zero gross sales return 0 rather than failing.
                If Me.GrossSales = 0 Then
                    Return 0
                End If
                Return (Me.LabourCost / Me.GrossSales) * 100
            End Get
        End Property

        ''' <summary>
        ''' Calculate  Labour % to LC Last Week
        ''' </summary>
        Public ReadOnly Property LabourCostPercentLW As Double
            Get
                ' Last week's cost over last week's gross sales, scaled by 100 like
                ' LabourCostPercent.
                If Me.GrossSalesLW = 0 Then
                    Return 0
                End If
                Return (Me.LabourCostLW / Me.GrossSalesLW) * 100
            End Get
        End Property
        ''' <summary>
        ''' Calculate  Labour % to LC Last Year
        ''' </summary>
        Public ReadOnly Property LabourCostPercentLY As Double
            Get
                ' Returns 0 when GrossSalesLY is zero, and that 0 in turn makes
                ' VarianceLabourCostPercentLY return 0.
                If Me.GrossSalesLY = 0 Then
                    Return 0
                End If
                Return (Me.LabourCostLY / Me.GrossSalesLY) * 100
            End Get
        End Property

        ''' <summary>
        ''' Calculate variance between Labour % to LC and Labour % to LC last Week.
        ''' </summary>
        Public ReadOnly Property VarianceLabourCostPercentLW As Double
            Get
                ' Relative change between two percentages, not a difference in points: 15 against
                ' 12.5 gives 0.2, not 2.5. LabourCostPercentLW is read twice here and recomputed
                ' on each read.
                If Me.LabourCostPercentLW = 0 Then
                    Return 0
                End If
                Return (Me.LabourCostPercent - Me.LabourCostPercentLW) / Me.LabourCostPercentLW
            End Get
        End Property

        ''' <summary>
        ''' Calculate variance between Labour % to LC and Labour % to LC last Year.
        ''' </summary>
        Public ReadOnly Property VarianceLabourCostPercentLY As Double
            Get
                ' A zero from LabourCostPercentLY, whether caused by zero cost or zero gross sales
                ' last year, short-circuits to 0.
                If Me.LabourCostPercentLY = 0 Then
                    Return 0
                End If
                Return (Me.LabourCostPercent - Me.LabourCostPercentLY) / Me.LabourCostPercentLY
            End Get
        End Property
#End Region

#Region " Properties "
        ''' <summary>
        ''' No derived property reads the name; it only travels through Items and the constructors.
        ''' </summary>
        Public Overridable Property EntityName() As String
            Get
                Return _entityName
            End Get
            Set(ByVal value As String)
                ' The three OrElse branches cover Nothing to a value, a value to a different
                ' value, and a value to Nothing. Their order matters: the first branch catches a
                ' Nothing field before the second could call _entityName.Equals on it.
                ' String.Equals is ordinal and case-sensitive, so a change of letter case counts
                ' as a change.
                If (_entityName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso _entityName IsNot Nothing)) Then
                    _entityName = value
                    ' Drops the cached dictionary so the next Items read reflects the new name.
                    _items = Nothing
                    OnPropertyChanged("EntityName")
                End If
            End Set
        End Property

        Public Overridable Property LiveLinkLastSale() As DateTime
            Get
                Return _liveLinkLastSale
            End Get
            Set(ByVal value As DateTime)
                ' For value types CObj boxes the value, and a boxed value is never Nothing, so the
                ' first and third branches are always False and only Not Equals decides.
                ' DateTime.Equals compares ticks and ignores Kind.
                If (CObj(_liveLinkLastSale) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _liveLinkLastSale.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_liveLinkLastSale) IsNot Nothing)) Then
                    _liveLinkLastSale = value
                    _items = Nothing
                    OnPropertyChanged("LiveLinkLastSale")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Feeds TargetAchievedWTD, TargetRemainingWTD and, as numerator, TargetAchievedWTDLY.
        ''' </summary>
        Public Overridable Property WTDGrossSales() As Decimal
            Get
                Return _wTDGrossSales
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value, so assigning 100.0 over 100.00 counts as
                ' unchanged: the cache stays and no notification is raised.
                If (CObj(_wTDGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _wTDGrossSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_wTDGrossSales) IsNot Nothing)) Then
                    _wTDGrossSales = value
                    _items = Nothing
                    ' Only WTDGrossSales is announced; bound listeners receive no separate event
                    ' for TargetAchievedWTD or any other derived property and must re-read them.
                    OnPropertyChanged("WTDGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Feeds TargetAchievedWTDNet, TargetRemainingWTDNet and TargetAchievedWTDLYNet.
        ''' </summary>
        Public Overridable Property WTDNetSales() As Decimal
            Get
                Return _wTDNetSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_wTDNetSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _wTDNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_wTDNetSales) IsNot Nothing)) Then
                    _wTDNetSales = value
                    _items = Nothing
                    OnPropertyChanged("WTDNetSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor for the four week-to-date achieved and remaining ratios; setting it to 0 makes
        ''' all four return 0.
        ''' </summary>
        Public Overridable Property WTDTarget() As Decimal
            Get
                Return _wTDTarget
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_wTDTarget) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _wTDTarget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_wTDTarget) IsNot Nothing)) Then
                    _wTDTarget = value
                    _items = Nothing
                    OnPropertyChanged("WTDTarget")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Feeds TargetAchievedYTD, TargetRemainingYTD and, as numerator, TargetAchievedYTDLY.
        ''' </summary>
        Public Overridable Property YTDGrossSales() As Decimal
            Get
                Return _yTDGrossSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_yTDGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _yTDGrossSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_yTDGrossSales) IsNot Nothing)) Then
                    _yTDGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("YTDGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Feeds the net YTD achieved and remaining ratios and TargetAchievedYTDLYNet.
        ''' </summary>
        Public Overridable Property YTDNetSales() As Decimal
            Get
                Return _yTDNetSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_yTDNetSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _yTDNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_yTDNetSales) IsNot Nothing)) Then
                    _yTDNetSales = value
                    _items = Nothing
                    OnPropertyChanged("YTDNetSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Single divisor for both the gross and the net YTD achieved and remaining ratios.
        ''' </summary>
        Public Overridable Property YTDTarget() As Decimal
            Get
                Return _yTDTarget
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_yTDTarget) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _yTDTarget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_yTDTarget) IsNot Nothing)) Then
                    _yTDTarget = value
                    _items = Nothing
                    OnPropertyChanged("YTDTarget")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of TargetAchievedWTDLY and the sales term in TargetRemainingWTDLY.
        ''' </summary>
        Public Overridable Property LYWTDGrossSales() As Decimal
            Get
                Return _lYWTDGrossSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_lYWTDGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lYWTDGrossSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lYWTDGrossSales) IsNot Nothing)) Then
                    _lYWTDGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("LYWTDGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of TargetAchievedWTDLYNet and the sales term in TargetRemainingWTDLYNet.
        ''' </summary>
        Public Overridable Property LYWTDNetSales() As Decimal
            Get
                Return _lYWTDNetSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_lYWTDNetSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lYWTDNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lYWTDNetSales) IsNot Nothing)) Then
                    _lYWTDNetSales = value
                    _items = Nothing
                    OnPropertyChanged("LYWTDNetSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read only by TargetRemainingWTDLY and TargetRemainingWTDLYNet.
        ''' </summary>
        Public Overridable Property LYWTDTarget() As Decimal
            Get
                Return _lYWTDTarget
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_lYWTDTarget) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lYWTDTarget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lYWTDTarget) IsNot Nothing)) Then
                    _lYWTDTarget = value
                    _items = Nothing
                    OnPropertyChanged("LYWTDTarget")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of TargetAchievedYTDLY and the sales term in TargetRemainingYTDLY.
        ''' </summary>
        Public Overridable Property LYYTDGrossSales() As Decimal
            Get
                Return _lYYTDGrossSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_lYYTDGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lYYTDGrossSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lYYTDGrossSales) IsNot Nothing)) Then
                    _lYYTDGrossSales = value
                    _items = Nothing
                    OnPropertyChanged("LYYTDGrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of TargetAchievedYTDLYNet and the sales term in TargetRemainingYTDLYNet.
        ''' </summary>
        Public Overridable Property LYYTDNetSales() As Decimal
            Get
                Return _lYYTDNetSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_lYYTDNetSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lYYTDNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lYYTDNetSales) IsNot Nothing)) Then
                    _lYYTDNetSales = value
                    _items = Nothing
                    OnPropertyChanged("LYYTDNetSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read only by TargetRemainingYTDLY and TargetRemainingYTDLYNet.
        ''' </summary>
        Public Overridable Property LYYTDTarget() As Decimal
            Get
                Return _lYYTDTarget
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_lYYTDTarget) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lYYTDTarget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lYYTDTarget) IsNot Nothing)) Then
                    _lYYTDTarget = value
                    _items = Nothing
                    OnPropertyChanged("LYYTDTarget")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Numerator of LabourCostPercent and current term of both labour cost variances, so
        ''' changing it also moves both labour percentage variances.
        ''' </summary>
        Public Overridable Property LabourCost() As Decimal
            Get
                Return _labourCost
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_labourCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _labourCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_labourCost) IsNot Nothing)) Then
                    _labourCost = value
                    _items = Nothing
                    OnPropertyChanged("LabourCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceLabourCostLW and numerator of LabourCostPercentLW.
        ''' </summary>
        Public Overridable Property LabourCostLW() As Decimal
            Get
                Return _labourCostLW
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_labourCostLW) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _labourCostLW.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_labourCostLW) IsNot Nothing)) Then
                    _labourCostLW = value
                    _items = Nothing
                    OnPropertyChanged("LabourCostLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceLabourCostLY and numerator of LabourCostPercentLY.
        ''' </summary>
        Public Overridable Property LabourCostLY() As Decimal
            Get
                Return _labourCostLY
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_labourCostLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _labourCostLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_labourCostLY) IsNot Nothing)) Then
                    _labourCostLY = value
                    _items = Nothing
                    OnPropertyChanged("LabourCostLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of LabourCostPercent and current term of both gross sales variances; nothing
        ''' checks it against NetSales or Transactions.
        ''' </summary>
        Public Overridable Property GrossSales() As Decimal
            Get
                Return _grossSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_grossSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _grossSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_grossSales) IsNot Nothing)) Then
                    _grossSales = value
                    _items = Nothing
                    OnPropertyChanged("GrossSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current term of VarianceSalesLWNet and VarianceSalesLYNet.
        ''' </summary>
        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _netSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing)) Then
                    _netSales = value
                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current count for both transaction variances.
        ''' </summary>
        Public Overridable Property Transactions() As Integer
            Get
                Return _transactions
            End Get
            Set(ByVal value As Integer)
                ' Integer.Equals is an exact comparison; as with the Decimal setters, the boxing
                ' checks never apply to an Integer.
                If (CObj(_transactions) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactions.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactions) IsNot Nothing)) Then
                    _transactions = value
                    _items = Nothing
                    OnPropertyChanged("Transactions")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as given rather than computed from GrossSales and Transactions, so updating only
        ''' one side leaves them disagreeing; read by the two gross ticket variances.
        ''' </summary>
        Public Overridable Property AverageTicket() As Decimal
            Get
                Return _averageTicket
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_averageTicket) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _averageTicket.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageTicket) IsNot Nothing)) Then
                    _averageTicket = value
                    _items = Nothing
                    OnPropertyChanged("AverageTicket")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored independently like AverageTicket and read by the two net ticket variances.
        ''' </summary>
        Public Overridable Property AverageTicketNet() As Decimal
            Get
                Return _averageTicketNet
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_averageTicketNet) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _averageTicketNet.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageTicketNet) IsNot Nothing)) Then
                    _averageTicketNet = value
                    _items = Nothing
                    OnPropertyChanged("AverageTicketNet")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceSalesLW and of LabourCostPercentLW.
        ''' </summary>
        Public Overridable Property GrossSalesLW() As Decimal
            Get
                Return _grossSalesLW
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_grossSalesLW) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _grossSalesLW.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_grossSalesLW) IsNot Nothing)) Then
                    _grossSalesLW = value
                    _items = Nothing
                    OnPropertyChanged("GrossSalesLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceSalesLY and of LabourCostPercentLY.
        ''' </summary>
        Public Overridable Property GrossSalesLY() As Decimal
            Get
                Return _grossSalesLY
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_grossSalesLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _grossSalesLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_grossSalesLY) IsNot Nothing)) Then
                    _grossSalesLY = value
                    _items = Nothing
                    OnPropertyChanged("GrossSalesLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceSalesLWNet only.
        ''' </summary>
        Public Overridable Property NetSalesLW() As Decimal
            Get
                Return _netSalesLW
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_netSalesLW) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _netSalesLW.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_netSalesLW) IsNot Nothing)) Then
                    _netSalesLW = value
                    _items = Nothing
                    OnPropertyChanged("NetSalesLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceSalesLYNet only.
        ''' </summary>
        Public Overridable Property NetSalesLY() As Decimal
            Get
                Return _netSalesLY
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_netSalesLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _netSalesLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_netSalesLY) IsNot Nothing)) Then
                    _netSalesLY = value
                    _items = Nothing
                    OnPropertyChanged("NetSalesLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceTransactionLW; 0 makes that variance return 0.
        ''' </summary>
        Public Overridable Property TransactionsLW() As Integer
            Get
                Return _transactionsLW
            End Get
            Set(ByVal value As Integer)
                If (CObj(_transactionsLW) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionsLW.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsLW) IsNot Nothing)) Then
                    _transactionsLW = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceTransactionLY; 0 makes that variance return 0.
        ''' </summary>
        Public Overridable Property TransactionsLY() As Integer
            Get
                Return _transactionsLY
            End Get
            Set(ByVal value As Integer)
                If (CObj(_transactionsLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionsLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionsLY) IsNot Nothing)) Then
                    _transactionsLY = value
                    _items = Nothing
                    OnPropertyChanged("TransactionsLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceAvgTicketLW.
        ''' </summary>
        Public Overridable Property AverageTicketLW() As Decimal
            Get
                Return _averageTicketLW
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_averageTicketLW) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _averageTicketLW.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageTicketLW) IsNot Nothing)) Then
                    _averageTicketLW = value
                    _items = Nothing
                    OnPropertyChanged("AverageTicketLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceAvgTicketLY.
        ''' </summary>
        Public Overridable Property AverageTicketLY() As Decimal
            Get
                Return _averageTicketLY
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_averageTicketLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _averageTicketLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageTicketLY) IsNot Nothing)) Then
                    _averageTicketLY = value
                    _items = Nothing
                    OnPropertyChanged("AverageTicketLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceAvgTicketNetLW.
        ''' </summary>
        Public Overridable Property AverageTicketNetLW() As Decimal
            Get
                Return _averageTicketNetLW
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_averageTicketNetLW) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _averageTicketNetLW.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageTicketNetLW) IsNot Nothing)) Then
                    _averageTicketNetLW = value
                    _items = Nothing
                    OnPropertyChanged("AverageTicketNetLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceAvgTicketNetLY.
        ''' </summary>
        Public Overridable Property AverageTicketNetLY() As Decimal
            Get
                Return _averageTicketNetLY
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_averageTicketNetLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _averageTicketNetLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageTicketNetLY) IsNot Nothing)) Then
                    _averageTicketNetLY = value
                    _items = Nothing
                    OnPropertyChanged("AverageTicketNetLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Current term of both cash variances; negative values are accepted as they are.
        ''' </summary>
        Public Overridable Property CashOverUnder() As Decimal
            Get
                Return _cashOverUnder
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_cashOverUnder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _cashOverUnder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashOverUnder) IsNot Nothing)) Then
                    _cashOverUnder = value
                    _items = Nothing
                    OnPropertyChanged("CashOverUnder")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceCashOverUnderLW; its sign sets the sign of that variance.
        ''' </summary>
        Public Overridable Property CashOverUnderLW() As Decimal
            Get
                Return _cashOverUnderLW
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_cashOverUnderLW) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _cashOverUnderLW.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashOverUnderLW) IsNot Nothing)) Then
                    _cashOverUnderLW = value
                    _items = Nothing
                    OnPropertyChanged("CashOverUnderLW")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Divisor of VarianceCashOverUnderLY; its sign sets the sign of that variance.
        ''' </summary>
        Public Overridable Property CashOverUnderLY() As Decimal
            Get
                Return _cashOverUnderLY
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_cashOverUnderLY) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _cashOverUnderLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashOverUnderLY) IsNot Nothing)) Then
                    _cashOverUnderLY = value
                    _items = Nothing
                    OnPropertyChanged("CashOverUnderLY")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No derived property reads it; Int32.MinValue is the fallback that Empty and the data
        ''' constructors use, while a parameterless instance holds 0.
        ''' </summary>
        Public Overridable Property PeriodNo() As Integer
            Get
                Return _periodNo
            End Get
            Set(ByVal value As Integer)
                If (CObj(_periodNo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _periodNo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_periodNo) IsNot Nothing)) Then
                    _periodNo = value
                    _items = Nothing
                    OnPropertyChanged("PeriodNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' No derived property reads it; like LiveLinkLastSale, it falls back to
        ''' MxConstants.DATETIME_NULL in Empty and the data constructors.
        ''' </summary>
        Public Overridable Property ReportDate() As DateTime
            Get
                Return _reportDate
            End Get
            Set(ByVal value As DateTime)
                If (CObj(_reportDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _reportDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reportDate) IsNot Nothing)) Then
                    _reportDate = value
                    _items = Nothing
                    OnPropertyChanged("ReportDate")
                End If
            End Set
        End Property
#End Region

#Region " Constructors "
        ''' <summary>
        ''' Leaves every field at its initializer or type default: zeros, EntityName Nothing,
        ''' PeriodNo 0 and both dates at DateTime's default, which differ from the fallbacks used by
        ''' Empty and the data constructors.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns every field directly, skipping the setters, so no notifications are raised and
        ''' _items stays Nothing until Items is first read. The 37 arguments are positional and many
        ''' are adjacent Decimals, so swapping two still compiles; keep call sites in field order.
        ''' </summary>
        Public Sub New(ByVal entityName As String, ByVal liveLinkLastSale As DateTime, ByVal wTDGrossSales As Decimal, ByVal wTDNetSales As Decimal, ByVal wTDTarget As Decimal, ByVal yTDGrossSales As Decimal, ByVal yTDNetSales As Decimal, ByVal yTDTarget As Decimal, ByVal lYWTDGrossSales As Decimal, ByVal lYWTDNetSales As Decimal, ByVal lYWTDTarget As Decimal, ByVal lYYTDGrossSales As Decimal, ByVal lYYTDNetSales As Decimal, ByVal lYYTDTarget As Decimal, ByVal labourCost As Decimal, ByVal labourCostLW As Decimal, ByVal labourCostLY As Decimal, ByVal grossSales As Decimal, ByVal netSales As Decimal, ByVal transactions As Integer, ByVal averageTicket As Decimal, ByVal averageTicketNet As Decimal, ByVal grossSalesLW As Decimal, ByVal grossSalesLY As Decimal, ByVal netSalesLW As Decimal, ByVal netSalesLY As Decimal, ByVal transactionsLW As Integer, ByVal transactionsLY As Integer, ByVal averageTicketLW As Decimal, ByVal averageTicketLY As Decimal, ByVal averageTicketNetLW As Decimal, ByVal averageTicketNetLY As Decimal, ByVal cashOverUnder As Decimal, ByVal cashOverUnderLW As Decimal, ByVal cashOverUnderLY As Decimal, ByVal periodNo As Integer, ByVal reportDate As DateTime)
            _entityName = entityName
            _liveLinkLastSale = liveLinkLastSale
            _wTDGrossSales = wTDGrossSales
            _wTDNetSales = wTDNetSales
            _wTDTarget = wTDTarget
            _yTDGrossSales = yTDGrossSales
            _yTDNetSales = yTDNetSales
            _yTDTarget = yTDTarget
            _lYWTDGrossSales = lYWTDGrossSales
            _lYWTDNetSales = lYWTDNetSales
            _lYWTDTarget = lYWTDTarget
            _lYYTDGrossSales = lYYTDGrossSales
            _lYYTDNetSales = lYYTDNetSales
            _lYYTDTarget = lYYTDTarget
            _labourCost = labourCost
            _labourCostLW = labourCostLW
            _labourCostLY = labourCostLY
            _grossSales = grossSales
            _netSales = netSales
            _transactions = transactions
            _averageTicket = averageTicket
            _averageTicketNet = averageTicketNet
            _grossSalesLW = grossSalesLW
            _grossSalesLY = grossSalesLY
            _netSalesLW = netSalesLW
            _netSalesLY = netSalesLY
            _transactionsLW = transactionsLW
            _transactionsLY = transactionsLY
            _averageTicketLW = averageTicketLW
            _averageTicketLY = averageTicketLY
            _averageTicketNetLW = averageTicketNetLW
            _averageTicketNetLY = averageTicketNetLY
            _cashOverUnder = cashOverUnder
            _cashOverUnderLW = cashOverUnderLW
            _cashOverUnderLY = cashOverUnderLY
            _periodNo = periodNo
            _reportDate = reportDate
        End Sub

        ''' <summary>
        ''' Reads each column by name through DataHelper.TryGetValueFromRow, giving the fallback as
        ''' the last argument. Column names must match these strings exactly. The fallbacks match
        ''' Empty except for EntityName, which falls back to Nothing here but to String.Empty in
        ''' Empty and the dictionary constructor.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _entityName = DataHelper.TryGetValueFromRow(Of String)(row, "EntityName", Nothing)
            _liveLinkLastSale = DataHelper.TryGetValueFromRow(Of DateTime)(row, "LiveLinkLastSale", MxConstants.DATETIME_NULL)
            _wTDGrossSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WTDGrossSales", 0D)
            _wTDNetSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WTDNetSales", 0D)
            _wTDTarget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WTDTarget", 0D)
            _yTDGrossSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "YTDGrossSales", 0D)
            _yTDNetSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "YTDNetSales", 0D)
            _yTDTarget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "YTDTarget", 0D)
            _lYWTDGrossSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LYWTDGrossSales", 0D)
            _lYWTDNetSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LYWTDNetSales", 0D)
            _lYWTDTarget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LYWTDTarget", 0D)
            _lYYTDGrossSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LYYTDGrossSales", 0D)
            _lYYTDNetSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LYYTDNetSales", 0D)
            _lYYTDTarget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LYYTDTarget", 0D)
            _labourCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LabourCost", 0D)
            _labourCostLW = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LabourCostLW", 0D)
            _labourCostLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LabourCostLY", 0D)
            _grossSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "GrossSales", 0D)
            _netSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSales", 0D)
            _transactions = DataHelper.TryGetValueFromRow(Of Integer)(row, "Transactions", 0)
            _averageTicket = DataHelper.TryGetValueFromRow(Of Decimal)(row, "AverageTicket", 0D)
            _averageTicketNet = DataHelper.TryGetValueFromRow(Of Decimal)(row, "AverageTicketNet", 0D)
            _grossSalesLW = DataHelper.TryGetValueFromRow(Of Decimal)(row, "GrossSalesLW", 0D)
            _grossSalesLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "GrossSalesLY", 0D)
            _netSalesLW = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSalesLW", 0D)
            _netSalesLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSalesLY", 0D)
            _transactionsLW = DataHelper.TryGetValueFromRow(Of Integer)(row, "TransactionsLW", 0)
            _transactionsLY = DataHelper.TryGetValueFromRow(Of Integer)(row, "TransactionsLY", 0)
            _averageTicketLW = DataHelper.TryGetValueFromRow(Of Decimal)(row, "AverageTicketLW", 0D)
            _averageTicketLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "AverageTicketLY", 0D)
            _averageTicketNetLW = DataHelper.TryGetValueFromRow(Of Decimal)(row, "AverageTicketNetLW", 0D)
            _averageTicketNetLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "AverageTicketNetLY", 0D)
            _cashOverUnder = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashOverUnder", 0D)
            _cashOverUnderLW = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashOverUnderLW", 0D)
            _cashOverUnderLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CashOverUnderLY", 0D)
            ' PeriodNo is the one Integer here whose fallback is Int32.MinValue rather than 0,
            ' matching Empty.
            _periodNo = DataHelper.TryGetValueFromRow(Of Integer)(row, "PeriodNo", Int32.MinValue)
            _reportDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "ReportDate", MxConstants.DATETIME_NULL)
        End Sub

        ''' <summary>
        ''' Closes the reader once the fields are read, so it suits a single-row result; use the
        ''' two-argument overload with False to build several entities from one reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Uses the same column names and fallbacks as the DataRow constructor, reading through
        ''' DataHelper.TryGetValueFromReader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
            _liveLinkLastSale = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "LiveLinkLastSale", MxConstants.DATETIME_NULL)
            _wTDGrossSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "WTDGrossSales", 0D)
            _wTDNetSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "WTDNetSales", 0D)
            _wTDTarget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "WTDTarget", 0D)
            _yTDGrossSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "YTDGrossSales", 0D)
            _yTDNetSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "YTDNetSales", 0D)
            _yTDTarget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "YTDTarget", 0D)
            _lYWTDGrossSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LYWTDGrossSales", 0D)
            _lYWTDNetSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LYWTDNetSales", 0D)
            _lYWTDTarget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LYWTDTarget", 0D)
            _lYYTDGrossSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LYYTDGrossSales", 0D)
            _lYYTDNetSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LYYTDNetSales", 0D)
            _lYYTDTarget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LYYTDTarget", 0D)
            _labourCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LabourCost", 0D)
            _labourCostLW = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LabourCostLW", 0D)
            _labourCostLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LabourCostLY", 0D)
            _grossSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "GrossSales", 0D)
            _netSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSales", 0D)
            _transactions = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Transactions", 0)
            _averageTicket = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageTicket", 0D)
            _averageTicketNet = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageTicketNet", 0D)
            _grossSalesLW = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "GrossSalesLW", 0D)
            _grossSalesLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "GrossSalesLY", 0D)
            _netSalesLW = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSalesLW", 0D)
            _netSalesLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSalesLY", 0D)
            _transactionsLW = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionsLW", 0)
            _transactionsLY = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TransactionsLY", 0)
            _averageTicketLW = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageTicketLW", 0D)
            _averageTicketLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageTicketLY", 0D)
            _averageTicketNetLW = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageTicketNetLW", 0D)
            _averageTicketNetLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AverageTicketNetLY", 0D)
            _cashOverUnder = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CashOverUnder", 0D)
            _cashOverUnderLW = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CashOverUnderLW", 0D)
            _cashOverUnderLY = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "CashOverUnderLY", 0D)
            _periodNo = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Int32.MinValue)
            _reportDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ReportDate", MxConstants.DATETIME_NULL)

            ' Closing happens only after every field is read; with closeAfterRead False the caller
            ' keeps the reader and is responsible for closing it.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Keys match the column names used by the other data constructors; only EntityName
        ''' differs, falling back to String.Empty rather than Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
            _liveLinkLastSale = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "LiveLinkLastSale", MxConstants.DATETIME_NULL)
            _wTDGrossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WTDGrossSales", 0D)
            _wTDNetSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WTDNetSales", 0D)
            _wTDTarget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WTDTarget", 0D)
            _yTDGrossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "YTDGrossSales", 0D)
            _yTDNetSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "YTDNetSales", 0D)
            _yTDTarget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "YTDTarget", 0D)
            _lYWTDGrossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LYWTDGrossSales", 0D)
            _lYWTDNetSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LYWTDNetSales", 0D)
            _lYWTDTarget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LYWTDTarget", 0D)
            _lYYTDGrossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LYYTDGrossSales", 0D)
            _lYYTDNetSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LYYTDNetSales", 0D)
            _lYYTDTarget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LYYTDTarget", 0D)
            _labourCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LabourCost", 0D)
            _labourCostLW = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LabourCostLW", 0D)
            _labourCostLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LabourCostLY", 0D)
            _grossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSales", 0D)
            _netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", 0D)
            _transactions = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Transactions", 0)
            _averageTicket = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageTicket", 0D)
            _averageTicketNet = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageTicketNet", 0D)
            _grossSalesLW = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSalesLW", 0D)
            _grossSalesLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSalesLY", 0D)
            _netSalesLW = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesLW", 0D)
            _netSalesLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSalesLY", 0D)
            _transactionsLW = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionsLW", 0)
            _transactionsLY = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionsLY", 0)
            _averageTicketLW = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageTicketLW", 0D)
            _averageTicketLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageTicketLY", 0D)
            _averageTicketNetLW = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageTicketNetLW", 0D)
            _averageTicketNetLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageTicketNetLY", 0D)
            _cashOverUnder = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashOverUnder", 0D)
            _cashOverUnderLW = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashOverUnderLW", 0D)
            _cashOverUnderLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CashOverUnderLY", 0D)
            _periodNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Int32.MinValue)
            _reportDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ReportDate", MxConstants.DATETIME_NULL)
        End Sub
#End Region

#Region " EntityBase Implementation "
        ''' <summary>
        ''' XmlIgnore keeps this cached dictionary out of XML serialization.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()>
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built on the first read after construction or after any setter changes a value;
                ' reads in between return the same dictionary instance.
                If Me._items Is Nothing Then
                    ' Values are boxed copies taken at build time, so editing an entry changes
                    ' neither the field nor the property.
                    Me._items = New System.Collections.Generic.Dictionary(Of String, Object)()
                    ' Keys equal the property names and follow field order. Dictionary.Add throws
                    ' on a repeated key, so a new field needs its own unique key here.
                    Me._items.Add("EntityName", Me._entityName)
                    Me._items.Add("LiveLinkLastSale", Me._liveLinkLastSale)
                    Me._items.Add("WTDGrossSales", Me._wTDGrossSales)
                    Me._items.Add("WTDNetSales", Me._wTDNetSales)
                    Me._items.Add("WTDTarget", Me._wTDTarget)
                    Me._items.Add("YTDGrossSales", Me._yTDGrossSales)
                    Me._items.Add("YTDNetSales", Me._yTDNetSales)
                    Me._items.Add("YTDTarget", Me._yTDTarget)
                    Me._items.Add("LYWTDGrossSales", Me._lYWTDGrossSales)
                    Me._items.Add("LYWTDNetSales", Me._lYWTDNetSales)
                    Me._items.Add("LYWTDTarget", Me._lYWTDTarget)
                    Me._items.Add("LYYTDGrossSales", Me._lYYTDGrossSales)
                    Me._items.Add("LYYTDNetSales", Me._lYYTDNetSales)
                    Me._items.Add("LYYTDTarget", Me._lYYTDTarget)
                    Me._items.Add("LabourCost", Me._labourCost)
                    Me._items.Add("LabourCostLW", Me._labourCostLW)
                    Me._items.Add("LabourCostLY", Me._labourCostLY)
                    Me._items.Add("GrossSales", Me._grossSales)
                    Me._items.Add("NetSales", Me._netSales)
                    Me._items.Add("Transactions", Me._transactions)
                    Me._items.Add("AverageTicket", Me._averageTicket)
                    Me._items.Add("AverageTicketNet", Me._averageTicketNet)
                    Me._items.Add("GrossSalesLW", Me._grossSalesLW)
                    Me._items.Add("GrossSalesLY", Me._grossSalesLY)
                    Me._items.Add("NetSalesLW", Me._netSalesLW)
                    Me._items.Add("NetSalesLY", Me._netSalesLY)
                    Me._items.Add("TransactionsLW", Me._transactionsLW)
                    Me._items.Add("TransactionsLY", Me._transactionsLY)
                    Me._items.Add("AverageTicketLW", Me._averageTicketLW)
                    Me._items.Add("AverageTicketLY", Me._averageTicketLY)
                    Me._items.Add("AverageTicketNetLW", Me._averageTicketNetLW)
                    Me._items.Add("AverageTicketNetLY", Me._averageTicketNetLY)
                    Me._items.Add("CashOverUnder", Me._cashOverUnder)
                    Me._items.Add("CashOverUnderLW", Me._cashOverUnderLW)
                    Me._items.Add("CashOverUnderLY", Me._cashOverUnderLY)
                    Me._items.Add("PeriodNo", Me._periodNo)
                    Me._items.Add("ReportDate", Me._reportDate)
                End If
                Return Me._items
            End Get
        End Property

        ''' <summary>
        ''' Builds the shared blank instance on first call and returns that same object on every
        ''' later call.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As DailyDashboardByStore
            Get
                If _empty Is Nothing Then
                    ' Values go through the setters. Most equal the defaults already present, so
                    ' those setters see no change and raise nothing. EntityName (Nothing to
                    ' String.Empty) and PeriodNo (0 to Int32.MinValue) do change, so their setters
                    ' fire.
                    Dim emptyInstance As New DailyDashboardByStore()
                    With emptyInstance
                        .EntityName = String.Empty
                        .LiveLinkLastSale = MxConstants.DATETIME_NULL
                        .WTDGrossSales = 0D
                        .WTDNetSales = 0D
                        .WTDTarget = 0D
                        .YTDGrossSales = 0D
                        .YTDNetSales = 0D
                        .YTDTarget = 0D
                        .LYWTDGrossSales = 0D
                        .LYWTDNetSales = 0D
                        .LYWTDTarget = 0D
                        .LYYTDGrossSales = 0D
                        .LYYTDNetSales = 0D
                        .LYYTDTarget = 0D
                        .LabourCost = 0D
                        .LabourCostLW = 0D
                        .LabourCostLY = 0D
                        .GrossSales = 0D
                        .NetSales = 0D
                        .Transactions = 0
                        .AverageTicket = 0D
                        .AverageTicketNet = 0D
                        .GrossSalesLW = 0D
                        .GrossSalesLY = 0D
                        .NetSalesLW = 0D
                        .NetSalesLY = 0D
                        .TransactionsLW = 0
                        .TransactionsLY = 0
                        .AverageTicketLW = 0D
                        .AverageTicketLY = 0D
                        .AverageTicketNetLW = 0D
                        .AverageTicketNetLY = 0D
                        .CashOverUnder = 0D
                        .CashOverUnderLW = 0D
                        .CashOverUnderLY = 0D
                        .PeriodNo = Int32.MinValue
                        .ReportDate = MxConstants.DATETIME_NULL
                    End With
                    ' Published to the shared field only after every property has been set.
                    _empty = emptyInstance
                End If
                ' The returned object is mutable and shared, so setting a property on it changes
                ' what every later call to Empty returns.
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Collects by reflection the PropertyInfo of each of the 37 stored properties, in the same
        ''' order as Items; the derived ratio properties are not included. Type.GetProperty yields
        ''' Nothing for an unknown name, so renaming a property means renaming its string here as
        ''' well.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection
            Dim entityType As Type = GetType(DailyDashboardByStore)
            info.Add(entityType.GetProperty("EntityName"))
            info.Add(entityType.GetProperty("LiveLinkLastSale"))
            info.Add(entityType.GetProperty("WTDGrossSales"))
            info.Add(entityType.GetProperty("WTDNetSales"))
            info.Add(entityType.GetProperty("WTDTarget"))
            info.Add(entityType.GetProperty("YTDGrossSales"))
            info.Add(entityType.GetProperty("YTDNetSales"))
            info.Add(entityType.GetProperty("YTDTarget"))
            info.Add(entityType.GetProperty("LYWTDGrossSales"))
            info.Add(entityType.GetProperty("LYWTDNetSales"))
            info.Add(entityType.GetProperty("LYWTDTarget"))
            info.Add(entityType.GetProperty("LYYTDGrossSales"))
            info.Add(entityType.GetProperty("LYYTDNetSales"))
            info.Add(entityType.GetProperty("LYYTDTarget"))
            info.Add(entityType.GetProperty("LabourCost"))
            info.Add(entityType.GetProperty("LabourCostLW"))
            info.Add(entityType.GetProperty("LabourCostLY"))
            info.Add(entityType.GetProperty("GrossSales"))
            info.Add(entityType.GetProperty("NetSales"))
            info.Add(entityType.GetProperty("Transactions"))
            info.Add(entityType.GetProperty("AverageTicket"))
            info.Add(entityType.GetProperty("AverageTicketNet"))
            info.Add(entityType.GetProperty("GrossSalesLW"))
            info.Add(entityType.GetProperty("GrossSalesLY"))
            info.Add(entityType.GetProperty("NetSalesLW"))
            info.Add(entityType.GetProperty("NetSalesLY"))
            info.Add(entityType.GetProperty("TransactionsLW"))
            info.Add(entityType.GetProperty("TransactionsLY"))
            info.Add(entityType.GetProperty("AverageTicketLW"))
            info.Add(entityType.GetProperty("AverageTicketLY"))
            info.Add(entityType.GetProperty("AverageTicketNetLW"))
            info.Add(entityType.GetProperty("AverageTicketNetLY"))
            info.Add(entityType.GetProperty("CashOverUnder"))
            info.Add(entityType.GetProperty("CashOverUnderLW"))
            info.Add(entityType.GetProperty("CashOverUnderLY"))
            info.Add(entityType.GetProperty("PeriodNo"))
            info.Add(entityType.GetProperty("ReportDate"))

            Return info
        End Function

        ''' <summary>
        ''' Returns a freshly built copy of PropertyInformation's list, so reader-based and general
        ''' property lists always contain the same properties.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
