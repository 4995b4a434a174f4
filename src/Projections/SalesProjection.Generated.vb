' Holds one projection row: a key of cover type, content type, entity, dates, service type and
' item identifiers, plus amount, transaction and quantity measures for actual, original forecast
' (with and without past adjustment), last year, plan and adjusted forecast, and interval timing
' fields. The DataRow, IDataReader and IDictionary constructors read the same 32 names through
' DataHelper with a fixed default per field. Every setter stores only a changed value, discards
' the cached Items dictionary and raises PropertyChanged. Items, ToString and PropertyInformation
' expose the fields by string name in one fixed order, and Empty returns one shared instance
' holding the dictionary constructor's defaults.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Text
Imports System.Collections.Generic
Imports System.Reflection
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

Namespace Projections
    <Serializable()> _
    Partial Public Class SalesProjection
        Inherits EntityBase
        ''' <summary>
        ''' The coverage of the projection data, for example Gross Revenue, Labor Cost, etc.
        ''' </summary>
        ''' <value></value>
        ''' <returns>The coverage of the projection data type ProjectionCoverType (integer).</returns>
        ''' <remarks>
        ''' This property is a primary key.
        ''' </remarks>
        Public Overridable Property CoverType() As ProjectionCoverType
            Get
                ' Enum value 0 is the default that the row, reader and dictionary constructors
                ' pass for this key. It is also the value Empty sets, and what the parameterless
                ' constructor leaves in the field.
                Return Me._coverType
            End Get
            Set(ByVal value As ProjectionCoverType)
                ' CObj boxes the value, so the Is Nothing tests never succeed for a value type and
                ' the check reduces to Not Equals. Setting a value equal to the current one
                ' changes nothing and raises no event. A different value is stored, the cached Items
                ' dictionary is dropped so the next read rebuilds it, and PropertyChanged is raised
                ' with the property name. Every value-type setter below follows this rule.
                If ((CObj(Me._coverType) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._coverType.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._coverType) Is Nothing))) Then
                    Me._coverType = value
                    ' Items is cleared before OnPropertyChanged, so anything that reads Items from
                    ' inside that call gets the new value.
                    Me._items = Nothing
                    ' The name is a plain string literal that the compiler does not check.
                    ' Renaming this property means updating it here and in the matching Items,
                    ' ToString and PropertyInformation entries.
                    Me.OnPropertyChanged("CoverType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Indicates whether the values are related to Sales or Labor.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Content Type.</returns>
        ''' <remarks>
        ''' This property is a primary key.
        ''' </remarks>
        Public Overridable Property ContentType() As ProjectionContentType
            Get
                ' The seven-argument constructor takes contentType as its first parameter and
                ' coverType as its second, the reverse of the full constructor further down, so
                ' check argument order when moving a call from one to the other.
                Return Me._contentType
            End Get
            Set(ByVal value As ProjectionContentType)
                If ((CObj(Me._contentType) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._contentType.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._contentType) Is Nothing))) Then
                    Me._contentType = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ContentType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The row, reader and dictionary constructors and Empty use Long.MinValue as the default
        ''' here, but the parameterless constructor leaves 0. Code that tests for an unset entity
        ''' has to allow for both values.
        ''' </summary>
        Public Overridable Property EntityID() As Long
            Get
                Return Me._entityID
            End Get
            Set(ByVal value As Long)
                If ((CObj(Me._entityID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._entityID.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._entityID) Is Nothing))) Then
                    Me._entityID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("EntityID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the tradingDate.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Trading Date.</returns>
        ''' <remarks>
        ''' This property is a primary key.
        ''' </remarks>
        Public Overridable Property TradingDate() As Date
            Get
                ' SetCalendarDateTime compares this value for exact equality with the selected
                ' trading date, time of day included. TradingDateString formats it as "dd MMM".
                ' The seven-argument constructor sets it to the same value as StartDate.
                Return Me._tradingDate
            End Get
            Set(ByVal value As Date)
                ' Date.Equals compares ticks only and ignores Kind, so a value that differs from
                ' the stored one only in being marked UTC or local is not stored and raises no
                ' event.
                If ((CObj(Me._tradingDate) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._tradingDate.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._tradingDate) Is Nothing))) Then
                    Me._tradingDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("TradingDate")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Integer.MinValue is the default that the data constructors pass and that Empty sets,
        ''' whereas the parameterless and seven-argument constructors leave 0.
        ''' </summary>
        Public Overridable Property ServiceType() As Integer
            Get
                Return Me._serviceType
            End Get
            Set(ByVal value As Integer)
                If ((CObj(Me._serviceType) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._serviceType.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._serviceType) Is Nothing))) Then
                    Me._serviceType = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ServiceType")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the CalendarDate.
        ''' </summary>
        ''' <value></value>
        ''' <returns>CalendarDate.</returns>
        ''' <remarks>
        ''' This property is a primary key.
        ''' </remarks>
        Public Overridable Property CalendarDateTime() As Date
            Get
                ' SetCalendarDateTime writes the backing field directly rather than through this
                ' setter, so that computation raises no PropertyChanged and does not reset Items.
                ' The name is left out of ReaderPropertyInformation, although the reader
                ' constructor still reads a CalendarDateTime column.
                Return Me._calendarDateTime
            End Get
            Set(ByVal value As Date)
                If ((CObj(Me._calendarDateTime) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._calendarDateTime.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._calendarDateTime) Is Nothing))) Then
                    Me._calendarDateTime = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("CalendarDateTime")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Start date of the interval
        ''' </summary>
        ''' <value></value>
        ''' <returns>StartDate.</returns>
        ''' <remarks>
        ''' This property is a primary key.
        ''' </remarks>
        Public Overridable Property StartDate() As Date
            Get
                ' The seven-argument constructor copies its startDate into both this field and
                ' TradingDate. StartDate and EndDate are both absent from
                ' ReaderPropertyInformation.
                Return Me._startDate
            End Get
            Set(ByVal value As Date)
                If ((CObj(Me._startDate) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._startDate.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._startDate) Is Nothing))) Then
                    Me._startDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("StartDate")
                End If
            End Set
        End Property
        ''' <value></value>
        ''' <returns>EndTime.</returns>
        ''' <remarks>
        ''' This property is a primary key.
        ''' </remarks>
        Public Overridable Property EndDate() As Date
            Get
                ' EndDate and StartDate are stored independently. No member of this class compares
                ' them or relates one to the other.
                Return Me._endDate
            End Get
            Set(ByVal value As Date)
                If ((CObj(Me._endDate) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._endDate.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._endDate) Is Nothing))) Then
                    Me._endDate = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("EndDate")
                End If
            End Set
        End Property
        ''' <value></value>
        ''' <returns>ItemID.</returns>
        ''' <remarks>
        ''' This property is a primary key.
        ''' </remarks>
        Public Overridable Property ItemID() As Long
            Get
                ' SortableItemCode treats an ItemID of 0 as having no item code. Every loader and
                ' Empty also use 0 as the default for this field.
                Return Me._itemID
            End Get
            Set(ByVal value As Long)
                If ((CObj(Me._itemID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._itemID.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._itemID) Is Nothing))) Then
                    Me._itemID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ItemID")
                End If
            End Set
        End Property
        Public Overridable Property SalesItemID() As Long
            Get
                ' SalesItemID also defaults to 0 in every loader and in Empty. The seven-argument
                ' constructor sets it from its salesItemId argument.
                Return Me._salesItemID
            End Get
            Set(ByVal value As Long)
                If ((CObj(Me._salesItemID) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._salesItemID.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._salesItemID) Is Nothing))) Then
                    Me._salesItemID = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("SalesItemID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the item code.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Item code.</returns>
        Public Overridable Property ItemCode() As String
            Get
                ' Defaults differ by source. The row and reader constructors pass Nothing, the
                ' dictionary constructor and Empty pass String.Empty, and the parameterless
                ' constructor leaves Nothing. ToString then prints ItemCode='null' for Nothing but
                ' ItemCode='' for an empty string.
                Return Me._itemCode
            End Get
            Set(ByVal value As String)
                ' Unlike the value-type setters, these null tests are real. Going from Nothing to
                ' "" counts as a change and raises PropertyChanged, as does going from "" to
                ' Nothing. A non-null value is compared with String.Equals, which is ordinal and
                ' case-sensitive, so "ab12" replacing "AB12" is stored.
                If ((Me._itemCode Is Nothing) AndAlso (Not (value) Is Nothing)) _
                            OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._itemCode.Equals(value))) _
                            OrElse ((value Is Nothing) AndAlso (Not (Me._itemCode) Is Nothing))) Then
                    Me._itemCode = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the actualAmount.
        ''' </summary>
        ''' <value></value>
        ''' <returns>actualAmount.</returns>
        Public Overridable Property ActualAmount() As Decimal
            Get
                ' Decimal measures start at zero from their initializers and every loader. The
                ' Variance and ratio properties return 0 when their Decimal denominator is zero or
                ' Decimal.MinValue.
                Return Me._actualAmount
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value, not scale. Assigning 1.00 when 1.0 is
                ' stored is treated as no change, so the field keeps 1.0 and ToString still shows
                ' 1.0.
                If ((CObj(Me._actualAmount) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._actualAmount.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._actualAmount) Is Nothing))) Then
                    Me._actualAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ActualAmount")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the originalForecastAmount.
        ''' </summary>
        ''' <value></value>
        ''' <returns>originalForecastAmount.</returns>
        Public Overridable Property OriginalForecastAmount() As Decimal
            Get
                ' Add sums this across projections, but CheckNan leaves every Decimal field alone,
                ' since Decimal has no NaN or infinity.
                Return Me._originalForecastAmount
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(Me._originalForecastAmount) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._originalForecastAmount.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._originalForecastAmount) Is Nothing))) Then
                    Me._originalForecastAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("OriginalForecastAmount")
                End If
            End Set
        End Property
        ''' <summary>
        ''' This value holds the OriginalForecastAmount calculated by the Forecast Engine without factoring in the Past Adjustments.
        ''' </summary>
        ''' <value></value>
        ''' <returns>OriginalForecastAmountNoPastAdjustment as Decimal.</returns>
        Public Overridable Property OriginalForecastAmountNoPastAdjustment() As Decimal
            Get
                ' This is the denominator of
                ' VarianceAdjustedToOriginalForecastAmountNoPastAdjustment, which gives 0 when it
                ' is zero or Decimal.MinValue. ReaderPropertyInformation leaves out all three
                ' NoPastAdjustment measures.
                Return Me._originalForecastAmountNoPastAdjustment
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(Me._originalForecastAmountNoPastAdjustment) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._originalForecastAmountNoPastAdjustment.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._originalForecastAmountNoPastAdjustment) Is Nothing))) Then
                    Me._originalForecastAmountNoPastAdjustment = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("OriginalForecastAmountNoPastAdjustment")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the lastYearAmount.
        ''' </summary>
        ''' <value></value>
        ''' <returns>lastYearAmount.</returns>
        Public Overridable Property LastYearAmount() As Decimal
            Get
                ' This is the numerator of VarianceLastYearToForecastAmount and
                ' VarianceLastYearToActualAmount. With 90 last year against an adjusted forecast
                ' of 100, the first gives (90 - 100) / 100 = -0.1.
                Return Me._lastYearAmount
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(Me._lastYearAmount) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._lastYearAmount.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._lastYearAmount) Is Nothing))) Then
                    Me._lastYearAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("LastYearAmount")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the PlanAmount.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Plan Amount.</returns>
        Public Overridable Property PlanAmount() As Decimal
            Get
                ' Plan values enter the variances the same way. PlanAmount 120 against
                ' ActualAmount 100 gives VariancePlanToActualAmount (120 - 100) / 100 = 0.2.
                Return Me._planAmount
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(Me._planAmount) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._planAmount.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._planAmount) Is Nothing))) Then
                    Me._planAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("PlanAmount")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the adjustedForecastAmount.
        ''' </summary>
        ''' <value></value>
        ''' <returns>adjustedForecastAmount.</returns>
        Public Overridable Property AdjustedForecastAmount() As Decimal
            Get
                ' This is the denominator of VarianceActualToForecastAmount,
                ' VarianceLastYearToForecastAmount, VariancePlanToForecastAmount and
                ' ActualToForecastRatio, each of which returns 0 when it is zero or
                ' Decimal.MinValue. It is also the numerator of TicketAverage.
                Return Me._adjustedForecastAmount
            End Get
            Set(ByVal value As Decimal)
                If ((CObj(Me._adjustedForecastAmount) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._adjustedForecastAmount.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._adjustedForecastAmount) Is Nothing))) Then
                    Me._adjustedForecastAmount = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("AdjustedForecastAmount")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the actualTransaction.
        ''' </summary>
        ''' <value></value>
        ''' <returns>actualTransaction.</returns>
        Public Overridable Property ActualTransaction() As Double
            Get
                ' The loaders pass 0 as the default for every Double measure. CheckNan resets this
                ' one, ActualQuantity and the two OriginalForecast transaction and quantity values
                ' to 0 when they are NaN or infinite.
                Return Me._actualTransaction
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Storing NaN
                ' over NaN, or -0.0 over 0.0, raises no event and keeps the old value.
                If ((CObj(Me._actualTransaction) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._actualTransaction.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._actualTransaction) Is Nothing))) Then
                    Me._actualTransaction = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ActualTransaction")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the originalForecastTransaction.
        ''' </summary>
        ''' <value></value>
        ''' <returns>originalForecastTransaction.</returns>
        Public Overridable Property OriginalForecastTransaction() As Double
            Get
                ' This is one of the four Double measures that CheckNan resets to 0 when NaN or
                ' infinite. Its NoPastAdjustment counterpart is not among them.
                Return Me._originalForecastTransaction
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._originalForecastTransaction) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._originalForecastTransaction.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._originalForecastTransaction) Is Nothing))) Then
                    Me._originalForecastTransaction = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("OriginalForecastTransaction")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the originalForecastTransaction (No Past Adjustments).
        ''' </summary>
        ''' <value></value>
        ''' <returns>originalForecastTransactionNoPastAdjustment.</returns>
        Public Overridable Property OriginalForecastTransactionNoPastAdjustment() As Double
            Get
                ' OriginalForecastTransactionNoPastAdjustmentsRounded reads this value rounded
                ' half away from zero, so 12.5 reads as 13 and 12.4 as 12.
                Return Me._originalForecastTransactionNoPastAdjustment
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._originalForecastTransactionNoPastAdjustment) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._originalForecastTransactionNoPastAdjustment.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._originalForecastTransactionNoPastAdjustment) Is Nothing))) Then
                    Me._originalForecastTransactionNoPastAdjustment = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("OriginalForecastTransactionNoPastAdjustment")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the lastYearTransaction.
        ''' </summary>
        ''' <value></value>
        ''' <returns>lastYearTransaction.</returns>
        Public Overridable Property LastYearTransaction() As Double
            Get
                ' Add accumulates this value and maps Double.MinValue on the added projection to
                ' 0, so 40 plus a source holding Double.MinValue stays 40.
                Return Me._lastYearTransaction
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._lastYearTransaction) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._lastYearTransaction.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._lastYearTransaction) Is Nothing))) Then
                    Me._lastYearTransaction = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("LastYearTransaction")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Plan Transaction
        ''' </summary>
        ''' <value></value>
        ''' <returns>PlanTransaction.</returns>
        Public Overridable Property PlanTransaction() As Double
            Get
                ' This is the numerator of VariancePlanToForecastTransaction and
                ' VariancePlanToActualTransaction. Those return 0, rather than dividing, when
                ' their denominator is 0 or Double.MinValue.
                Return Me._planTransaction
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._planTransaction) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._planTransaction.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._planTransaction) Is Nothing))) Then
                    Me._planTransaction = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("PlanTransaction")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the adjustedForecastTransaction.
        ''' </summary>
        ''' <value></value>
        ''' <returns>adjustedForecastTransaction.</returns>
        Public Overridable Property AdjustedForecastTransaction() As Double
            Get
                ' A value of exactly 0 or Double.MinValue makes TicketAverage and the three
                ' ...ToForecastTransaction variances return 0 instead of dividing by it.
                Return Me._adjustedForecastTransaction
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._adjustedForecastTransaction) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._adjustedForecastTransaction.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._adjustedForecastTransaction) Is Nothing))) Then
                    Me._adjustedForecastTransaction = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("AdjustedForecastTransaction")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the actualQuantity.
        ''' </summary>
        ''' <value></value>
        ''' <returns>actualQuantity.</returns>
        Public Overridable Property ActualQuantity() As Double
            Get
                ' This is the denominator of the three ...ToActualQuantity variances. With
                ' ActualQuantity 50 and AdjustedForecastQuantity 55,
                ' VarianceForecastToActualQuantity is (55 - 50) / 50 = 0.1.
                Return Me._actualQuantity
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._actualQuantity) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._actualQuantity.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._actualQuantity) Is Nothing))) Then
                    Me._actualQuantity = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ActualQuantity")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the originalForecastQuantity.
        ''' </summary>
        ''' <value></value>
        ''' <returns>originalForecastQuantity.</returns>
        Public Overridable Property OriginalForecastQuantity() As Double
            Get
                ' CheckNan resets this to 0 when it is NaN or infinite. Double sums in Add can
                ' produce that, for example when a total exceeds Double.MaxValue and becomes
                ' positive infinity.
                Return Me._originalForecastQuantity
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._originalForecastQuantity) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._originalForecastQuantity.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._originalForecastQuantity) Is Nothing))) Then
                    Me._originalForecastQuantity = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("OriginalForecastQuantity")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the originalForecastQuantity (No Past Adjustments).
        ''' </summary>
        ''' <value></value>
        ''' <returns>originalForecastQuantityNoPastAdjustment.</returns>
        Public Overridable Property OriginalForecastQuantityNoPastAdjustment() As Double
            Get
                ' This is the source of OriginalForecastQuantityNoPastAdjustmentsRounded, which
                ' rounds half away from zero, so 7.5 reads as 8.
                Return Me._originalForecastQuantityNoPastAdjustment
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._originalForecastQuantityNoPastAdjustment) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._originalForecastQuantityNoPastAdjustment.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._originalForecastQuantityNoPastAdjustment) Is Nothing))) Then
                    Me._originalForecastQuantityNoPastAdjustment = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("OriginalForecastQuantityNoPastAdjustment")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the lastYearQuantity.
        ''' </summary>
        ''' <value></value>
        ''' <returns>lastYearQuantity.</returns>
        Public Overridable Property LastYearQuantity() As Double
            Get
                Return Me._lastYearQuantity
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._lastYearQuantity) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._lastYearQuantity.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._lastYearQuantity) Is Nothing))) Then
                    Me._lastYearQuantity = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("LastYearQuantity")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the PlanQuantity.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Plan Quantity.</returns>
        Public Overridable Property PlanQuantity() As Double
            Get
                Return Me._planQuantity
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._planQuantity) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._planQuantity.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._planQuantity) Is Nothing))) Then
                    Me._planQuantity = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("PlanQuantity")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the adjustedForecastQuantity.
        ''' </summary>
        ''' <value></value>
        ''' <returns>adjustedForecastQuantity.</returns>
        Public Overridable Property AdjustedForecastQuantity() As Double
            Get
                ' AdjustedForecastQuantityRounded gives this rounded half away from zero. For
                ' example 2.5 becomes 3 and -2.5 becomes -3, where default banker's rounding would
                ' give 2 and -2.
                Return Me._adjustedForecastQuantity
            End Get
            Set(ByVal value As Double)
                If ((CObj(Me._adjustedForecastQuantity) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._adjustedForecastQuantity.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._adjustedForecastQuantity) Is Nothing))) Then
                    Me._adjustedForecastQuantity = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("AdjustedForecastQuantity")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the Minute Start.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Minute Start.</returns>
        Public Overridable Property MinuteStart() As Short
            Get
                ' This counts minutes from the start of the trading date. Minute formats it as a
                ' clock time and SetCalendarDateTime adds it to TradingDate, so 570 stands for
                ' 09:30. Of the three timing fields it is the only one in
                ' ReaderPropertyInformation.
                Return Me._minuteStart
            End Get
            Set(ByVal value As Short)
                If ((CObj(Me._minuteStart) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._minuteStart.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._minuteStart) Is Nothing))) Then
                    Me._minuteStart = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("MinuteStart")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the IntervalNumber.
        ''' </summary>
        ''' <value></value>
        ''' <returns>IntervalNumber.</returns>
        Public Overridable Property IntervalNumber() As Short
            Get
                ' SetCalendarDateTime assigns the backing field directly from CalendarDateTime and
                ' the opening time. That update raises no PropertyChanged and leaves an already
                ' built Items dictionary holding the old number.
                Return Me._intervalNumber
            End Get
            Set(ByVal value As Short)
                If ((CObj(Me._intervalNumber) Is Nothing) AndAlso (Not CObj(value) Is Nothing)) _
                            OrElse ((Not CObj(value) Is Nothing) AndAlso (Not (Me._intervalNumber.Equals(value))) _
                            OrElse ((CObj(value) Is Nothing) AndAlso (Not CObj(Me._intervalNumber) Is Nothing))) Then
                    Me._intervalNumber = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("IntervalNumber")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Gets or sets the TimeFormat.
        ''' </summary>
        ''' <value></value>
        ''' <returns>TimeFormat.</returns>
        Public Overridable Property TimeFormat() As String
            Get
                ' Minute passes this as the format string to Date.ToString. The field initializer,
                ' every loader and Empty default it to "HH:mm", a 24-hour clock with minutes.
                Return Me._timeFormat
            End Get
            Set(ByVal value As String)
                ' This uses the same null-aware, ordinal comparison as ItemCode, so Nothing, ""
                ' and "HH:mm" are distinct values, and "hh:mm" replacing "HH:mm" is stored and
                ' raises PropertyChanged.
                If ((Me._timeFormat Is Nothing) AndAlso (Not (value) Is Nothing)) _
                            OrElse ((Not (value) Is Nothing) AndAlso (Not (Me._timeFormat.Equals(value))) _
                            OrElse ((value Is Nothing) AndAlso (Not (Me._timeFormat) Is Nothing))) Then
                    Me._timeFormat = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("TimeFormat")
                End If
            End Set
        End Property
        ''' <summary>
        ''' This leaves every field at its initializer: measures at 0, TimeFormat "HH:mm", ItemCode
        ''' Nothing and the four dates at Date.MinValue. EntityID and ServiceType stay at 0 rather
        ''' than the MinValue defaults the loaders pass.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' This writes every backing field directly, so it raises no PropertyChanged and Items
        ''' stays unbuilt until first read. Parameters run in the same order as the Items keys and
        ''' PropertyInformation. ItemCode and TimeFormat may arrive as Nothing, which ToString shows
        ''' as 'null'.
        ''' </summary>
        Public Sub New( _
                    ByVal coverType As ProjectionCoverType, _
                    ByVal contentType As ProjectionContentType, _
                    ByVal entityID As Long, _
                    ByVal tradingDate As Date, _
                    ByVal serviceType As Integer, _
                    ByVal calendarDateTime As Date, _
                    ByVal startDate As Date, _
                    ByVal endDate As Date, _
                    ByVal itemID As Long, _
                    ByVal salesItemID As Long, _
                    ByVal itemCode As String, _
                    ByVal actualAmount As Decimal, _
                    ByVal originalForecastAmount As Decimal, _
                    ByVal originalForecastAmountNoPastAdjustment As Decimal, _
                    ByVal lastYearAmount As Decimal, _
                    ByVal planAmount As Decimal, _
                    ByVal adjustedForecastAmount As Decimal, _
                    ByVal actualTransaction As Double, _
                    ByVal originalForecastTransaction As Double, _
                    ByVal originalForecastTransactionNoPastAdjustment As Double, _
                    ByVal lastYearTransaction As Double, _
                    ByVal planTransaction As Double, _
                    ByVal adjustedForecastTransaction As Double, _
                    ByVal actualQuantity As Double, _
                    ByVal originalForecastQuantity As Double, _
                    ByVal originalForecastQuantityNoPastAdjustment As Double, _
                    ByVal lastYearQuantity As Double, _
                    ByVal planQuantity As Double, _
                    ByVal adjustedForecastQuantity As Double, _
                    ByVal minuteStart As Short, _
                    ByVal intervalNumber As Short, _
                    ByVal timeFormat As String)
            MyBase.New()
            Me._coverType = coverType
            Me._contentType = contentType
            Me._entityID = entityID
            Me._tradingDate = tradingDate
            Me._serviceType = serviceType
            Me._calendarDateTime = calendarDateTime
            Me._startDate = startDate
            Me._endDate = endDate
            Me._itemID = itemID
            Me._salesItemID = salesItemID
            Me._itemCode = itemCode
            Me._actualAmount = actualAmount
            Me._originalForecastAmount = originalForecastAmount
            Me._originalForecastAmountNoPastAdjustment = originalForecastAmountNoPastAdjustment
            Me._lastYearAmount = lastYearAmount
            Me._planAmount = planAmount
            Me._adjustedForecastAmount = adjustedForecastAmount
            Me._actualTransaction = actualTransaction
            Me._originalForecastTransaction = originalForecastTransaction
            Me._originalForecastTransactionNoPastAdjustment = originalForecastTransactionNoPastAdjustment
            Me._lastYearTransaction = lastYearTransaction
            Me._planTransaction = planTransaction
            Me._adjustedForecastTransaction = adjustedForecastTransaction
            Me._actualQuantity = actualQuantity
            Me._originalForecastQuantity = originalForecastQuantity
            Me._originalForecastQuantityNoPastAdjustment = originalForecastQuantityNoPastAdjustment
            Me._lastYearQuantity = lastYearQuantity
            Me._planQuantity = planQuantity
            Me._adjustedForecastQuantity = adjustedForecastQuantity
            Me._minuteStart = minuteStart
            Me._intervalNumber = intervalNumber
            Me._timeFormat = timeFormat
        End Sub
        ''' <summary>
        ''' Construct a new instance given a data row.
        ''' </summary>
        ''' <param name="row">DataRow to build from.</param>


        Public Sub New(ByVal row As DataRow)
            ' Each field comes from DataHelper.TryGetValueFromRow with the column named after its
            ' property and the default given as the third argument. These defaults match Empty
            ' except ItemCode, which is Nothing here rather than String.Empty.
            MyBase.New()
            Me._coverType = DataHelper.TryGetValueFromRow(Of ProjectionCoverType)(row, "CoverType", CType(0, ProjectionCoverType))
            Me._contentType = DataHelper.TryGetValueFromRow(Of ProjectionContentType)(row, "ContentType", CType(0, ProjectionContentType))
            ' EntityID and ServiceType default to their type's MinValue, while the ID columns
            ' ItemID and SalesItemID default to 0.
            Me._entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
            Me._tradingDate = DataHelper.TryGetValueFromRow(Of Date)(row, "TradingDate", MxConstants.DATETIME_NULL)
            Me._serviceType = DataHelper.TryGetValueFromRow(Of Integer)(row, "ServiceType", Integer.MinValue)
            Me._calendarDateTime = DataHelper.TryGetValueFromRow(Of Date)(row, "CalendarDateTime", MxConstants.DATETIME_NULL)
            Me._startDate = DataHelper.TryGetValueFromRow(Of Date)(row, "StartDate", MxConstants.DATETIME_NULL)
            Me._endDate = DataHelper.TryGetValueFromRow(Of Date)(row, "EndDate", MxConstants.DATETIME_NULL)
            Me._itemID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemID", 0)
            Me._salesItemID = DataHelper.TryGetValueFromRow(Of Long)(row, "SalesItemID", 0)
            Me._itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
            Me._actualAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ActualAmount", Decimal.Zero)
            Me._originalForecastAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "OriginalForecastAmount", Decimal.Zero)
            Me._originalForecastAmountNoPastAdjustment = DataHelper.TryGetValueFromRow(Of Decimal)(row, "OriginalForecastAmountNoPastAdjustment", Decimal.Zero)
            Me._lastYearAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "LastYearAmount", Decimal.Zero)
            Me._planAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PlanAmount", Decimal.Zero)
            Me._adjustedForecastAmount = DataHelper.TryGetValueFromRow(Of Decimal)(row, "AdjustedForecastAmount", Decimal.Zero)
            Me._actualTransaction = DataHelper.TryGetValueFromRow(Of Double)(row, "ActualTransaction", 0)
            Me._originalForecastTransaction = DataHelper.TryGetValueFromRow(Of Double)(row, "OriginalForecastTransaction", 0)
            Me._originalForecastTransactionNoPastAdjustment = DataHelper.TryGetValueFromRow(Of Double)(row, "OriginalForecastTransactionNoPastAdjustment", 0)
            Me._lastYearTransaction = DataHelper.TryGetValueFromRow(Of Double)(row, "LastYearTransaction", 0)
            Me._planTransaction = DataHelper.TryGetValueFromRow(Of Double)(row, "PlanTransaction", 0)
            Me._adjustedForecastTransaction = DataHelper.TryGetValueFromRow(Of Double)(row, "AdjustedForecastTransaction", 0)
            Me._actualQuantity = DataHelper.TryGetValueFromRow(Of Double)(row, "ActualQuantity", 0)
            Me._originalForecastQuantity = DataHelper.TryGetValueFromRow(Of Double)(row, "OriginalForecastQuantity", 0)
            Me._originalForecastQuantityNoPastAdjustment = DataHelper.TryGetValueFromRow(Of Double)(row, "OriginalForecastQuantityNoPastAdjustment", 0)
            Me._lastYearQuantity = DataHelper.TryGetValueFromRow(Of Double)(row, "LastYearQuantity", 0)
            Me._planQuantity = DataHelper.TryGetValueFromRow(Of Double)(row, "PlanQuantity", 0)
            Me._adjustedForecastQuantity = DataHelper.TryGetValueFromRow(Of Double)(row, "AdjustedForecastQuantity", 0)
            Me._minuteStart = DataHelper.TryGetValueFromRow(Of Short)(row, "MinuteStart", 0)
            Me._intervalNumber = DataHelper.TryGetValueFromRow(Of Short)(row, "IntervalNumber", 0)
            ' TimeFormat defaults to the same "HH:mm" as the field initializer. The Minute
            ' property therefore still has a usable format string when this default applies.
            Me._timeFormat = DataHelper.TryGetValueFromRow(Of String)(row, "TimeFormat", "HH:mm")
        End Sub
        ''' <summary>
        ''' Constructs a new instance given a data reader. Note that a read() will be performed as well as 
        '''     the reader being closed at the end.
        ''' </summary>
        ''' <param name="reader">DataReader to build from.</param>


        Public Sub New(ByVal reader As IDataReader)
            ' This overload always closes the reader after loading. A caller that reads several
            ' rows from one reader must use the two-argument overload with False.
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Constructs a new instance given a data reader, and optionally escape the close.
        ''' </summary>
        ''' <param name="reader">DataReader to build from.</param>
        ''' <param name="closeAfterRead">Indicates whether the stream should be closed.</param>


        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            ' No Read is called here, so the reader must already be positioned on the row.
            Me._coverType = DataHelper.TryGetValueFromReader(Of ProjectionCoverType)(reader, "CoverType", CType(0, ProjectionCoverType))
            Me._contentType = DataHelper.TryGetValueFromReader(Of ProjectionContentType)(reader, "ContentType", CType(0, ProjectionContentType))
            Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            Me._tradingDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "TradingDate", MxConstants.DATETIME_NULL)
            Me._serviceType = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ServiceType", Integer.MinValue)
            Me._calendarDateTime = DataHelper.TryGetValueFromReader(Of Date)(reader, "CalendarDateTime", MxConstants.DATETIME_NULL)
            Me._startDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
            Me._endDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
            Me._itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", 0)
            Me._salesItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", 0)
            Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
            Me._actualAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ActualAmount", Decimal.Zero)
            Me._originalForecastAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OriginalForecastAmount", Decimal.Zero)
            Me._originalForecastAmountNoPastAdjustment = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OriginalForecastAmountNoPastAdjustment", Decimal.Zero)
            Me._lastYearAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LastYearAmount", Decimal.Zero)
            Me._planAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PlanAmount", Decimal.Zero)
            Me._adjustedForecastAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AdjustedForecastAmount", Decimal.Zero)
            Me._actualTransaction = DataHelper.TryGetValueFromReader(Of Double)(reader, "ActualTransaction", 0)
            Me._originalForecastTransaction = DataHelper.TryGetValueFromReader(Of Double)(reader, "OriginalForecastTransaction", 0)
            Me._originalForecastTransactionNoPastAdjustment = DataHelper.TryGetValueFromReader(Of Double)(reader, "OriginalForecastTransactionNoPastAdjustment", 0)
            Me._lastYearTransaction = DataHelper.TryGetValueFromReader(Of Double)(reader, "LastYearTransaction", 0)
            Me._planTransaction = DataHelper.TryGetValueFromReader(Of Double)(reader, "PlanTransaction", 0)
            Me._adjustedForecastTransaction = DataHelper.TryGetValueFromReader(Of Double)(reader, "AdjustedForecastTransaction", 0)
            Me._actualQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "ActualQuantity", 0)
            Me._originalForecastQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "OriginalForecastQuantity", 0)
            Me._originalForecastQuantityNoPastAdjustment = DataHelper.TryGetValueFromReader(Of Double)(reader, "OriginalForecastQuantityNoPastAdjustment", 0)
            Me._lastYearQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "LastYearQuantity", 0)
            Me._planQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "PlanQuantity", 0)
            Me._adjustedForecastQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "AdjustedForecastQuantity", 0)
            Me._minuteStart = DataHelper.TryGetValueFromReader(Of Short)(reader, "MinuteStart", 0)
            Me._intervalNumber = DataHelper.TryGetValueFromReader(Of Short)(reader, "IntervalNumber", 0)
            Me._timeFormat = DataHelper.TryGetValueFromReader(Of String)(reader, "TimeFormat", "HH:mm")
            ' Closing is optional so that a caller can advance one reader with Read and pass it in
            ' once per row. With True, the reader is closed and cannot be advanced to another row.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub


        ''' <summary>
        ''' This reads the same 32 keys from a non-generic IDictionary. No MyBase.New call is
        ''' written, so VB runs the base parameterless constructor implicitly. ItemCode defaults to
        ''' String.Empty here, unlike the row and reader constructors.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._coverType = DataHelper.TryGetValueFromDictionary(Of ProjectionCoverType)(dictionary, "CoverType", CType(0, ProjectionCoverType))
            Me._contentType = DataHelper.TryGetValueFromDictionary(Of ProjectionContentType)(dictionary, "ContentType", CType(0, ProjectionContentType))
            Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            Me._tradingDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDate", MxConstants.DATETIME_NULL)
            Me._serviceType = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ServiceType", Integer.MinValue)
            Me._calendarDateTime = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "CalendarDateTime", MxConstants.DATETIME_NULL)
            Me._startDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
            Me._endDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
            Me._itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", 0)
            Me._salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", 0)
            Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
            Me._actualAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ActualAmount", Decimal.Zero)
            Me._originalForecastAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OriginalForecastAmount", Decimal.Zero)
            Me._originalForecastAmountNoPastAdjustment = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OriginalForecastAmountNoPastAdjustment", Decimal.Zero)
            Me._lastYearAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LastYearAmount", Decimal.Zero)
            Me._planAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PlanAmount", Decimal.Zero)
            Me._adjustedForecastAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "AdjustedForecastAmount", Decimal.Zero)
            Me._actualTransaction = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ActualTransaction", 0)
            Me._originalForecastTransaction = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalForecastTransaction", 0)
            Me._originalForecastTransactionNoPastAdjustment = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalForecastTransactionNoPastAdjustment", 0)
            Me._lastYearTransaction = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LastYearTransaction", 0)
            Me._planTransaction = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PlanTransaction", 0)
            Me._adjustedForecastTransaction = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AdjustedForecastTransaction", 0)
            Me._actualQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ActualQuantity", 0)
            Me._originalForecastQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalForecastQuantity", 0)
            Me._originalForecastQuantityNoPastAdjustment = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OriginalForecastQuantityNoPastAdjustment", 0)
            Me._lastYearQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LastYearQuantity", 0)
            Me._planQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PlanQuantity", 0)
            Me._adjustedForecastQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AdjustedForecastQuantity", 0)
            Me._minuteStart = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "MinuteStart", 0)
            Me._intervalNumber = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "IntervalNumber", 0)
            Me._timeFormat = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TimeFormat", "HH:mm")
        End Sub


        ''' <summary>
        ''' This copies through the public setters rather than the fields. Every value that differs
        ''' from the new instance's initializers raises PropertyChanged and resets Items, while
        ''' values equal to them, such as zero amounts or TimeFormat "HH:mm", raise nothing. Because
        ''' the setters are Overridable, a derived class's overrides run here. ItemDescription,
        ''' SalesItemDescription and Adjustment are not copied, and a Nothing source throws
        ''' NullReferenceException at the first line.
        ''' </summary>
        Public Sub New(ByVal source As SalesProjection)
            CoverType = source.CoverType
            ContentType = source.ContentType
            EntityID = source.EntityID
            TradingDate = source.TradingDate
            ServiceType = source.ServiceType
            CalendarDateTime = source.CalendarDateTime
            StartDate = source.StartDate
            EndDate = source.EndDate
            ItemID = source.ItemID
            SalesItemID = source.SalesItemID
            ItemCode = source.ItemCode
            ActualAmount = source.ActualAmount
            OriginalForecastAmount = source.OriginalForecastAmount
            OriginalForecastAmountNoPastAdjustment = source.OriginalForecastAmountNoPastAdjustment
            LastYearAmount = source.LastYearAmount
            PlanAmount = source.PlanAmount
            AdjustedForecastAmount = source.AdjustedForecastAmount
            ActualTransaction = source.ActualTransaction
            OriginalForecastTransaction = source.OriginalForecastTransaction
            OriginalForecastTransactionNoPastAdjustment = source.OriginalForecastTransactionNoPastAdjustment
            LastYearTransaction = source.LastYearTransaction
            PlanTransaction = source.PlanTransaction
            AdjustedForecastTransaction = source.AdjustedForecastTransaction
            ActualQuantity = source.ActualQuantity
            OriginalForecastQuantity = source.OriginalForecastQuantity
            OriginalForecastQuantityNoPastAdjustment = source.OriginalForecastQuantityNoPastAdjustment
            LastYearQuantity = source.LastYearQuantity
            PlanQuantity = source.PlanQuantity
            AdjustedForecastQuantity = source.AdjustedForecastQuantity
            MinuteStart = source.MinuteStart
            IntervalNumber = source.IntervalNumber
            TimeFormat = source.TimeFormat
        End Sub


        ''' <summary>
        ''' The dictionary is built once, on first read, and then cached. Values are boxed into it
        ''' at that moment, so it is a snapshot that only the property setters discard. Code that
        ''' writes backing fields directly, as SetCalendarDateTime does, leaves an already built
        ''' dictionary unchanged. Callers receive the cached instance itself, so entries they add or
        ''' change persist until a setter clears it. XmlIgnore keeps it out of XML serialization.
        ''' </summary>
        <Xml.Serialization.XmlIgnoreAttribute()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Keys must stay in step with ToString, which indexes this dictionary by the same
                ' literals and would throw KeyNotFoundException for any key missing here.
                If (Me._items Is Nothing) Then
                    Me._items = New Dictionary(Of String, Object)
                    Me._items.Add("CoverType", Me._coverType)
                    Me._items.Add("ContentType", Me._contentType)
                    Me._items.Add("EntityID", Me._entityID)
                    Me._items.Add("TradingDate", Me._tradingDate)
                    Me._items.Add("ServiceType", Me._serviceType)
                    Me._items.Add("CalendarDateTime", Me._calendarDateTime)
                    Me._items.Add("StartDate", Me._startDate)
                    Me._items.Add("EndDate", Me._endDate)
                    Me._items.Add("ItemID", Me._itemID)
                    Me._items.Add("SalesItemID", Me._salesItemID)
                    Me._items.Add("ItemCode", Me._itemCode)
                    Me._items.Add("ActualAmount", Me._actualAmount)
                    Me._items.Add("OriginalForecastAmount", Me._originalForecastAmount)
                    Me._items.Add("OriginalForecastAmountNoPastAdjustment", Me._originalForecastAmountNoPastAdjustment)
                    Me._items.Add("LastYearAmount", Me._lastYearAmount)
                    Me._items.Add("PlanAmount", Me._planAmount)
                    Me._items.Add("AdjustedForecastAmount", Me._adjustedForecastAmount)
                    Me._items.Add("ActualTransaction", Me._actualTransaction)
                    Me._items.Add("OriginalForecastTransaction", Me._originalForecastTransaction)
                    Me._items.Add("OriginalForecastTransactionNoPastAdjustment", Me._originalForecastTransactionNoPastAdjustment)
                    Me._items.Add("LastYearTransaction", Me._lastYearTransaction)
                    Me._items.Add("PlanTransaction", Me._planTransaction)
                    Me._items.Add("AdjustedForecastTransaction", Me._adjustedForecastTransaction)
                    Me._items.Add("ActualQuantity", Me._actualQuantity)
                    Me._items.Add("OriginalForecastQuantity", Me._originalForecastQuantity)
                    Me._items.Add("OriginalForecastQuantityNoPastAdjustment", Me._originalForecastQuantityNoPastAdjustment)
                    Me._items.Add("LastYearQuantity", Me._lastYearQuantity)
                    Me._items.Add("PlanQuantity", Me._planQuantity)
                    Me._items.Add("AdjustedForecastQuantity", Me._adjustedForecastQuantity)
                    Me._items.Add("MinuteStart", Me._minuteStart)
                    Me._items.Add("IntervalNumber", Me._intervalNumber)
                    Me._items.Add("TimeFormat", Me._timeFormat)
                End If
                Return Me._items
            End Get
        End Property
        ''' <summary>
        ''' The instance is built on first access and then shared, so every caller gets the same
        ''' mutable instance, and setting a property on it changes what every later reader of Empty
        ''' sees. It is filled through the setters with the dictionary constructor's defaults: enum
        ''' 0, MinValue for EntityID and ServiceType, DATETIME_NULL dates, zero measures, an empty
        ''' ItemCode and "HH:mm".
        ''' </summary>
        Public Shared ReadOnly Property [Empty]() As SalesProjection
            Get
                If (_empty Is Nothing) Then
                    Dim emptyInstance As New SalesProjection
                    With emptyInstance
                        .CoverType = CType(0, ProjectionCoverType)
                        .ContentType = CType(0, ProjectionContentType)
                        .EntityID = Long.MinValue
                        .TradingDate = MxConstants.DATETIME_NULL
                        .ServiceType = Integer.MinValue
                        .CalendarDateTime = MxConstants.DATETIME_NULL
                        .StartDate = MxConstants.DATETIME_NULL
                        .EndDate = MxConstants.DATETIME_NULL
                        .ItemID = 0
                        .SalesItemID = 0
                        .ItemCode = String.Empty
                        .ActualAmount = Decimal.Zero
                        .OriginalForecastAmount = Decimal.Zero
                        .OriginalForecastAmountNoPastAdjustment = Decimal.Zero
                        .LastYearAmount = Decimal.Zero
                        .PlanAmount = Decimal.Zero
                        .AdjustedForecastAmount = Decimal.Zero
                        .ActualTransaction = 0
                        .OriginalForecastTransaction = 0
                        .OriginalForecastTransactionNoPastAdjustment = 0
                        .LastYearTransaction = 0
                        .PlanTransaction = 0
                        .AdjustedForecastTransaction = 0
                        .ActualQuantity = 0
                        .OriginalForecastQuantity = 0
                        .OriginalForecastQuantityNoPastAdjustment = 0
                        .LastYearQuantity = 0
                        .PlanQuantity = 0
                        .AdjustedForecastQuantity = 0
                        .MinuteStart = 0
                        .IntervalNumber = 0
                        .TimeFormat = "HH:mm"
                    End With
                    ' Only this line assigns _empty. Until it runs, the Nothing test above stays
                    ' true and each access builds a new instance.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property


        ''' <summary>
        ''' This reads every value through Items, so the first call builds and caches that
        ''' dictionary. The output has the form [SalesProjection: CoverType='…' …
        ''' TimeFormat='HH:mm'], with each value formatted by its own ToString. The If operator
        ''' substitutes the text null only when the stored object is Nothing, which can happen only
        ''' for ItemCode and TimeFormat, since the value-type entries are boxed and never Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As StringBuilder = New StringBuilder
            sb.Append("[SalesProjection:")
            sb.AppendFormat(" {0}='{1:}'", "CoverType", If(Me.Items("CoverType"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "ContentType", If(Me.Items("ContentType"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "EntityID", If(Me.Items("EntityID"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "TradingDate", If(Me.Items("TradingDate"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "ServiceType", If(Me.Items("ServiceType"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "CalendarDateTime", If(Me.Items("CalendarDateTime"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "StartDate", If(Me.Items("StartDate"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "EndDate", If(Me.Items("EndDate"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "ItemID", If(Me.Items("ItemID"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "SalesItemID", If(Me.Items("SalesItemID"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "ItemCode", If(Me.Items("ItemCode"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "ActualAmount", If(Me.Items("ActualAmount"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "OriginalForecastAmount", If(Me.Items("OriginalForecastAmount"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "OriginalForecastAmountNoPastAdjustment", If(Me.Items("OriginalForecastAmountNoPastAdjustment"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "LastYearAmount", If(Me.Items("LastYearAmount"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "PlanAmount", If(Me.Items("PlanAmount"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "AdjustedForecastAmount", If(Me.Items("AdjustedForecastAmount"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "ActualTransaction", If(Me.Items("ActualTransaction"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "OriginalForecastTransaction", If(Me.Items("OriginalForecastTransaction"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "OriginalForecastTransactionNoPastAdjustment", If(Me.Items("OriginalForecastTransactionNoPastAdjustment"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "LastYearTransaction", If(Me.Items("LastYearTransaction"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "PlanTransaction", If(Me.Items("PlanTransaction"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "AdjustedForecastTransaction", If(Me.Items("AdjustedForecastTransaction"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "ActualQuantity", If(Me.Items("ActualQuantity"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "OriginalForecastQuantity", If(Me.Items("OriginalForecastQuantity"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "OriginalForecastQuantityNoPastAdjustment", If(Me.Items("OriginalForecastQuantityNoPastAdjustment"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "LastYearQuantity", If(Me.Items("LastYearQuantity"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "PlanQuantity", If(Me.Items("PlanQuantity"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "AdjustedForecastQuantity", If(Me.Items("AdjustedForecastQuantity"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "MinuteStart", If(Me.Items("MinuteStart"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "IntervalNumber", If(Me.Items("IntervalNumber"), "null"))
            sb.AppendFormat(" {0}='{1:}'", "TimeFormat", If(Me.Items("TimeFormat"), "null"))
            sb.Append("]")
            Return sb.ToString
        End Function


        ''' <summary>
        ''' This returns reflection PropertyInfo objects for all 32 stored properties, in the same
        ''' order as Items and the full constructor, and builds a new list on every call. Names are
        ''' looked up as strings, so a misspelt or renamed property makes Type.GetProperty return
        ''' Nothing. That Nothing is added to the list with no error raised here.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim infoList As PropertyInfoCollection = New PropertyInfoCollection
            Dim t As Type = GetType(SalesProjection)
            infoList.Add(t.GetProperty("CoverType"))
            infoList.Add(t.GetProperty("ContentType"))
            infoList.Add(t.GetProperty("EntityID"))
            infoList.Add(t.GetProperty("TradingDate"))
            infoList.Add(t.GetProperty("ServiceType"))
            infoList.Add(t.GetProperty("CalendarDateTime"))
            infoList.Add(t.GetProperty("StartDate"))
            infoList.Add(t.GetProperty("EndDate"))
            infoList.Add(t.GetProperty("ItemID"))
            infoList.Add(t.GetProperty("SalesItemID"))
            infoList.Add(t.GetProperty("ItemCode"))
            infoList.Add(t.GetProperty("ActualAmount"))
            infoList.Add(t.GetProperty("OriginalForecastAmount"))
            infoList.Add(t.GetProperty("OriginalForecastAmountNoPastAdjustment"))
            infoList.Add(t.GetProperty("LastYearAmount"))
            infoList.Add(t.GetProperty("PlanAmount"))
            infoList.Add(t.GetProperty("AdjustedForecastAmount"))
            infoList.Add(t.GetProperty("ActualTransaction"))
            infoList.Add(t.GetProperty("OriginalForecastTransaction"))
            infoList.Add(t.GetProperty("OriginalForecastTransactionNoPastAdjustment"))
            infoList.Add(t.GetProperty("LastYearTransaction"))
            infoList.Add(t.GetProperty("PlanTransaction"))
            infoList.Add(t.GetProperty("AdjustedForecastTransaction"))
            infoList.Add(t.GetProperty("ActualQuantity"))
            infoList.Add(t.GetProperty("OriginalForecastQuantity"))
            infoList.Add(t.GetProperty("OriginalForecastQuantityNoPastAdjustment"))
            infoList.Add(t.GetProperty("LastYearQuantity"))
            infoList.Add(t.GetProperty("PlanQuantity"))
            infoList.Add(t.GetProperty("AdjustedForecastQuantity"))
            infoList.Add(t.GetProperty("MinuteStart"))
            infoList.Add(t.GetProperty("IntervalNumber"))
            infoList.Add(t.GetProperty("TimeFormat"))
            Return infoList
        End Function


        ''' <summary>
        ''' This uses the same lookup as PropertyInformation but covers 24 properties. It leaves out
        ''' CalendarDateTime, StartDate, EndDate, the three NoPastAdjustment measures,
        ''' IntervalNumber and TimeFormat, and keeps the PropertyInformation order for the rest.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Dim infoList As PropertyInfoCollection = New PropertyInfoCollection
            Dim t As Type = GetType(SalesProjection)
            infoList.Add(t.GetProperty("CoverType"))
            infoList.Add(t.GetProperty("ContentType"))
            infoList.Add(t.GetProperty("EntityID"))
            infoList.Add(t.GetProperty("TradingDate"))
            infoList.Add(t.GetProperty("ServiceType"))
            infoList.Add(t.GetProperty("ItemID"))
            infoList.Add(t.GetProperty("SalesItemID"))
            infoList.Add(t.GetProperty("ItemCode"))
            infoList.Add(t.GetProperty("ActualAmount"))
            infoList.Add(t.GetProperty("OriginalForecastAmount"))
            infoList.Add(t.GetProperty("LastYearAmount"))
            infoList.Add(t.GetProperty("PlanAmount"))
            infoList.Add(t.GetProperty("AdjustedForecastAmount"))
            infoList.Add(t.GetProperty("ActualTransaction"))
            infoList.Add(t.GetProperty("OriginalForecastTransaction"))
            infoList.Add(t.GetProperty("LastYearTransaction"))
            infoList.Add(t.GetProperty("PlanTransaction"))
            infoList.Add(t.GetProperty("AdjustedForecastTransaction"))
            infoList.Add(t.GetProperty("ActualQuantity"))
            infoList.Add(t.GetProperty("OriginalForecastQuantity"))
            infoList.Add(t.GetProperty("LastYearQuantity"))
            infoList.Add(t.GetProperty("PlanQuantity"))
            infoList.Add(t.GetProperty("AdjustedForecastQuantity"))
            infoList.Add(t.GetProperty("MinuteStart"))
            Return infoList
        End Function


#Region "Member Fields"


        ''' <summary>
        ''' These backing fields hold the state that Items snapshots and the constructors write.
        ''' DebuggerBrowsable Never hides each one from debugger variable windows, so inspect the
        ''' public properties instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _coverType As ProjectionCoverType


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _contentType As ProjectionContentType


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long


        ''' <summary>
        ''' The four Date fields have no initializer and start at Date.MinValue. Only the data
        ''' constructors and Empty put DATETIME_NULL in them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tradingDate As Date


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _serviceType As Integer


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _calendarDateTime As Date


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _startDate As Date


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _endDate As Date


        ''' <summary>
        ''' ItemID and SalesItemID start at 0, which matches the 0 default that every loader passes.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Long = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemID As Long = 0


        ''' <summary>
        ''' With no initializer, _itemCode starts as Nothing. The parameterless and seven-argument
        ''' constructors leave it that way.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualAmount As Decimal = Decimal.Zero


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _originalForecastAmount As Decimal = Decimal.Zero


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _originalForecastAmountNoPastAdjustment As Decimal = Decimal.Zero


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastYearAmount As Decimal = Decimal.Zero


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _planAmount As Decimal = Decimal.Zero


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _adjustedForecastAmount As Decimal = Decimal.Zero


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualTransaction As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _originalForecastTransaction As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _originalForecastTransactionNoPastAdjustment As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastYearTransaction As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _planTransaction As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _adjustedForecastTransaction As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _actualQuantity As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _originalForecastQuantity As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _originalForecastQuantityNoPastAdjustment As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastYearQuantity As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _planQuantity As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _adjustedForecastQuantity As Double = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _minuteStart As Short = 0


        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _intervalNumber As Short = 0


        ''' <summary>
        ''' This initializer is what gives the parameterless and seven-argument constructors a valid
        ''' TimeFormat for Minute.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _timeFormat As String = "HH:mm"


        ''' <summary>
        ''' The field is shared by all instances and assigned once, lazily, by the Empty getter.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As SalesProjection


        ''' <summary>
        ''' This is the cache behind Items, where Nothing means not yet built. Every setter sets it
        ''' back to Nothing. It carries no DebuggerBrowsable attribute, and because the class is
        ''' Serializable and the field is not marked NonSerialized, a built dictionary is serialized
        ''' along with the other fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region
    End Class
End Namespace
