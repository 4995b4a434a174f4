' Holds two serializable sales records, ProductPerformance and SalesTarget. Each can be built from
' positional values, a DataRow or an IDictionary, and exposes its fields through change-notifying
' properties. Each setter stores a value only when it differs, clears the cached Items dictionary
' and raises OnPropertyChanged, so Items is rebuilt from the current fields on its next read.
' Constructors write fields directly and raise no notifications. Each class also keeps one lazily
' built shared Empty instance and lists its stored properties by reflection, in a fixed order,
' through PropertyInformation.
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace Sales

''' <summary>
''' Stores one row of figures for an accounting period and sales item category: a quantity, the
''' SUPLY, SIPH and UPT values, two mix percentages and two sales amounts. It overrides Items from
''' EntityBase and calls its OnPropertyChanged.
''' </summary>
<Serializable()> Public Class ProductPerformance
  Inherits EntityBase

#Region "Members"

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountingPeriod As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemCategory As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemQuantity As Decimal = 0
  ''' <summary>
  ''' _sUPLY, _sIPH and _uPT are only stored and returned; nothing in this class computes from them.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sUPLY As Decimal = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sIPH As Decimal = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _uPT As Decimal = 0
  ''' <summary>
  ''' The two mix percentages are Double while the other figures are Decimal, so their setters
  ''' compare with Double.Equals and Items boxes them as Double.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMixPercentage As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesMixPercentageGross As Double = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales As Decimal = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesGross As Decimal = 0


  ''' <summary>
  ''' Backing store for Empty; stays Nothing until Empty is first read and is shared by the whole
  ''' class, not by each instance.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ProductPerformance

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' Example: a category of "beverages" upper-cases to "BEVERAGES" and returns 2, so an ascending
  ''' sort puts food (1), beverages (2), merchandise (3), then all other categories (99). It is
  ''' derived on each read and appears in neither Items nor PropertyInformation.
  ''' </summary>
  Public ReadOnly Property SortOrder() As Integer
    Get
      ' ToUpper makes the match case-insensitive. A Nothing SalesItemCategory is treated as empty
      ' and gets 99.
      Select Case If(Me.SalesItemCategory, String.Empty).ToUpper
        Case "FOOD"
          Return 1
        Case "MERCHANDISE"
          Return 3
        Case "BEVERAGES"
          Return 2
        Case Else
          Return 99
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Cache for Items. Each setter sets it to Nothing when it stores a new value, and Items rebuilds
  ''' it on the next read.
  ''' </summary>
  Private _items As Generic.Dictionary(Of String, Object)
  Public Overridable Property AccountingPeriod() As String
    Get
      Return _accountingPeriod
    End Get
    Set(ByVal value As String)

      ' Stores only on a real change: Nothing to a value, a value to a different value, or a value
      ' to Nothing. String.Equals is ordinal and case-sensitive, so "Food" to "FOOD" counts as a
      ' change. The first clause catches a Nothing field before Equals is reached, so Equals is
      ' never called on Nothing. Assigning the same value keeps the cache and raises no event.
      If (_accountingPeriod Is Nothing AndAlso Not (value Is Nothing)) OrElse ((Not (value Is Nothing) AndAlso Not _accountingPeriod.Equals(value)) OrElse (value Is Nothing AndAlso Not (_accountingPeriod Is Nothing))) Then
        _accountingPeriod = value
        ' The cache is cleared before the event, so a handler that reads Items already sees the
        ' new value.
        _items = Nothing
        OnPropertyChanged("AccountingPeriod")
      End If
    End Set
  End Property

  Public Overridable Property SalesItemCategory() As String
    Get
      Return _salesItemCategory
    End Get
    Set(ByVal value As String)

      ' Same change test as AccountingPeriod. SortOrder reads this property on each call, so a new
      ' category changes the sort position at once.
      If (_salesItemCategory Is Nothing AndAlso Not (value Is Nothing)) OrElse ((Not (value Is Nothing) AndAlso Not _salesItemCategory.Equals(value)) OrElse (value Is Nothing AndAlso Not (_salesItemCategory Is Nothing))) Then
        _salesItemCategory = value
        _items = Nothing
        OnPropertyChanged("SalesItemCategory")
      End If
    End Set
  End Property

  Public Overridable Property SalesItemQuantity() As Decimal
    Get
      Return _salesItemQuantity
    End Get
    Set(ByVal value As Decimal)

      ' CObj boxes the Decimal, and a boxed value is never Nothing, so every Is Nothing test is
      ' False and only Equals decides. Decimal.Equals compares value, not scale, so assigning 5.0
      ' over 5 changes nothing and raises no event.
      If (CObj(_salesItemQuantity) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _salesItemQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_salesItemQuantity) Is Nothing))) Then
        _salesItemQuantity = value
        _items = Nothing
        OnPropertyChanged("SalesItemQuantity")
      End If
    End Set
  End Property

  Public Overridable Property SUPLY() As Decimal
    Get
      Return _sUPLY
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_sUPLY) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _sUPLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_sUPLY) Is Nothing))) Then
        _sUPLY = value
        _items = Nothing
        OnPropertyChanged("SUPLY")
      End If
    End Set
  End Property

  Public Overridable Property SIPH() As Decimal
    Get
      Return _sIPH
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_sIPH) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _sIPH.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_sIPH) Is Nothing))) Then
        _sIPH = value
        _items = Nothing
        OnPropertyChanged("SIPH")
      End If
    End Set
  End Property

  Public Overridable Property UPT() As Decimal
    Get
      Return _uPT
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_uPT) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _uPT.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_uPT) Is Nothing))) Then
        _uPT = value
        _items = Nothing
        OnPropertyChanged("UPT")
      End If
    End Set
  End Property

  Public Overridable Property SalesMixPercentage() As Double
    Get
      Return _salesMixPercentage
    End Get
    Set(ByVal value As Double)

      ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither of those
      ' assignments counts as a change.
      If (CObj(_salesMixPercentage) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _salesMixPercentage.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_salesMixPercentage) Is Nothing))) Then
        _salesMixPercentage = value
        _items = Nothing
        OnPropertyChanged("SalesMixPercentage")
      End If
    End Set
  End Property

  Public Overridable Property SalesMixPercentageGross() As Double
    Get
      Return _salesMixPercentageGross
    End Get
    Set(ByVal value As Double)

      If (CObj(_salesMixPercentageGross) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _salesMixPercentageGross.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_salesMixPercentageGross) Is Nothing))) Then
        _salesMixPercentageGross = value
        _items = Nothing
        OnPropertyChanged("SalesMixPercentageGross")
      End If
    End Set
  End Property


  Public Overridable Property Sales() As Decimal
    Get
      Return _sales
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_sales) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_sales) Is Nothing))) Then
        _sales = value
        _items = Nothing
        OnPropertyChanged("Sales")
      End If
    End Set
  End Property


  Public Overridable Property SalesGross() As Decimal
    Get
      Return _salesGross
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_salesGross) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _salesGross.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_salesGross) Is Nothing))) Then
        _salesGross = value
        _items = Nothing
        OnPropertyChanged("SalesGross")
      End If
    End Set
  End Property

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Leaves every field at its declared start value: strings Nothing, numbers 0. Empty starts from
  ''' this constructor and then goes through the setters.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Assigns the fields directly, not through the setters, so no PropertyChanged is raised and
  ''' _items stays Nothing until Items is first read.
  ''' </summary>
  Public Sub New(ByVal accountingPeriod As String, ByVal salesItemCategory As String, _
   ByVal salesItemQuantity As Decimal, _
   ByVal sUPLY As Decimal, _
   ByVal sIPH As Decimal, _
   ByVal uPT As Decimal, _
   ByVal salesMixPercentage As Double, _
   ByVal salesMixPercentageGross As Double, _
   ByVal sales As Decimal, _
   ByVal salesGross As Decimal)
    MyBase.New()
    _accountingPeriod = accountingPeriod
    _salesItemCategory = salesItemCategory
    _salesItemQuantity = salesItemQuantity
    _sUPLY = sUPLY
    _sIPH = sIPH
    _uPT = uPT
    _salesMixPercentage = salesMixPercentage
    _salesMixPercentageGross = salesMixPercentageGross

    _sales = sales
    _salesGross = salesGross
  End Sub

  ''' <summary>
  ''' Missing string columns default to Nothing here, not String.Empty as in the dictionary
  ''' constructor. SortOrder then returns 99 for such a row until SalesItemCategory is set.
  ''' </summary>
  Public Sub New(ByVal row As DataRow)
    MyBase.New()
    ' Fields are assigned directly, so loading a row raises no change events; the last argument of
    ' each lookup is the fallback value.
    _accountingPeriod = DataHelper.TryGetValueFromRow(Of String)(row, "AccountingPeriod", Nothing)
    _salesItemCategory = DataHelper.TryGetValueFromRow(Of String)(row, "SalesItemCategory", Nothing)
    _salesItemQuantity = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesItemQuantity", 0)
    _sUPLY = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SUPLY", 0)
    _sIPH = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SIPH", 0)
    _uPT = DataHelper.TryGetValueFromRow(Of Decimal)(row, "UPT", 0)
    _salesMixPercentage = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesMixPercentage", 0)
    _salesMixPercentageGross = DataHelper.TryGetValueFromRow(Of Double)(row, "SalesMixPercentageGross", 0)
    _sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", 0)
    _salesGross = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SalesGross", 0)
  End Sub

  ''' <summary>
  ''' Missing string keys default to String.Empty, unlike the DataRow constructor, so SortOrder
  ''' returns 99.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    MyBase.New()
    ' Uses the same keys that Items writes, with String.Empty for the strings and 0 for the
    ' numbers as fallbacks.
    _accountingPeriod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountingPeriod", String.Empty)
    _salesItemCategory = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemCategory", String.Empty)
    _salesItemQuantity = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesItemQuantity", 0)
    _sUPLY = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SUPLY", 0)
    _sIPH = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SIPH", 0)
    _uPT = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "UPT", 0)
    _salesMixPercentage = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesMixPercentage", 0)
    _salesMixPercentageGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesMixPercentageGross", 0)
    _sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", 0)
    _salesGross = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesGross", 0)
  End Sub
#End Region

#Region "Entity Overrides"

  ''' <summary>
  ''' Built lazily with keys in the same order as PropertyInformation, and cached until a setter
  ''' clears it. The values are boxed copies of the fields, so editing the returned dictionary does
  ''' not change the object. A dictionary taken before a setter call keeps the old values, because
  ''' the setter drops the cache instead of updating it. XmlIgnore keeps this derived view out of
  ''' XML serialization.
  ''' </summary>
  <XmlIgnore()> _
Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      If _items Is Nothing Then
        _items = New Generic.Dictionary(Of String, Object)
        ' Dictionary.Add throws on a duplicate key, so each key here must be unique.
        _items.Add("AccountingPeriod", _accountingPeriod)
        _items.Add("SalesItemCategory", _salesItemCategory)
        _items.Add("SalesItemQuantity", _salesItemQuantity)
        _items.Add("SUPLY", _sUPLY)
        _items.Add("SIPH", _sIPH)
        _items.Add("UPT", _uPT)
        _items.Add("SalesMixPercentage", _salesMixPercentage)
        _items.Add("SalesMixPercentageGross", _salesMixPercentageGross)
        _items.Add("Sales", _sales)
        _items.Add("SalesGross", _salesGross)
      End If
      Return _items
    End Get
  End Property

#End Region

#Region " Empty "

  ''' <summary>
  ''' All properties filled with default values.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As ProductPerformance
    Get
      ' Created on first read and reused after that. Every caller gets the same instance, so a
      ' property set through one reference is seen by every later reader of Empty.
      If _empty Is Nothing Then
        _empty = New ProductPerformance
        With _empty
          ' The string setters move these fields from Nothing to String.Empty, which the change
          ' test counts as a change, so events fire. The numeric assignments of 0 match the start
          ' values and do nothing.
          .AccountingPeriod = String.Empty
          .SalesItemCategory = String.Empty
          .SalesItemQuantity = 0
          .SUPLY = 0
          .SIPH = 0
          .UPT = 0
          .SalesMixPercentage = 0
          .SalesMixPercentageGross = 0
          .Sales = 0
          .SalesGross = 0
        End With
      End If
      Return _empty
    End Get
  End Property
#End Region

#Region " Common Object Functions"

  ''' <summary>
  ''' Builds a new collection on each call, by reflection, in the same order as the Items keys.
  ''' Type.GetProperty returns Nothing for a name with no matching public property, so renaming a
  ''' property means renaming its string here too.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim collection As New PropertyInfoCollection
    With GetType(ProductPerformance)
      collection.Add(.GetProperty("AccountingPeriod"))
      collection.Add(.GetProperty("SalesItemCategory"))
      collection.Add(.GetProperty("SalesItemQuantity"))
      collection.Add(.GetProperty("SUPLY"))
      collection.Add(.GetProperty("SIPH"))
      collection.Add(.GetProperty("UPT"))
      collection.Add(.GetProperty("SalesMixPercentage"))
      collection.Add(.GetProperty("SalesMixPercentageGross"))
      collection.Add(.GetProperty("Sales"))
      collection.Add(.GetProperty("SalesGross"))
    End With
    Return collection
  End Function
  ''' <summary>
  ''' Gives the same list as PropertyInformation, as a separate collection on each call.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

#End Region

End Class

''' <summary>
''' Holds six amounts: gross sales, net sales and target, each under a Wtd and an SPLY name. The
''' ratio properties are computed from them on each read, are not stored, and appear in neither
''' Items nor PropertyInformation.
''' </summary>
<Serializable()> Public Class SalesTarget
  Inherits EntityBase

#Region "Members"

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wtdGrossSales As Decimal = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wtdNetSales As Decimal = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wtdTarget As Decimal = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sPLYGrossSales As Decimal = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sPLYNetSales As Decimal = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sPLYTarget As Decimal = 0

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SalesTarget

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' A ratio, not a percentage: gross 750 against a target of 1000 gives 0.75. Decimal division by
  ''' zero throws, so a zero target returns 0 instead, which looks the same as zero sales.
  ''' </summary>
  Public ReadOnly Property TargetAchievedWtd As Double
    Get
      If Me.WtdTarget = 0 Then Return 0
      Return Me.WtdGrossSales / Me.WtdTarget
    End Get
  End Property

  ''' <summary>
  ''' Same as TargetAchievedWtd but with net sales: net 900 against 1000 gives 0.9.
  ''' </summary>
  Public ReadOnly Property TargetAchievedWtdNet As Double
    Get
      If Me.WtdTarget = 0 Then Return 0
      Return Me.WtdNetSales / Me.WtdTarget
    End Get
  End Property

  ''' <summary>
  ''' Share of the target still to reach: gross 750 against 1000 gives (1000 - 750) / 1000 = 0.25.
  ''' Once sales pass the target the result is negative: 1200 gives -0.2. When the target is not
  ''' zero, achieved plus remaining is 1.
  ''' </summary>
  Public ReadOnly Property TargetRemainingWtd As Double
    Get
      If Me.WtdTarget = 0 Then Return 0
      Return (Me.WtdTarget - Me.WtdGrossSales) / Me.WtdTarget
    End Get
  End Property

  Public ReadOnly Property TargetRemainingWtdNet As Double
    Get
      If Me.WtdTarget = 0 Then Return 0
      Return (Me.WtdTarget - Me.WtdNetSales) / Me.WtdTarget
    End Get
  End Property

  ''' <summary>
  ''' Compares this period's gross sales with SPLYGrossSales rather than with a target: 1100 against
  ''' 1000 gives 1.1. The guard tests the divisor, so a zero SPLYGrossSales returns 0.
  ''' </summary>
  Public ReadOnly Property TargetAchievedWtdLY As Double
    Get
      If Me.SPLYGrossSales = 0 Then Return 0
      Return Me.WtdGrossSales / Me.SPLYGrossSales
    End Get
  End Property

  ''' <summary>
  ''' Net version of TargetAchievedWtdLY; the guard tests SPLYNetSales, its divisor.
  ''' </summary>
  Public ReadOnly Property TargetAchievedWtdLYNet As Double
    Get
      If Me.SPLYNetSales = 0 Then Return 0
      Return Me.WtdNetSales / Me.SPLYNetSales
    End Get
  End Property

  ''' <summary>
  ''' Uses only SPLY fields, so the Wtd amounts have no effect: a target of 1000 with SPLY gross 800
  ''' gives (1000 - 800) / 1000 = 0.2.
  ''' </summary>
  Public ReadOnly Property TargetRemainingWtdLY As Double
    Get
      If Me.SPLYTarget = 0 Then Return 0
      Return (Me.SPLYTarget - Me.SPLYGrossSales) / Me.SPLYTarget
    End Get
  End Property

  ''' <summary>
  ''' Net version of TargetRemainingWtdLY, with the same guard on SPLYTarget.
  ''' </summary>
  Public ReadOnly Property TargetRemainingWtdLYNet As Double
    Get
      If Me.SPLYTarget = 0 Then Return 0
      Return (Me.SPLYTarget - Me.SPLYNetSales) / Me.SPLYTarget
    End Get
  End Property

  ''' <summary>
  ''' Cache for Items, handled as in ProductPerformance. The ratio properties read the public
  ''' properties, not this cache, so they follow each setter at once.
  ''' </summary>
  Private _items As Generic.Dictionary(Of String, Object)
  Public Overridable Property WtdGrossSales() As Decimal
    Get
      Return _wtdGrossSales
    End Get
    Set(ByVal value As Decimal)

      ' The boxed Decimal is never Nothing, so only Equals decides. A change raises an event for
      ' WtdGrossSales alone; the ratios that read it show the new value on their next read but
      ' raise no event of their own.
      If (CObj(_wtdGrossSales) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _wtdGrossSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_wtdGrossSales) Is Nothing))) Then
        _wtdGrossSales = value
        _items = Nothing
        OnPropertyChanged("WtdGrossSales")
      End If
    End Set
  End Property

  Public Overridable Property WtdNetSales() As Decimal
    Get
      Return _wtdNetSales
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_wtdNetSales) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _wtdNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_wtdNetSales) Is Nothing))) Then
        _wtdNetSales = value
        _items = Nothing
        OnPropertyChanged("WtdNetSales")
      End If
    End Set
  End Property

  Public Overridable Property WtdTarget() As Decimal
    Get
      Return _wtdTarget
    End Get
    Set(ByVal value As Decimal)

      ' Setting this to 0 makes all four Wtd ratios return 0.
      If (CObj(_wtdTarget) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _wtdTarget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_wtdTarget) Is Nothing))) Then
        _wtdTarget = value
        _items = Nothing
        OnPropertyChanged("WtdTarget")
      End If
    End Set
  End Property

  Public Overridable Property SPLYGrossSales() As Decimal
    Get
      Return _sPLYGrossSales
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_sPLYGrossSales) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _sPLYGrossSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_sPLYGrossSales) Is Nothing))) Then
        _sPLYGrossSales = value
        _items = Nothing
        OnPropertyChanged("SPLYGrossSales")
      End If
    End Set
  End Property

  Public Overridable Property SPLYNetSales() As Decimal
    Get
      Return _sPLYNetSales
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_sPLYNetSales) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _sPLYNetSales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_sPLYNetSales) Is Nothing))) Then
        _sPLYNetSales = value
        _items = Nothing
        OnPropertyChanged("SPLYNetSales")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Setting this to 0 makes both remaining LY ratios return 0. The achieved LY ratios divide by
  ''' SPLYGrossSales and SPLYNetSales instead.
  ''' </summary>
  Public Overridable Property SPLYTarget() As Decimal
    Get
      Return _sPLYTarget
    End Get
    Set(ByVal value As Decimal)

      If (CObj(_sPLYTarget) Is Nothing AndAlso Not (CObj(value) Is Nothing)) OrElse ((Not (CObj(value) Is Nothing) AndAlso Not _sPLYTarget.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not (CObj(_sPLYTarget) Is Nothing))) Then
        _sPLYTarget = value
        _items = Nothing
        OnPropertyChanged("SPLYTarget")
      End If
    End Set
  End Property

#End Region

#Region "Constructors"

  ''' <summary>
  ''' All six amounts stay at 0, so every ratio returns 0.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Assigns the fields directly, so no change events are raised.
  ''' </summary>
  Public Sub New(ByVal wtdGrossSales As Decimal, ByVal wtdNetSales As Decimal, ByVal wtdTarget As Decimal, _
   ByVal sPLYGrossSales As Decimal, ByVal sPLYNetSales As Decimal, ByVal sPLYTarget As Decimal)
    MyBase.New()
    _wtdGrossSales = wtdGrossSales
    _wtdNetSales = wtdNetSales
    _wtdTarget = wtdTarget
    _sPLYGrossSales = sPLYGrossSales
    _sPLYNetSales = sPLYNetSales
    _sPLYTarget = sPLYTarget
  End Sub

  Public Sub New(ByVal row As DataRow)
    MyBase.New()
    ' When the 0 fallback is used for WtdTarget, all four Wtd ratios return 0.
    _wtdGrossSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WtdGrossSales", 0)
    _wtdNetSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WtdNetSales", 0)
    _wtdTarget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "WtdTarget", 0)
    _sPLYGrossSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SPLYGrossSales", 0)
    _sPLYNetSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SPLYNetSales", 0)
    _sPLYTarget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "SPLYTarget", 0)
  End Sub

  Public Sub New(ByVal dictionary As IDictionary)
    MyBase.New()
    ' Reads the same keys that Items writes, with 0 as the fallback for each.
    _wtdGrossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WtdGrossSales", 0)
    _wtdNetSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WtdNetSales", 0)
    _wtdTarget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WtdTarget", 0)
    _sPLYGrossSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SPLYGrossSales", 0)
    _sPLYNetSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SPLYNetSales", 0)
    _sPLYTarget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SPLYTarget", 0)
  End Sub
#End Region

#Region "Entity Overrides"

  ''' <summary>
  ''' Six entries in the same order as PropertyInformation. Holds boxed copies of the fields and is
  ''' cached until a setter clears it.
  ''' </summary>
  <XmlIgnore()> _
Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      If _items Is Nothing Then
        _items = New Generic.Dictionary(Of String, Object)
        _items.Add("WtdGrossSales", _wtdGrossSales)
        _items.Add("WtdNetSales", _wtdNetSales)
        _items.Add("WtdTarget", _wtdTarget)
        _items.Add("SPLYGrossSales", _sPLYGrossSales)
        _items.Add("SPLYNetSales", _sPLYNetSales)
        _items.Add("SPLYTarget", _sPLYTarget)
      End If
      Return _items
    End Get
  End Property

#End Region

#Region " Empty "

  ''' <summary>
  ''' All properties filled with default values.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As SalesTarget
    Get
      ' Created once and shared. Every field already starts at 0, so these assignments match,
      ' raise no change, and all ratios of Empty are 0. Callers share this instance, so a change
      ' made through one reference reaches all of them.
      If _empty Is Nothing Then
        _empty = New SalesTarget
        With _empty
          .WtdGrossSales = 0
          .WtdNetSales = 0
          .WtdTarget = 0
          .SPLYGrossSales = 0
          .SPLYNetSales = 0
          .SPLYTarget = 0
        End With
      End If
      Return _empty
    End Get
  End Property
#End Region

#Region " Common Object Functions"

  ''' <summary>
  ''' Builds a new collection on each call, in the same order as the Items keys. A name with no
  ''' matching public property adds Nothing, so renamed properties must be renamed here too.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim collection As New PropertyInfoCollection
    With GetType(SalesTarget)
      collection.Add(.GetProperty("WtdGrossSales"))
      collection.Add(.GetProperty("WtdNetSales"))
      collection.Add(.GetProperty("WtdTarget"))
      collection.Add(.GetProperty("SPLYGrossSales"))
      collection.Add(.GetProperty("SPLYNetSales"))
      collection.Add(.GetProperty("SPLYTarget"))
    End With
    Return collection
  End Function

  ''' <summary>
  ''' Gives the same list as PropertyInformation, as a separate collection on each call.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

#End Region

End Class

End Namespace
