Imports System
Imports Brinofen.Common

Partial Public Class DailyReport

  #Region "ColumnName member variables"

  ''' <summary>
  ''' Backing fields for the column properties. They are hidden from the debugger's variable
  ''' windows so each value appears once, under its property. The loading constructors write these
  ''' fields directly, so setter logic runs only on later assignments.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityID As Long

  ''' <summary>
  ''' Starts at DateTime.MinValue on a new instance. The Date setter treats that as an ordinary
  ''' value, so assigning DateTime.MinValue first raises nothing.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _date As DateTime

  ''' <summary>
  ''' Starts as Nothing, so Cashier returns Nothing until a loader or a setter supplies a string.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _cashier As String

  ''' <summary>
  ''' Starts at zero on a new instance. Assigning zero then raises nothing, while assigning 3 stores
  ''' it and raises RegisterNumber.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _registerNumber As Integer

  ''' <summary>
  ''' This and the other Decimal amounts start at zero, so a first assignment of 0D counts as no
  ''' change and raises nothing.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _resetRegRdngs As Decimal

  ''' <summary>
  ''' Decimal, like most of the sales amounts. Every Decimal column keeps whatever scale the loader
  ''' or caller first gave it.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _overrings As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _discounts As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _quareBexCardSold As Decimal

  ''' <summary>
  ''' GrossSales starts at zero and holds only what a loader or a setter gives it.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _grossSales As Decimal

  ''' <summary>
  ''' CashPayouts is Double while the sales amounts beside it are Decimal, so its change test
  ''' compares binary values rather than decimal digits.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _cashPayouts As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _tBCSale As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _card As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _giftCrtRdm As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _quareBexCrdRdm As Decimal

  ''' <summary>
  ''' Double like CashPayouts, so a cash amount held here can carry binary rounding. For example,
  ''' 0.1 + 0.2 stored here differs from 0.3.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _cashInDrawer As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _otherCashRcv As Double

  ''' <summary>
  ''' ClctdSales is Double while GrossSales and NetSales are Decimal. No setter in this class keeps
  ''' them consistent with one another.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _clctdSales As Double

  ''' <summary>
  ''' CashOver and CashShort are separate fields, each with its own setter and notification. Setting
  ''' one leaves the other unchanged.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _cashOver As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _cashShort As Double

  ''' <summary>
  ''' NetSales, NetOutSales and NetInSales are three separate Decimal fields. No setter enforces any
  ''' sum between them.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _netSales As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _netOutSales As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _netInSales As Decimal

  ''' <summary>
  ''' Counts are held as Double rather than an integer type, as are the other Cnt fields below.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _transCount As Double

  ''' <summary>
  ''' CheckAvg is stored as given. No setter here derives it from NetSales or TransCount.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _checkAvg As Decimal

  ''' <summary>
  ''' DGNotRung and DGWnoCoup are separate Decimal amounts with independent setters.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dGNotRung As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dGWnoCoup As Decimal

  ''' <summary>
  ''' Counts and their totals come in pairs, a Double count followed by a Decimal total, and each
  ''' half is set on its own.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dltBfTotalCnt As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dltBfTotal As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dltAfTotalCnt As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _dltAfTotal As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _ordersClearedCnt As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _ordersCleared As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _premiumsCnt As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _premiums As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _changeFundRebank As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _totalDeposit As Double

  ''' <summary>
  ''' This is the only Boolean column. Its change test reduces to a flip between True and False.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _showChangeFundDeposit As Boolean

  #End Region

  #Region "Column Properties"

  ''' <summary>
  ''' Long.MinValue marks an EntityID that no loader supplied. A new instance holds zero until a
  ''' value is set.
  ''' </summary>
  Public Overridable Property EntityID() As Long
    Get
      Return _entityID
    End Get
    Set(ByVal value As Long)
      ' CObj boxes a value type, and a boxed value is never Nothing, so for every value-type
      ' property the test comes down to Not _entityID.Equals(value). Assigning the value already
      ' held neither calls OnPropertyChanged nor clears the Items cache.
      If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
        ' Worked case: a new instance holds 0, so setting 5 stores 5, drops the cache and raises
        ' EntityID. Setting 5 again stops at the test.
        _entityID = value
        ' _items is cleared before OnPropertyChanged runs. A listener that reads Items during
        ' this call gets the new value.
        ' Clearing the cache makes the next read of Items rebuild it from the current fields.
        _items = Nothing
        ' The string is the property name, not the field name _entityID. Each setter below passes
        ' its own property name the same way.
        OnPropertyChanged("EntityID")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Brackets escape Date, a Visual Basic keyword. Callers still write .Date after the object
  ''' without brackets.
  ''' </summary>
  Public Overridable Property [Date]() As DateTime
    Get
      Return _date
    End Get
    Set(ByVal value As DateTime)
      ' DateTime.Equals compares ticks only. Assigning the same moment with a different Kind
      ' counts as no change and keeps the old Kind.
      If (CObj(_date) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _date.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_date) IsNot Nothing)) Then
        _date = value
        _items = Nothing
        ' Raises the bare name Date. The brackets exist only in source and are not part of the
        ' property's name.
        OnPropertyChanged("Date")
      End If
    End Set
  End Property

  Public Overridable Property Cashier() As String
    Get
      Return _cashier
    End Get
    Set(ByVal value As String)
      ' Handles Nothing on either side: both Nothing is no change, while Nothing to String.Empty
      ' or back counts as a change. String.Equals is ordinal and case-sensitive, so "a" to "A"
      ' also counts as a change.
      If (_cashier Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _cashier.Equals(value)) OrElse (value Is Nothing AndAlso _cashier IsNot Nothing)) Then
        ' When _cashier is Nothing the first clause is True and OrElse stops, so Equals is never
        ' called on Nothing. For example, Nothing to "R1" stores "R1" and raises Cashier.
        _cashier = value
        _items = Nothing
        OnPropertyChanged("Cashier")
      End If
    End Set
  End Property

  Public Overridable Property RegisterNumber() As Integer
    Get
      Return _registerNumber
    End Get
    Set(ByVal value As Integer)
      ' RegisterNumber falls back to Integer.MinValue when a loader has no value, so zero is a
      ' real register number here, not a missing one.
      If (CObj(_registerNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _registerNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_registerNumber) IsNot Nothing)) Then
        ' Integer.Equals compares values. Assigning 3 over 3 raises nothing, while 4 over 3 stores
        ' 4, clears the cache and raises RegisterNumber.
        _registerNumber = value
        _items = Nothing
        OnPropertyChanged("RegisterNumber")
      End If
    End Set
  End Property

  Public Overridable Property ResetRegRdngs() As Decimal
    Get
      Return _resetRegRdngs
    End Get
    Set(ByVal value As Decimal)
      ' Decimal.Equals ignores scale. Setting 1.00 over 1.0 counts as no change, so the stored
      ' value keeps its old scale.
      If (CObj(_resetRegRdngs) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _resetRegRdngs.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_resetRegRdngs) IsNot Nothing)) Then
        _resetRegRdngs = value
        _items = Nothing
        OnPropertyChanged("ResetRegRdngs")
      End If
    End Set
  End Property

  Public Overridable Property Overrings() As Decimal
    Get
      Return _overrings
    End Get
    Set(ByVal value As Decimal)
      ' Overrings, like every Decimal setter in this file, accepts negative values. Nothing here
      ' checks sign or range.
      If (CObj(_overrings) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _overrings.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_overrings) IsNot Nothing)) Then
        _overrings = value
        _items = Nothing
        OnPropertyChanged("Overrings")
      End If
    End Set
  End Property

  Public Overridable Property Discounts() As Decimal
    Get
      Return _discounts
    End Get
    Set(ByVal value As Decimal)
      ' Worked case: with 0 held, assigning 12.50 makes Equals False, so 12.50 is stored, the
      ' cache is dropped and Discounts is raised.
      If (CObj(_discounts) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _discounts.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_discounts) IsNot Nothing)) Then
        _discounts = value
        _items = Nothing
        OnPropertyChanged("Discounts")
      End If
    End Set
  End Property

  Public Overridable Property QUAREBEXCardSold() As Decimal
    Get
      Return _quareBexCardSold
    End Get
    Set(ByVal value As Decimal)
      ' The field is spelled _quareBexCardSold while the notification uses the property's
      ' spelling, QUAREBEXCardSold. Renaming either must keep the string equal to the property
      ' name.
      If (CObj(_quareBexCardSold) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _quareBexCardSold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quareBexCardSold) IsNot Nothing)) Then
        _quareBexCardSold = value
        _items = Nothing
        OnPropertyChanged("QUAREBEXCardSold")
      End If
    End Set
  End Property

  Public Overridable Property GrossSales() As Decimal
    Get
      Return _grossSales
    End Get
    Set(ByVal value As Decimal)
      ' GrossSales is not recomputed from the other amounts. It holds whatever was last assigned
      ' or loaded.
      If (CObj(_grossSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _grossSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_grossSales) IsNot Nothing)) Then
        _grossSales = value
        _items = Nothing
        OnPropertyChanged("GrossSales")
      End If
    End Set
  End Property

  Public Overridable Property CashPayouts() As Double
    Get
      Return _cashPayouts
    End Get
    Set(ByVal value As Double)
      ' Double.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0. Assigning either of
      ' those over its twin is no change and raises nothing.
      If (CObj(_cashPayouts) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _cashPayouts.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashPayouts) IsNot Nothing)) Then
        ' Worked case: with 0.3 held, assigning 0.1 + 0.2 gives 0.30000000000000004. Equals treats
        ' that as different, so it is stored and CashPayouts is raised.
        _cashPayouts = value
        _items = Nothing
        OnPropertyChanged("CashPayouts")
      End If
    End Set
  End Property

  Public Overridable Property TBCSale() As Decimal
    Get
      Return _tBCSale
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_tBCSale) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _tBCSale.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tBCSale) IsNot Nothing)) Then
        ' The raised name is TBCSale, matching the property, while the field is _tBCSale.
        _tBCSale = value
        _items = Nothing
        OnPropertyChanged("TBCSale")
      End If
    End Set
  End Property

  Public Overridable Property Card() As Decimal
    Get
      Return _card
    End Get
    Set(ByVal value As Decimal)
      ' Card, GiftCrtRdm and QUAREBEXCrdRdm are stored independently. No setter here totals them
      ' or checks one against another.
      If (CObj(_card) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _card.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_card) IsNot Nothing)) Then
        _card = value
        _items = Nothing
        OnPropertyChanged("Card")
      End If
    End Set
  End Property

  Public Overridable Property GiftCrtRdm() As Decimal
    Get
      Return _giftCrtRdm
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_giftCrtRdm) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _giftCrtRdm.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_giftCrtRdm) IsNot Nothing)) Then
        _giftCrtRdm = value
        _items = Nothing
        OnPropertyChanged("GiftCrtRdm")
      End If
    End Set
  End Property

  Public Overridable Property QUAREBEXCrdRdm() As Decimal
    Get
      Return _quareBexCrdRdm
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_quareBexCrdRdm) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _quareBexCrdRdm.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_quareBexCrdRdm) IsNot Nothing)) Then
        ' Raises QUAREBEXCrdRdm in the property's spelling, not in the field's spelling
        ' _quareBexCrdRdm.
        _quareBexCrdRdm = value
        _items = Nothing
        OnPropertyChanged("QUAREBEXCrdRdm")
      End If
    End Set
  End Property

  Public Overridable Property CashInDrawer() As Double
    Get
      Return _cashInDrawer
    End Get
    Set(ByVal value As Double)
      If (CObj(_cashInDrawer) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _cashInDrawer.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashInDrawer) IsNot Nothing)) Then
        ' Double amount: a value such as 100.10 may not be held exactly, and the setter compares
        ' the stored binary value, not the typed digits.
        _cashInDrawer = value
        _items = Nothing
        OnPropertyChanged("CashInDrawer")
      End If
    End Set
  End Property

  Public Overridable Property OtherCashRcv() As Double
    Get
      Return _otherCashRcv
    End Get
    Set(ByVal value As Double)
      If (CObj(_otherCashRcv) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _otherCashRcv.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_otherCashRcv) IsNot Nothing)) Then
        ' Same Double comparison as CashInDrawer. An equal amount reached by different arithmetic
        ' can still count as a change.
        _otherCashRcv = value
        _items = Nothing
        OnPropertyChanged("OtherCashRcv")
      End If
    End Set
  End Property

  Public Overridable Property ClctdSales() As Double
    Get
      Return _clctdSales
    End Get
    Set(ByVal value As Double)
      If (CObj(_clctdSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _clctdSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_clctdSales) IsNot Nothing)) Then
        ' ClctdSales stores the given Double. It is not recomputed when GrossSales or NetSales
        ' change.
        _clctdSales = value
        _items = Nothing
        OnPropertyChanged("ClctdSales")
      End If
    End Set
  End Property

  Public Overridable Property CashOver() As Double
    Get
      Return _cashOver
    End Get
    Set(ByVal value As Double)
      If (CObj(_cashOver) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _cashOver.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashOver) IsNot Nothing)) Then
        ' Setting CashOver leaves CashShort untouched and raises only CashOver. A caller that
        ' wants the other value reset must assign it too.
        _cashOver = value
        _items = Nothing
        OnPropertyChanged("CashOver")
      End If
    End Set
  End Property

  Public Overridable Property CashShort() As Double
    Get
      Return _cashShort
    End Get
    Set(ByVal value As Double)
      If (CObj(_cashShort) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _cashShort.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cashShort) IsNot Nothing)) Then
        ' Mirror of CashOver: assigning here raises only CashShort and leaves CashOver as it was.
        _cashShort = value
        _items = Nothing
        OnPropertyChanged("CashShort")
      End If
    End Set
  End Property

  Public Overridable Property NetSales() As Decimal
    Get
      Return _netSales
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _netSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing)) Then
        ' Worked case: with NetOutSales at 60 and NetInSales at 40, assigning NetSales 90 stores
        ' 90 and raises only NetSales.
        _netSales = value
        _items = Nothing
        OnPropertyChanged("NetSales")
      End If
    End Set
  End Property

  Public Overridable Property NetOutSales() As Decimal
    Get
      Return _netOutSales
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_netOutSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _netOutSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_netOutSales) IsNot Nothing)) Then
        ' Assigning here raises NetOutSales alone. A listener that watches NetSales is not told.
        _netOutSales = value
        _items = Nothing
        OnPropertyChanged("NetOutSales")
      End If
    End Set
  End Property

  Public Overridable Property NetInSales() As Decimal
    Get
      Return _netInSales
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_netInSales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _netInSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_netInSales) IsNot Nothing)) Then
        ' Like NetOutSales, this setter changes and announces only its own field.
        _netInSales = value
        _items = Nothing
        OnPropertyChanged("NetInSales")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Counts are held as Double, so the change test is exact: 3 over 2.9999999 counts as a change.
  ''' When a loader has no value, the count is Double.MinValue, not zero.
  ''' </summary>
  Public Overridable Property TransCount() As Double
    Get
      Return _transCount
    End Get
    Set(ByVal value As Double)
      If (CObj(_transCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transCount) IsNot Nothing)) Then
        ' Worked case: with 12 held, assigning 12.0 is equal and raises nothing, while assigning
        ' 13 stores 13 and raises TransCount.
        _transCount = value
        _items = Nothing
        OnPropertyChanged("TransCount")
      End If
    End Set
  End Property

  Public Overridable Property CheckAvg() As Decimal
    Get
      Return _checkAvg
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_checkAvg) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _checkAvg.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_checkAvg) IsNot Nothing)) Then
        ' The value is stored as given. Changing TransCount or NetSales later leaves CheckAvg as
        ' it was.
        _checkAvg = value
        _items = Nothing
        OnPropertyChanged("CheckAvg")
      End If
    End Set
  End Property

  Public Overridable Property DGNotRung() As Decimal
    Get
      Return _dGNotRung
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_dGNotRung) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dGNotRung.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dGNotRung) IsNot Nothing)) Then
        _dGNotRung = value
        _items = Nothing
        OnPropertyChanged("DGNotRung")
      End If
    End Set
  End Property

  Public Overridable Property DGWnoCoup() As Decimal
    Get
      Return _dGWnoCoup
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_dGWnoCoup) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dGWnoCoup.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dGWnoCoup) IsNot Nothing)) Then
        ' DGWnoCoup changes independently of DGNotRung, and each raises only its own name.
        _dGWnoCoup = value
        _items = Nothing
        OnPropertyChanged("DGWnoCoup")
      End If
    End Set
  End Property

  Public Overridable Property DltBfTotalCnt() As Double
    Get
      Return _dltBfTotalCnt
    End Get
    Set(ByVal value As Double)
      If (CObj(_dltBfTotalCnt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dltBfTotalCnt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dltBfTotalCnt) IsNot Nothing)) Then
        ' This is the count half of a pair: DltBfTotalCnt is Double, DltBfTotal is Decimal, and
        ' setting one never touches the other.
        _dltBfTotalCnt = value
        _items = Nothing
        OnPropertyChanged("DltBfTotalCnt")
      End If
    End Set
  End Property

  Public Overridable Property DltBfTotal() As Decimal
    Get
      Return _dltBfTotal
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_dltBfTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dltBfTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dltBfTotal) IsNot Nothing)) Then
        ' Worked case: with 0 held, assigning 25.75 stores 25.75 and raises DltBfTotal, while
        ' DltBfTotalCnt stays at its old value.
        _dltBfTotal = value
        _items = Nothing
        OnPropertyChanged("DltBfTotal")
      End If
    End Set
  End Property

  Public Overridable Property DltAfTotalCnt() As Double
    Get
      Return _dltAfTotalCnt
    End Get
    Set(ByVal value As Double)
      If (CObj(_dltAfTotalCnt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dltAfTotalCnt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dltAfTotalCnt) IsNot Nothing)) Then
        ' Same pairing as the Bf fields, with DltAfTotalCnt held as Double and DltAfTotal as
        ' Decimal.
        _dltAfTotalCnt = value
        _items = Nothing
        OnPropertyChanged("DltAfTotalCnt")
      End If
    End Set
  End Property

  Public Overridable Property DltAfTotal() As Decimal
    Get
      Return _dltAfTotal
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_dltAfTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dltAfTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dltAfTotal) IsNot Nothing)) Then
        ' Setting DltAfTotal leaves DltAfTotalCnt untouched, so the count and the total can
        ' disagree.
        _dltAfTotal = value
        _items = Nothing
        OnPropertyChanged("DltAfTotal")
      End If
    End Set
  End Property

  Public Overridable Property OrdersClearedCnt() As Double
    Get
      Return _ordersClearedCnt
    End Get
    Set(ByVal value As Double)
      If (CObj(_ordersClearedCnt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _ordersClearedCnt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ordersClearedCnt) IsNot Nothing)) Then
        ' OrdersClearedCnt is not checked against OrdersCleared. A count of 0 with a nonzero total
        ' is stored as given.
        _ordersClearedCnt = value
        _items = Nothing
        OnPropertyChanged("OrdersClearedCnt")
      End If
    End Set
  End Property

  Public Overridable Property OrdersCleared() As Decimal
    Get
      Return _ordersCleared
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_ordersCleared) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _ordersCleared.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ordersCleared) IsNot Nothing)) Then
        ' Raises OrdersCleared only. Its count field keeps its own value until assigned.
        _ordersCleared = value
        _items = Nothing
        OnPropertyChanged("OrdersCleared")
      End If
    End Set
  End Property

  Public Overridable Property PremiumsCnt() As Double
    Get
      Return _premiumsCnt
    End Get
    Set(ByVal value As Double)
      If (CObj(_premiumsCnt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _premiumsCnt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_premiumsCnt) IsNot Nothing)) Then
        ' PremiumsCnt and Premiums follow the same independent pairing of a count and a total.
        _premiumsCnt = value
        _items = Nothing
        OnPropertyChanged("PremiumsCnt")
      End If
    End Set
  End Property

  Public Overridable Property Premiums() As Decimal
    Get
      Return _premiums
    End Get
    Set(ByVal value As Decimal)
      If (CObj(_premiums) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _premiums.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_premiums) IsNot Nothing)) Then
        ' Worked case: with 5 held, assigning 5.0 is equal under Decimal comparison and raises
        ' nothing, while assigning 7 stores it and raises Premiums.
        _premiums = value
        _items = Nothing
        OnPropertyChanged("Premiums")
      End If
    End Set
  End Property

  Public Overridable Property ChangeFundRebank() As Double
    Get
      Return _changeFundRebank
    End Get
    Set(ByVal value As Double)
      If (CObj(_changeFundRebank) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _changeFundRebank.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_changeFundRebank) IsNot Nothing)) Then
        ' This Double amount sits beside TotalDeposit, and neither setter reads or adjusts the
        ' other.
        _changeFundRebank = value
        _items = Nothing
        OnPropertyChanged("ChangeFundRebank")
      End If
    End Set
  End Property

  Public Overridable Property TotalDeposit() As Double
    Get
      Return _totalDeposit
    End Get
    Set(ByVal value As Double)
      ' TotalDeposit and ChangeFundRebank are Double while the sales totals are Decimal.
      ' Arithmetic that mixes them comes out as Double, as it does in NetCash.
      If (CObj(_totalDeposit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _totalDeposit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalDeposit) IsNot Nothing)) Then
        _totalDeposit = value
        _items = Nothing
        ' Raises TotalDeposit only. ChangeFundRebank and ShowChangeFundDeposit are left as they
        ' were.
        OnPropertyChanged("TotalDeposit")
      End If
    End Set
  End Property

  Public Overridable Property ShowChangeFundDeposit() As Boolean
    Get
      Return _showChangeFundDeposit
    End Get
    Set(ByVal value As Boolean)
      ' False is both the type default and the loaders' fallback. A missing flag therefore can't
      ' be told apart from a stored False, and assigning False to a fresh instance raises
      ' nothing.
      If (CObj(_showChangeFundDeposit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _showChangeFundDeposit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_showChangeFundDeposit) IsNot Nothing)) Then
        ' Only a flip raises anything. False to True stores the value and raises
        ' ShowChangeFundDeposit, while True to True does not.
        _showChangeFundDeposit = value
        _items = Nothing
        OnPropertyChanged("ShowChangeFundDeposit")
      End If
    End Set
  End Property

  #End Region

End Class
