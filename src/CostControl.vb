''' <summary>
''' Plain holder for one day's cost and sales figures. Setters store values as given with no range
''' checks, so negative amounts and an EndDate before StartDate are accepted.
''' </summary>
Public Class CostControl

    Private _date As DateTime
    ''' <summary>
    ''' Named in brackets because Date is a Visual Basic keyword, so callers may write obj.Date or
    ''' obj.[Date]. Until set it holds the default DateTime value (DateTime.MinValue), which the
    ''' class does not treat as "no date".
    ''' </summary>
    Public Overridable Property [Date]() As DateTime
        Get
            Return Me._date
        End Get
        Set(ByVal value As DateTime)
            Me._date = value
        End Set
    End Property

    Private _breakfast As Decimal
    ''' <summary>
    ''' One of the four dayparts summed by TotalSales. Because TotalSales reads this property rather
    ''' than the field, a subclass override here also changes SalesVariancePerDay and SalesPercent.
    ''' </summary>
    Public Overridable Property Breakfast() As Decimal
        Get
            Return Me._breakfast
        End Get
        Set(ByVal value As Decimal)
            Me._breakfast = value
        End Set
    End Property

    Private _lunch As Decimal
    Public Overridable Property Lunch() As Decimal
        Get
            Return Me._lunch
        End Get
        Set(ByVal value As Decimal)
            Me._lunch = value
        End Set
    End Property

    Private _secondShift As Decimal
    Public Overridable Property SecondShift() As Decimal
        Get
            Return Me._secondShift
        End Get
        Set(ByVal value As Decimal)
            Me._secondShift = value
        End Set
    End Property

    Private _thirdShift As Decimal
    Public Overridable Property ThirdShift() As Decimal
        Get
            Return Me._thirdShift
        End Get
        Set(ByVal value As Decimal)
            Me._thirdShift = value
        End Set
    End Property

    Private _lastYearSales As Decimal
    ''' <summary>
    ''' The baseline for both comparison figures. A negative value is accepted and still divided by
    ''' in SalesPercent.
    ''' </summary>
    Public Overridable Property LastYearSales() As Decimal
        Get
            Return Me._lastYearSales
        End Get
        Set(ByVal value As Decimal)
            Me._lastYearSales = value
        End Set
    End Property

    Private _actualSales As Decimal
    ''' <summary>
    ''' Kept apart from the daypart total, so ActualSales and TotalSales can disagree and nothing
    ''' here reconciles them.
    ''' </summary>
    Public Overridable Property ActualSales() As Decimal
        Get
            Return Me._actualSales
        End Get
        Set(ByVal value As Decimal)
            Me._actualSales = value
        End Set
    End Property


    ''' <summary>
    ''' Sum of the four dayparts, read through the Overridable properties so subclass overrides
    ''' carry into every derived figure. ActualSales, NetSales and ForecastSales are not part of it.
    ''' For example, 120 + 180 + 60 + 40 = 400.
    ''' </summary>
    Public ReadOnly Property TotalSales() As Decimal
        Get
            ' Decimal addition is checked, so daypart values whose sum passes Decimal.MaxValue
            ' throw OverflowException instead of wrapping. The sum is exact, with no rounding.
            Return Me.Breakfast + Me.Lunch + Me.SecondShift + Me.ThirdShift
        End Get
    End Property

    ''' <summary>
    ''' Recomputed from the current properties on every read and never cached, so changing a daypart
    ''' or LastYearSales changes the result immediately.
    ''' </summary>
    Public ReadOnly Property SalesVariancePerDay() As Decimal
        Get
            ' Positive when this day beats last year. A total of 400 against 350 last year gives
            ' 50.
            Return Me.TotalSales - Me.LastYearSales
        End Get
    End Property

    Public ReadOnly Property SalesPercent() As Decimal
        Get
            ' Stays 0 when LastYearSales is zero, since Decimal division by zero throws
            ' DivideByZeroException.
            Dim result As Decimal = 0
            ' The test is an exact comparison with zero, so any nonzero baseline is divided by,
            ' including a negative one. For example, 400 against -200 gives (400 / -200) - 1 = -3.
            If Me.LastYearSales <> 0 Then
                ' A fraction, not a percentage. 400 against 350 gives 0.142857..., and 300 against
                ' 350 gives -0.142857....
                result = (Me.TotalSales / Me.LastYearSales) - 1
            End If
            ' A zero result has two causes: a zero baseline, or a total that equals the baseline
            ' (350 against 350 gives 1 - 1 = 0). Callers cannot tell these apart from the value
            ' alone.
            Return result
        End Get
    End Property

    Private _forecastSales As Decimal
    ''' <summary>
    ''' Only stored. No derived figure in the class reads it, so it is never compared with
    ''' TotalSales or ActualSales.
    ''' </summary>
    Public Overridable Property ForecastSales() As Decimal
        Get
            Return Me._forecastSales
        End Get
        Set(ByVal value As Decimal)
            Me._forecastSales = value
        End Set
    End Property

    Private _forecastLaborCost As Decimal
    ''' <summary>
    ''' Backed by _forecastLaborCost. No other forecast labor property exists.
    ''' </summary>
    Public Overridable Property ProjectedLaborCost() As Decimal
        Get
            Return Me._forecastLaborCost
        End Get
        Set(ByVal value As Decimal)
            Me._forecastLaborCost = value
        End Set
    End Property

    Private _laborCost As Decimal
    ''' <summary>
    ''' Stored as given and never compared with ProjectedLaborCost or any sales figure. No labor
    ''' ratio or variance is computed here.
    ''' </summary>
    Public Overridable Property LaborCost() As Decimal
        Get
            Return Me._laborCost
        End Get
        Set(ByVal value As Decimal)
            Me._laborCost = value
        End Set
    End Property

    ''' <summary>
    ''' Sales-per-hour figures are kept as strings. Nothing here parses them or works out
    ''' SPHVariance from them.
    ''' </summary>
    Private _targetSPH As String
    ''' <summary>
    ''' Stays Nothing until assigned. Code that reads it must allow for Nothing and for text that is
    ''' not a number.
    ''' </summary>
    Public Overridable Property TargetSPH() As String
        Get
            Return Me._targetSPH
        End Get
        Set(ByVal value As String)
            Me._targetSPH = value
        End Set
    End Property

    Private _actualSPH As String
    Public Overridable Property ActualSPH() As String
        Get
            Return Me._actualSPH
        End Get
        Set(ByVal value As String)
            Me._actualSPH = value
        End Set
    End Property

    Private _sphVariance As String
    ''' <summary>
    ''' Holds only what was last assigned. Changing TargetSPH or ActualSPH does not refresh it.
    ''' </summary>
    Public Overridable Property SPHVariance() As String
        Get
            Return Me._sphVariance
        End Get
        Set(ByVal value As String)
            Me._sphVariance = value
        End Set
    End Property

    Private _userName As String
    ''' <summary>
    ''' Stored without trimming or checking, so an empty or Nothing name is kept as it is.
    ''' </summary>
    Public Overridable Property UserName() As String
        Get
            Return Me._userName
        End Get
        Set(ByVal value As String)
            Me._userName = value
        End Set
    End Property

    ''' <summary>
    ''' StartDate and EndDate are independent of Date, and nothing here links or orders them.
    ''' </summary>
    Private _startDate As DateTime
    ''' <summary>
    ''' Defaults to DateTime.MinValue until set, the same as the other date properties.
    ''' </summary>
    Public Overridable Property StartDate() As DateTime
        Get
            Return Me._startDate
        End Get
        Set(ByVal value As DateTime)
            Me._startDate = value
        End Set
    End Property

    Private _endDate As DateTime
    Public Overridable Property EndDate() As DateTime
        Get
            Return Me._endDate
        End Get
        Set(ByVal value As DateTime)
            Me._endDate = value
        End Set
    End Property



    Private _deposit As Decimal
    ''' <summary>
    ''' Stored independently of the sales totals. Shortage is not derived from it, so the two may
    ''' disagree.
    ''' </summary>
    Public Overridable Property Deposit() As Decimal
        Get
            Return Me._deposit
        End Get
        Set(ByVal value As Decimal)
            Me._deposit = value
        End Set
    End Property

    Private _shortage As Decimal
    ''' <summary>
    ''' Supplied by the caller. It is not computed as a difference between Deposit and any sales
    ''' figure.
    ''' </summary>
    Public Overridable Property Shortage() As Decimal
        Get
            Return Me._shortage
        End Get
        Set(ByVal value As Decimal)
            Me._shortage = value
        End Set
    End Property

    Private _voids As Decimal
    Public Overridable Property Voids() As Decimal
        Get
            Return Me._voids
        End Get
        Set(ByVal value As Decimal)
            Me._voids = value
        End Set
    End Property

    Private _employeeMeals As Decimal
    Public Overridable Property EmployeeMeals() As Decimal
        Get
            Return Me._employeeMeals
        End Get
        Set(ByVal value As Decimal)
            Me._employeeMeals = value
        End Set
    End Property

    Private _totalDiscounts As Decimal
    ''' <summary>
    ''' A separate value from Discounts. It is not summed from Discounts, Promotions, EmployeeMeals
    ''' or Voids, and setting any of those leaves it unchanged.
    ''' </summary>
    Public Overridable Property TotalDiscounts() As Decimal
        Get
            Return Me._totalDiscounts
        End Get
        Set(ByVal value As Decimal)
            Me._totalDiscounts = value
        End Set
    End Property

    Private _creditCards As Decimal
    Public Overridable Property CreditCards() As Decimal
        Get
            Return Me._creditCards
        End Get
        Set(ByVal value As Decimal)
            Me._creditCards = value
        End Set
    End Property

    Private _promotions As Decimal
    Public Overridable Property Promotions() As Decimal
        Get
            Return Me._promotions
        End Get
        Set(ByVal value As Decimal)
            Me._promotions = value
        End Set
    End Property

    ''' <summary>
    ''' The totals are strings set by the caller, not summed from the per-day SPH values.
    ''' </summary>
    Private _totalTargetSPH As String
    Public Overridable Property TotalTargetSPH() As String
        Get
            Return Me._totalTargetSPH
        End Get
        Set(ByVal value As String)
            Me._totalTargetSPH = value
        End Set
    End Property

    Private _totalActualSPH As String
    Public Overridable Property TotalActualSPH() As String
        Get
            Return Me._totalActualSPH
        End Get
        Set(ByVal value As String)
            Me._totalActualSPH = value
        End Set
    End Property

    Private _totalSPHVariance As String
    Public Overridable Property TotalSPHVariance() As String
        Get
            Return Me._totalSPHVariance
        End Get
        Set(ByVal value As String)
            Me._totalSPHVariance = value
        End Set
    End Property

    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            Me._description = value
        End Set
    End Property

    Private _amount As Decimal
    ''' <summary>
    ''' Description, Amount and OtherInfo form a general-purpose triple that no other member reads.
    ''' Amount takes part in no total.
    ''' </summary>
    Public Overridable Property Amount() As Decimal
        Get
            Return Me._amount
        End Get
        Set(ByVal value As Decimal)
            Me._amount = value
        End Set
    End Property

    Private _otherInfo As String
    Public Overridable Property OtherInfo() As String
        Get
            Return Me._otherInfo
        End Get
        Set(ByVal value As String)
            Me._otherInfo = value
        End Set
    End Property

    Private _taxAmount As Decimal
    ''' <summary>
    ''' Not subtracted from or added to any figure here. NetSales is not derived from TaxAmount.
    ''' </summary>
    Public Overridable Property TaxAmount() As Decimal
        Get
            Return Me._taxAmount
        End Get
        Set(ByVal value As Decimal)
            Me._taxAmount = value
        End Set
    End Property

    Private _netSales As Decimal
    ''' <summary>
    ''' A stored value, not TotalSales minus TaxAmount, Discounts or Voids. It may differ from
    ''' TotalSales, and neither updates the other.
    ''' </summary>
    Public Overridable Property NetSales() As Decimal
        Get
            Return Me._netSales
        End Get
        Set(ByVal value As Decimal)
            Me._netSales = value
        End Set
    End Property

    Private _discounts As Decimal
    ''' <summary>
    ''' Independent of TotalDiscounts. Both can be set to conflicting values without error.
    ''' </summary>
    Public Overridable Property Discounts() As Decimal
        Get
            Return Me._discounts
        End Get
        Set(ByVal value As Decimal)
            Me._discounts = value
        End Set
    End Property

    Private _giftCards As Decimal
    ''' <summary>
    ''' Stored only. It is not added into TotalSales or checked against CreditCards or Deposit.
    ''' </summary>
    Public Overridable Property GiftCards() As Decimal
        Get
            Return Me._giftCards
        End Get
        Set(ByVal value As Decimal)
            Me._giftCards = value
        End Set
    End Property

    ''' <summary>
    ''' After construction every Decimal property is 0, every DateTime property is
    ''' DateTime.MinValue, and every String property is Nothing. SalesPercent therefore returns 0
    ''' until LastYearSales is set. Because the backing fields are Private, a subclass that
    ''' overrides only a getter or only a setter cannot reach the stored value directly.
    ''' </summary>
    Public Sub New()
        ' Intentionally left blank
    End Sub

End Class
