' Extends the projection with values that are not stored in the generated fields: item and sales
' item descriptions and a forecasting adjustment, all set by callers. It derives rounded counts, a
' formatted trading date, an interval clock time and a sort key from the stored fields, and
' computes variance ratios, a ticket average and an actual-to-forecast ratio. Add sums another
' projection's measures into this one and CheckNan clears NaN or infinite counts, both through the
' property setters. SetCalendarDateTime and the seven-argument constructor write backing fields
' directly and so raise no PropertyChanged.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports RENVATEC.Utilities.Gui
Imports Brinofen.BusinessObjects.Projections

Namespace Projections
    Partial Public Class SalesProjection

        ''' <summary>
        ''' These three fields sit outside Items, ToString and PropertyInformation, and neither the
        ''' loaders nor the copy constructor fill them. Their setters store the value without
        ''' raising PropertyChanged or clearing Items.
        ''' </summary>
        Private _itemDesc As String = Nothing
        Private _salesItemDesc As String = Nothing
        Private _adjustment As ForecastingAdjustmentInfo

        ''' <summary>
        ''' Construct new SalesProjection
        ''' </summary>
        ''' <param name="contentType">Whether this is revenue data or labor cost data.</param>
        ''' <param name="coverType">Filter category such as Revenue Center, Region, etc.</param>
        ''' <param name="entityId">Filter category ID such as RevenueCenterID or RegionID</param>
        ''' <param name="salesItemId"></param>
        ''' <param name="itemId"></param>
        ''' <param name="startDate"></param>
        ''' <param name="endDate"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal contentType As ProjectionContentType, ByVal coverType As ProjectionCoverType, ByVal entityId As Long, _
            ByVal salesItemId As Long, ByVal itemId As Long, ByVal startDate As Date, ByVal endDate As Date)
            ' This fills only the key fields given, writing the backing fields directly, and
            ' stores startDate as both TradingDate and StartDate. Everything else keeps its
            ' initializer, so ServiceType is 0, ItemCode is Nothing, CalendarDateTime is
            ' Date.MinValue and TimeFormat is "HH:mm".
            _contentType = contentType
            _coverType = coverType
            _entityID = entityId
            _salesItemID = salesItemId
            _itemID = itemId
            _tradingDate = startDate
            _startDate = startDate
            _endDate = endDate
        End Sub

        Public ReadOnly Property AdjustedForecastQuantityRounded() As Double
            Get
                Dim value As Double = 0.0
                Try
                    ' MidpointRounding.AwayFromZero turns 2.5 into 3 and -2.5 into -3, where the
                    ' default banker's rounding would give 2 and -2. With zero digits the result
                    ' is a whole number, still typed as Double.
                    value = Math.Round(AdjustedForecastQuantity, 0, MidpointRounding.AwayFromZero)
                Catch ex As Exception
                    value = 0.0
                End Try
                Return value
            End Get
        End Property

        Public ReadOnly Property OriginalForecastQuantityNoPastAdjustmentsRounded() As Double
            Get
                Dim value As Double = 0.0
                Try
                    ' Math.Round passes NaN and infinities through unchanged, so a NaN stored
                    ' value reads back as NaN here, not as the 0.0 set in the Catch branch.
                    value = Math.Round(OriginalForecastQuantityNoPastAdjustment, 0, MidpointRounding.AwayFromZero)
                Catch ex As Exception
                    value = 0.0
                End Try
                Return value
            End Get
        End Property

        Public ReadOnly Property AdjustedForecastTransactionRounded() As Double
            Get
                Dim value As Double = 0.0
                Try
                    value = Math.Round(AdjustedForecastTransaction, 0, MidpointRounding.AwayFromZero)
                Catch ex As Exception
                    value = 0.0
                End Try
                Return value
            End Get
        End Property

        Public ReadOnly Property OriginalForecastTransactionNoPastAdjustmentsRounded() As Double
            Get
                Dim value As Double = 0.0
                Try
                    value = Math.Round(OriginalForecastTransactionNoPastAdjustment, 0, MidpointRounding.AwayFromZero)
                Catch ex As Exception
                    value = 0.0
                End Try
                Return value
            End Get
        End Property

        Public ReadOnly Property TradingDateString() As String
            Get
                ' This gives a two-digit day and the current culture's abbreviated month name, for
                ' example 05 Mar in an English culture. The year and time of day are dropped, so
                ' rows from different years can show the same text.
                Return Me.TradingDate.ToString("dd MMM")
            End Get
        End Property

        ''' <summary>
        ''' Description of Item
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' This description may differ across Sites.
        ''' <para>This property must be set externally.</para>
        ''' </remarks>
        Public Property ItemDescription() As String
            Get
                Return _itemDesc
            End Get
            Set(ByVal value As String)
                _itemDesc = value
            End Set
        End Property

        ''' <summary>
        ''' Product (not Item) description of SalesItem
        ''' </summary>
        ''' <value></value>
        ''' <remarks>
        ''' This description of the product that the Item associated with the SalesItem.
        ''' <para>For Labor Cost projections null or empty can be expected.</para>
        ''' <para>This property must be set externally.</para>
        ''' </remarks>
        Public Property SalesItemDescription() As String
            Get
                Return _salesItemDesc
            End Get
            Set(ByVal value As String)
                _salesItemDesc = value
            End Set
        End Property

        Public Property Adjustment() As ForecastingAdjustmentInfo
            Get
                Return _adjustment
            End Get
            Set(ByVal value As ForecastingAdjustmentInfo)
                _adjustment = value
            End Set
        End Property

        Public ReadOnly Property Minute() As String
            Get
                ' The fixed base day only anchors AddMinutes. With TimeFormat "HH:mm", MinuteStart
                ' 570 gives 09:30, and 1500 runs past midnight to 01:00 of the next day, which
                ' still prints as 01:00.
                Dim d As New Date(2000, 1, 1)
                d = d.AddMinutes(Me.MinuteStart)
                Return d.ToString(Me.TimeFormat)
            End Get
        End Property

        Public ReadOnly Property SortableItemCode() As String
            Get
                Dim code As String
                ' An ItemID of 0 gets "ZZZZZZZZ", so those rows sort after codes such as "A100" or
                ' "9001". Any other ItemID returns ItemCode unchanged, Nothing included.
                If Me.ItemID = 0 Then
                    code = "ZZZZZZZZ"
                Else
                    code = Me.ItemCode
                End If
                Return code
            End Get
        End Property

        ''' <summary>
        ''' This sums all eighteen measure values of the given projection into this one through the
        ''' setters, so each changed total raises PropertyChanged and clears Items; key, date and
        ''' timing fields are left as they are. Only the source side passes through GetNotNull:
        ''' ActualAmount 100 plus a source value of 25 gives 125, while a source value of
        ''' Decimal.MinValue adds 0. A Nothing projection throws NullReferenceException, and a
        ''' Decimal sum past Decimal.MaxValue throws OverflowException.
        ''' </summary>
        Public Sub Add(ByVal projection As SalesProjection)
            With projection
                ActualAmount += GetNotNull(.ActualAmount)
                OriginalForecastAmount += GetNotNull(.OriginalForecastAmount)
                OriginalForecastAmountNoPastAdjustment += GetNotNull(.OriginalForecastAmountNoPastAdjustment)
                LastYearAmount += GetNotNull(.LastYearAmount)
                PlanAmount += GetNotNull(.PlanAmount)
                AdjustedForecastAmount += GetNotNull(.AdjustedForecastAmount)

                ActualTransaction += GetNotNull(.ActualTransaction)
                OriginalForecastTransaction += GetNotNull(.OriginalForecastTransaction)
                OriginalForecastTransactionNoPastAdjustment += GetNotNull(.OriginalForecastTransactionNoPastAdjustment)
                LastYearTransaction += GetNotNull(.LastYearTransaction)
                PlanTransaction += GetNotNull(.PlanTransaction)
                AdjustedForecastTransaction += GetNotNull(.AdjustedForecastTransaction)

                ActualQuantity += GetNotNull(.ActualQuantity)
                OriginalForecastQuantity += GetNotNull(.OriginalForecastQuantity)
                OriginalForecastQuantityNoPastAdjustment += GetNotNull(.OriginalForecastQuantityNoPastAdjustment)
                LastYearQuantity += GetNotNull(.LastYearQuantity)
                PlanQuantity += GetNotNull(.PlanQuantity)
                AdjustedForecastQuantity += GetNotNull(.AdjustedForecastQuantity)
            End With
        End Sub

        Public Sub CheckNan()
            ' This covers four Double measures only: the two original forecast counts and the two
            ' actual counts. Each reset goes through the setter and so raises PropertyChanged.
            If IsNaNOrInfinity(Me.OriginalForecastTransaction) Then Me.OriginalForecastTransaction = 0
            If IsNaNOrInfinity(Me.OriginalForecastQuantity) Then Me.OriginalForecastQuantity = 0

            If IsNaNOrInfinity(Me.ActualTransaction) Then Me.ActualTransaction = 0
            If IsNaNOrInfinity(Me.ActualQuantity) Then Me.ActualQuantity = 0
        End Sub

        Private Shared Function IsNaNOrInfinity(ByVal value As Double) As Boolean

            If Double.IsInfinity(value) OrElse Double.IsNaN(value) Then
                Return True
            End If

            Return False

        End Function

        ''' <summary>
        ''' Calendar Date and Time of the projected 15-Minute Interval
        ''' </summary>
        ''' <param name="openTime">Opening time of the Revenue Center</param>
        ''' <remarks>
        ''' This property must be set externally. 
        ''' MinuteStart can be used to set the date Time using the Opening Time of the revenue center.
        ''' CalendarDateTime will be same as the Troughput and Transactions date for Operational day but will be its 
        ''' next date for pseudo day.
        ''' </remarks>
        Public Sub SetCalendarDateTime(ByVal openTime As DateTime, ByVal closeTime As DateTime, ByVal selectedTradingDate As DateTime)
            'Compare if the selected trading date is same as of the tradeingDate of the salesProjection
            'This condition has been used to ensure the intervals falling on the selected trading date 
            'gets date assigned to it. 
            If TradingDate = selectedTradingDate Then
                ' A start minute that lands before openTime on the trading date is moved to the
                ' next day. With TradingDate D at midnight and openTime D 06:00, MinuteStart 60
                ' gives D 01:00, which is earlier, so CalendarDateTime becomes D+1 01:00, while
                ' MinuteStart 390 stays on D at 06:30. openTime must carry the trading date itself
                ' for this test to compare times of day.
                If TradingDate.AddMinutes(Me.MinuteStart) < openTime Then
                    _calendarDateTime = TradingDate.AddDays(1)
                Else
                    _calendarDateTime = TradingDate
                End If

                _calendarDateTime = _calendarDateTime.AddMinutes(Me.MinuteStart)
                ' Intervals are counted in 15-minute steps from openTime, starting at 1: D 06:30
                ' gives 30 / 15 + 1 = 3, and D+1 01:00 gives 1140 / 15 + 1 = 77. Math.Round uses
                ' banker's rounding, so an offset of 7 minutes gives 1.47 and interval 1, while 8
                ' minutes gives 1.53 and interval 2. Both fields are written directly, so a built
                ' Items keeps the old values.
                Me._intervalNumber = CShort(Math.Round(((Me._calendarDateTime - openTime).TotalMinutes / 15) + 1))
            End If

        End Sub
#Region "FORECASTING VARIANCES"
        Public ReadOnly Property VarianceActualToForecastAmount() As Double
            Get
                ' This is the relative difference of actual from adjusted forecast: ActualAmount
                ' 110 against 100 gives (110 - 100) / 100 = 0.1. An adjusted forecast of zero or
                ' Decimal.MinValue gives 0 instead of a division error, and the Decimal quotient
                ' is converted to Double only at the end.
                Return Convert.ToDouble(If(Me.AdjustedForecastAmount <> [Decimal].Zero AndAlso Me.AdjustedForecastAmount <> [Decimal].MinValue, (Me.ActualAmount - Me.AdjustedForecastAmount) / Me.AdjustedForecastAmount, [Decimal].Zero))
            End Get
        End Property
        Public ReadOnly Property VarianceLastYearToForecastAmount() As Double
            Get 'Last Year Amount -  Adjusted Forecast Amount  / Adjusted Forecast Amount
                Return Convert.ToDouble(If(Me.AdjustedForecastAmount <> [Decimal].Zero AndAlso Me.AdjustedForecastAmount <> [Decimal].MinValue, (Me.LastYearAmount - Me.AdjustedForecastAmount) / Me.AdjustedForecastAmount, [Decimal].Zero))
            End Get
        End Property
        Public ReadOnly Property VariancePlanToForecastAmount() As Double
            Get
                Return Convert.ToDouble(If(Me.AdjustedForecastAmount <> [Decimal].Zero AndAlso Me.AdjustedForecastAmount <> [Decimal].MinValue, (Me.PlanAmount - Me.AdjustedForecastAmount) / Me.AdjustedForecastAmount, [Decimal].Zero))
            End Get
        End Property
        Public ReadOnly Property VarianceForecastToActualAmount() As Double
            Get
                ' This is the same ratio with actual as the base: forecast 90 against actual 100
                ' gives -0.1, and an actual of zero or Decimal.MinValue gives 0.
                Return Convert.ToDouble(If(Me.ActualAmount <> [Decimal].Zero AndAlso Me.ActualAmount <> [Decimal].MinValue, (Me.AdjustedForecastAmount - Me.ActualAmount) / Me.ActualAmount, [Decimal].Zero))
            End Get
        End Property
        Public ReadOnly Property VarianceLastYearToActualAmount() As Double
            Get
                Return Convert.ToDouble(If(Me.ActualAmount <> [Decimal].Zero AndAlso Me.ActualAmount <> [Decimal].MinValue, (Me.LastYearAmount - Me.ActualAmount) / Me.ActualAmount, [Decimal].Zero))
            End Get
        End Property
        Public ReadOnly Property VariancePlanToActualAmount() As Double
            Get
                Return Convert.ToDouble(If(Me.ActualAmount <> [Decimal].Zero AndAlso Me.ActualAmount <> [Decimal].MinValue, (Me.PlanAmount - Me.ActualAmount) / Me.ActualAmount, [Decimal].Zero))
            End Get
        End Property


        Public ReadOnly Property VarianceAdjustedToOriginalForecastAmountNoPastAdjustment() As Double
            Get
                ' This measures how far the adjusted forecast moved from
                ' OriginalForecastAmountNoPastAdjustment: 120 against 100 gives (120 - 100) / 100
                ' = 0.2.
                Return Convert.ToDouble(If(Me.OriginalForecastAmountNoPastAdjustment <> [Decimal].Zero AndAlso Me.OriginalForecastAmountNoPastAdjustment <> [Decimal].MinValue, (Me.AdjustedForecastAmount - Me.OriginalForecastAmountNoPastAdjustment) / Me.OriginalForecastAmountNoPastAdjustment, [Decimal].Zero))
            End Get
        End Property
        Public ReadOnly Property VarianceActualToForecastTransaction() As Double
            Get
                ' The Double versions test the denominator by exact equality. Both 0 and -0.0
                ' return 0, but a NaN denominator passes the test and the result is NaN, and a
                ' tiny non-zero denominator such as 0.001 gives a very large ratio.
                If Me.AdjustedForecastTransaction = 0 OrElse Me.AdjustedForecastTransaction = Double.MinValue Then Return 0
                Return (Me.ActualTransaction - Me.AdjustedForecastTransaction) / Me.AdjustedForecastTransaction
            End Get
        End Property
        Public ReadOnly Property VarianceLastYearToForecastTransaction() As Double
            Get
                If Me.AdjustedForecastTransaction = 0 OrElse Me.AdjustedForecastTransaction = Double.MinValue Then Return 0
                Return (Me.LastYearTransaction - Me.AdjustedForecastTransaction) / Me.AdjustedForecastTransaction
            End Get
        End Property
        Public ReadOnly Property VariancePlanToForecastTransaction() As Double
            Get
                If Me.AdjustedForecastTransaction = 0 OrElse Me.AdjustedForecastTransaction = Double.MinValue Then Return 0
                Return (Me.PlanTransaction - Me.AdjustedForecastTransaction) / Me.AdjustedForecastTransaction
            End Get
        End Property
        Public ReadOnly Property VarianceForecastToActualTransaction() As Double
            Get
                ' Here the base is ActualTransaction: 44 forecast against 40 actual gives (44 -
                ' 40) / 40 = 0.1.
                If Me.ActualTransaction = 0 OrElse Me.ActualTransaction = Double.MinValue Then Return 0
                Return (Me.AdjustedForecastTransaction - Me.ActualTransaction) / Me.ActualTransaction
            End Get
        End Property
        Public ReadOnly Property VarianceLastYearToActualTransaction() As Double
            Get
                If Me.ActualTransaction = 0 OrElse Me.ActualTransaction = Double.MinValue Then Return 0
                Return (Me.LastYearTransaction - Me.ActualTransaction) / Me.ActualTransaction
            End Get
        End Property
        Public ReadOnly Property VariancePlanToActualTransaction() As Double
            Get
                If Me.ActualTransaction = 0 OrElse Me.ActualTransaction = Double.MinValue Then Return 0
                Return (Me.PlanTransaction - Me.ActualTransaction) / Me.ActualTransaction
            End Get
        End Property


        Public ReadOnly Property VarianceActualToForecastQuantity() As Double
            Get
                If Me.AdjustedForecastQuantity = 0 OrElse Me.AdjustedForecastQuantity = Double.MinValue Then Return 0
                Return (Me.ActualQuantity - Me.AdjustedForecastQuantity) / Me.AdjustedForecastQuantity
            End Get
        End Property
        Public ReadOnly Property VarianceLastYearToForecastQuantity() As Double
            Get
                If Me.AdjustedForecastQuantity = 0 OrElse Me.AdjustedForecastQuantity = Double.MinValue Then Return 0
                Return (Me.LastYearQuantity - Me.AdjustedForecastQuantity) / Me.AdjustedForecastQuantity
            End Get
        End Property
        Public ReadOnly Property VariancePlanToForecastQuantity() As Double
            Get
                If Me.AdjustedForecastQuantity = 0 OrElse Me.AdjustedForecastQuantity = Double.MinValue Then Return 0
                Return (Me.PlanQuantity - Me.AdjustedForecastQuantity) / Me.AdjustedForecastQuantity
            End Get
        End Property
        Public ReadOnly Property VarianceForecastToActualQuantity() As Double
            Get
                If Me.ActualQuantity = 0 OrElse Me.ActualQuantity = Double.MinValue Then Return 0
                Return (Me.AdjustedForecastQuantity - Me.ActualQuantity) / Me.ActualQuantity
            End Get
        End Property
        Public ReadOnly Property VarianceLastYearToActualQuantity() As Double
            Get
                If Me.ActualQuantity = 0 OrElse Me.ActualQuantity = Double.MinValue Then Return 0
                Return (Me.LastYearQuantity - Me.ActualQuantity) / Me.ActualQuantity
            End Get
        End Property
        Public ReadOnly Property VariancePlanToActualQuantity() As Double
            Get
                If Me.ActualQuantity = 0 OrElse Me.ActualQuantity = Double.MinValue Then Return 0
                Return (Me.PlanQuantity - Me.ActualQuantity) / Me.ActualQuantity
            End Get
        End Property

#End Region

#Region "FORECASTING TICKET AVERAGE"
        Public ReadOnly Property TicketAverage() As Double
            Get
                ' This is the average amount per forecast transaction: AdjustedForecastAmount 500
                ' over AdjustedForecastTransaction 40 gives 12.5. The Decimal amount is widened to
                ' Double for the division.
                If Me.AdjustedForecastTransaction = 0 OrElse Me.AdjustedForecastTransaction = Double.MinValue Then Return 0
                Return Me.AdjustedForecastAmount / Me.AdjustedForecastTransaction
            End Get
        End Property
#End Region

        Public ReadOnly Property ActualToForecastRatio() As Double
            Get
                ' This is a plain quotient rather than a difference: actual 90 against forecast
                ' 100 gives 0.9. That equals VarianceActualToForecastAmount (-0.1) plus 1 whenever
                ' the forecast is neither zero nor Decimal.MinValue; otherwise both are 0.
                Return Convert.ToDouble(If(Me.AdjustedForecastAmount <> [Decimal].Zero AndAlso Me.AdjustedForecastAmount <> [Decimal].MinValue, (Me.ActualAmount / Me.AdjustedForecastAmount), [Decimal].Zero))
            End Get
        End Property

        Private Function GetNotNull(ByVal amount As Decimal) As Decimal
            ' This maps MinValue to 0 so that Add does not sum it. The Decimal and Double
            ' overloads are picked by the argument type at each call in Add.
            If amount = [Decimal].MinValue Then Return 0
            Return amount
        End Function

        Private Function GetNotNull(ByVal value As Double) As Double
            If value = Double.MinValue Then Return 0
            Return value
        End Function

    End Class
End Namespace
