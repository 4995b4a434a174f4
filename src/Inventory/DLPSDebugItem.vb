' Holds one record of sales-item, item and calculation-period values as private fields behind
' properties that raise change notices. A record can be filled three ways: through the setters,
' through a constructor taking every value, or through a constructor reading a dictionary keyed by
' property name. Items turns the fields into a name-to-value dictionary on demand and caches it
' until a changing setter discards it. Empty builds one shared instance with empty strings,
' MinValue numbers and new lists, and the dictionary constructor passes those same values as the
' third argument of each lookup. PropertyInformation names the properties in one fixed order,
' which the list class hands to its data reader.
Imports System.Collections.Generic
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory

''' <summary>
''' Debug record for one item in one planning calculation. Every setter follows one pattern: store
''' the value, drop the cached Items dictionary, then raise a change notice.
''' </summary>
<Serializable()> _
Public Class DLPSDebugItem
	 Inherits EntityBase
	

  ''' <summary>
  ''' Every backing field is hidden from the debugger's variable view, so the debugger shows values
  ''' through the matching properties instead.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _alias As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _interval As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _calculationPeriod As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minutesInCalculationPeriod As Int32
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemCode As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemId As Int64
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItem As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemForecast As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _item As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _conversionRate As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _calculationPeriodUsage As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalCPCU As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pieceCountPerCase As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minutesInCookCycle As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pieceCountValue As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Int32
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _displayColor As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryItemProductRuleId As Int32
  ''' <summary>
  ''' Both lists start as new empty instances, so a record made with the parameterless constructor
  ''' never holds Nothing here; the other two constructors overwrite them with whatever they are
  ''' given.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _panCounts As New InventoryItemPanCountList
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forecastedQuantities As New ForecastedQuantityList
  ''' <summary>
  ''' Cache behind Items; Nothing means the next Items read must rebuild it. Unlike the other fields
  ''' it stays visible in the debugger.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)


  ''' <summary>
  ''' Bracketed because Alias is a Visual Basic keyword; the notice name, the Items key and the
  ''' reflection lookup all use the plain name.
  ''' </summary>
  Public Overridable Property [Alias] As String
    Get
      Return _alias
    End Get
    Set(ByVal value As String)
      ' Together the three tests mean "the value differs", with Nothing treated as its own value:
      ' Nothing to "" passes the first test, "" to Nothing the third, and "abc" to "ABC" the
      ' second, because String.Equals compares ordinally and case-sensitively. Assigning the same
      ' text again does nothing.
      If  _alias Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _alias.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _alias Is Nothing) Then
        _alias = value
        ' The cache is cleared before the notice is raised, so a handler that reads Items during the
        ' notice sees the new value.
        ' Clearing the cache makes the next Items read rebuild it with the new value.
        _items = nothing
        OnPropertyChanged("Alias")
      End If
    End Set
  End Property

  Public Overridable Property Interval As Double
    Get
      Return _interval
    End Get
    Set(ByVal value As Double)
      ' CObj boxes the Double, and a boxed value is never Nothing, so the first and third tests
      ' are always false and the check reduces to Not _interval.Equals(value). Double.Equals
      ' treats NaN as equal to NaN, so assigning NaN twice raises a notice only the first time.
      If  CObj(_interval) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _interval.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_interval) Is Nothing) Then
        _interval = value
        _items = nothing
        OnPropertyChanged("Interval")
      End If
    End Set
  End Property

  Public Overridable Property CalculationPeriod As String
    Get
      Return _calculationPeriod
    End Get
    Set(ByVal value As String)
      If  _calculationPeriod Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _calculationPeriod.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _calculationPeriod Is Nothing) Then
        _calculationPeriod = value
        _items = nothing
        OnPropertyChanged("CalculationPeriod")
      End If
    End Set
  End Property

  Public Overridable Property MinutesInCalculationPeriod As Int32
    Get
      Return _minutesInCalculationPeriod
    End Get
    Set(ByVal value As Int32)
      ' Same boxed test as Interval: changing 30 to 45 raises the notice, while assigning 30 again
      ' leaves the field, the cache and listeners untouched.
      If  CObj(_minutesInCalculationPeriod) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _minutesInCalculationPeriod.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_minutesInCalculationPeriod) Is Nothing) Then
        _minutesInCalculationPeriod = value
        _items = nothing
        OnPropertyChanged("MinutesInCalculationPeriod")
      End If
    End Set
  End Property

  Public Overridable Property SalesItemCode As String
    Get
      Return _salesItemCode
    End Get
    Set(ByVal value As String)
      If  _salesItemCode Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _salesItemCode.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _salesItemCode Is Nothing) Then
        _salesItemCode = value
        _items = nothing
        OnPropertyChanged("SalesItemCode")
      End If
    End Set
  End Property

  Public Overridable Property SalesItemId As Int64
    Get
      Return _salesItemId
    End Get
    Set(ByVal value As Int64)
      If  CObj(_salesItemId) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _salesItemId.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_salesItemId) Is Nothing) Then
        _salesItemId = value
        _items = nothing
        OnPropertyChanged("SalesItemId")
      End If
    End Set
  End Property

  Public Overridable Property SalesItem As String
    Get
      Return _salesItem
    End Get
    Set(ByVal value As String)
      If  _salesItem Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _salesItem.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _salesItem Is Nothing) Then
        _salesItem = value
        _items = nothing
        OnPropertyChanged("SalesItem")
      End If
    End Set
  End Property

  Public Overridable Property SalesItemForecast As Double
    Get
      Return _salesItemForecast
    End Get
    Set(ByVal value As Double)
      ' Double.Equals compares with ==, so 0.0 and -0.0 count as equal; replacing one with the
      ' other stores nothing and raises nothing.
      If  CObj(_salesItemForecast) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _salesItemForecast.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_salesItemForecast) Is Nothing) Then
        _salesItemForecast = value
        _items = nothing
        OnPropertyChanged("SalesItemForecast")
      End If
    End Set
  End Property

  Public Overridable Property ItemCode As String
    Get
      Return _itemCode
    End Get
    Set(ByVal value As String)
      If  _itemCode Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _itemCode.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _itemCode Is Nothing) Then
        _itemCode = value
        _items = nothing
        OnPropertyChanged("ItemCode")
      End If
    End Set
  End Property

  Public Overridable Property Item As String
    Get
      Return _item
    End Get
    Set(ByVal value As String)
      If  _item Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _item.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _item Is Nothing) Then
        _item = value
        _items = nothing
        OnPropertyChanged("Item")
      End If
    End Set
  End Property

  Public Overridable Property ConversionRate As Double
    Get
      Return _conversionRate
    End Get
    Set(ByVal value As Double)
      If  CObj(_conversionRate) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _conversionRate.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_conversionRate) Is Nothing) Then
        _conversionRate = value
        _items = nothing
        OnPropertyChanged("ConversionRate")
      End If
    End Set
  End Property

  Public Overridable Property CalculationPeriodUsage As Double
    Get
      Return _calculationPeriodUsage
    End Get
    Set(ByVal value As Double)
      If  CObj(_calculationPeriodUsage) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _calculationPeriodUsage.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_calculationPeriodUsage) Is Nothing) Then
        _calculationPeriodUsage = value
        _items = nothing
        OnPropertyChanged("CalculationPeriodUsage")
      End If
    End Set
  End Property

  Public Overridable Property TotalCPCU As Double
    Get
      Return _totalCPCU
    End Get
    Set(ByVal value As Double)
      If  CObj(_totalCPCU) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _totalCPCU.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_totalCPCU) Is Nothing) Then
        _totalCPCU = value
        _items = nothing
        OnPropertyChanged("TotalCPCU")
      End If
    End Set
  End Property

  Public Overridable Property PieceCountPerCase As Double
    Get
      Return _pieceCountPerCase
    End Get
    Set(ByVal value As Double)
      If  CObj(_pieceCountPerCase) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _pieceCountPerCase.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pieceCountPerCase) Is Nothing) Then
        _pieceCountPerCase = value
        _items = nothing
        OnPropertyChanged("PieceCountPerCase")
      End If
    End Set
  End Property

  Public Overridable Property MinutesInCookCycle As Decimal
    Get
      Return _minutesInCookCycle
    End Get
    Set(ByVal value As Decimal)
      ' Decimal.Equals compares numeric value, not scale, so assigning 1.00 over 1.0 is not a
      ' change: no notice is raised and the stored value keeps its scale of 1.0.
      If  CObj(_minutesInCookCycle) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _minutesInCookCycle.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_minutesInCookCycle) Is Nothing) Then
        _minutesInCookCycle = value
        _items = nothing
        OnPropertyChanged("MinutesInCookCycle")
      End If
    End Set
  End Property

  Public Overridable Property PieceCountValue As Double
    Get
      Return _pieceCountValue
    End Get
    Set(ByVal value As Double)
      If  CObj(_pieceCountValue) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _pieceCountValue.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pieceCountValue) Is Nothing) Then
        _pieceCountValue = value
        _items = nothing
        OnPropertyChanged("PieceCountValue")
      End If
    End Set
  End Property

  Public Overridable Property SortOrder As Int32
    Get
      Return _sortOrder
    End Get
    Set(ByVal value As Int32)
      If  CObj(_sortOrder) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _sortOrder.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing) Then
        _sortOrder = value
        _items = nothing
        OnPropertyChanged("SortOrder")
      End If
    End Set
  End Property

  Public Overridable Property DisplayColor As String
    Get
      Return _displayColor
    End Get
    Set(ByVal value As String)
      If  _displayColor Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _displayColor.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _displayColor Is Nothing) Then
        _displayColor = value
        _items = nothing
        OnPropertyChanged("DisplayColor")
      End If
    End Set
  End Property

  Public Overridable Property InventoryItemProductRuleId As Int32
    Get
      Return _inventoryItemProductRuleId
    End Get
    Set(ByVal value As Int32)
      If  CObj(_inventoryItemProductRuleId) Is Nothing AndAlso Not CObj(value) Is Nothing _
       OrElse (Not CObj(value) Is Nothing AndAlso (Not _inventoryItemProductRuleId.Equals(value))) _
       OrElse (CObj(value) Is Nothing AndAlso Not CObj(_inventoryItemProductRuleId) Is Nothing) Then
        _inventoryItemProductRuleId = value
        _items = nothing
        OnPropertyChanged("InventoryItemProductRuleId")
      End If
    End Set
  End Property

  Public Overridable Property PanCounts As InventoryItemPanCountList
    Get
      Return _panCounts
    End Get
    Set(ByVal value As InventoryItemPanCountList)
      ' Here the change test is the list's own Equals, so whether a different list with the same
      ' contents counts as a change depends on how that list type defines equality; Nothing over a
      ' list, or a list over Nothing, always counts. Entries added to or removed from the current
      ' list in place never pass through this setter, so they raise no notice.
      If  _panCounts Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _panCounts.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _panCounts Is Nothing) Then
        _panCounts = value
        _items = nothing
        OnPropertyChanged("PanCounts")
      End If
    End Set
  End Property

  Public Overridable Property ForecastedQuantities As ForecastedQuantityList
    Get
      Return _forecastedQuantities
    End Get
    Set(ByVal value As ForecastedQuantityList)
      If  _forecastedQuantities Is Nothing AndAlso Not value Is Nothing _
       OrElse (Not value Is Nothing AndAlso (Not _forecastedQuantities.Equals(value))) _
       OrElse (value Is Nothing AndAlso Not _forecastedQuantities Is Nothing) Then
        _forecastedQuantities = value
        _items = nothing
        OnPropertyChanged("ForecastedQuantities")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Leaves strings Nothing and numbers zero, unlike Empty, which uses empty strings and MinValue
  ''' values; only the two lists get fresh instances from their field initializers.
  ''' </summary>
  Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Writes the fields directly instead of going through the setters, so no equality tests run and
  ''' no notices are raised. Nothing is stored as given for strings and lists, replacing the lists
  ''' the field initializers created. Because _items is still Nothing, the first Items read reflects
  ''' these values.
  ''' </summary>
  Sub New(ByVal [alias] As String, ByVal interval As Double, ByVal calculationPeriod As String, ByVal minutesInCalculationPeriod As Int32, ByVal salesItemCode As String, ByVal salesItemId As Int64, ByVal salesItem As String, ByVal salesItemForecast As Double, ByVal itemCode As String, ByVal item As String, ByVal conversionRate As Double, ByVal calculationPeriodUsage As Double, ByVal totalCPCU As Double, ByVal pieceCountPerCase As Double, ByVal minutesInCookCycle As Decimal, ByVal pieceCountValue As Double, ByVal sortOrder As Int32, ByVal displayColor As String, ByVal inventoryItemProductRuleId As Int32, ByVal panCounts As InventoryItemPanCountList, ByVal forecastedQuantities As ForecastedQuantityList)
    MyBase.New()
    _alias = [alias]
    _interval = interval
    _calculationPeriod = calculationPeriod
    _minutesInCalculationPeriod = minutesInCalculationPeriod
    _salesItemCode = salesItemCode
    _salesItemId = salesItemId
    _salesItem = salesItem
    _salesItemForecast = salesItemForecast
    _itemCode = itemCode
    _item = item
    _conversionRate = conversionRate
    _calculationPeriodUsage = calculationPeriodUsage
    _totalCPCU = totalCPCU
    _pieceCountPerCase = pieceCountPerCase
    _minutesInCookCycle = minutesInCookCycle
    _pieceCountValue = pieceCountValue
    _sortOrder = sortOrder
    _displayColor = displayColor
    _inventoryItemProductRuleId = inventoryItemProductRuleId
    _panCounts = panCounts
    _forecastedQuantities = forecastedQuantities
  End Sub

  ''' <summary>
  ''' Reads each field under the same key Items writes it under, so both share one naming scheme.
  ''' Fields are written directly, so no notices fire during construction.
  ''' </summary>
  Sub New(ByVal dictionary As System.Collections.IDictionary)
    MyBase.New()
    ' The third argument of each call equals the value Empty assigns to the same property:
    ' string.Empty for text, the type's MinValue for numbers and a new instance for each list.
    _alias = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Alias", string.Empty)
    _interval = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Interval", System.Double.MinValue)
    _calculationPeriod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CalculationPeriod", string.Empty)
    _minutesInCalculationPeriod = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "MinutesInCalculationPeriod", System.Int32.MinValue)
    _salesItemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemCode", string.Empty)
    _salesItemId = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemId", System.Int64.MinValue)
    _salesItem = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItem", string.Empty)
    _salesItemForecast = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesItemForecast", System.Double.MinValue)
    _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", string.Empty)
    _item = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Item", string.Empty)
    _conversionRate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ConversionRate", System.Double.MinValue)
    _calculationPeriodUsage = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CalculationPeriodUsage", System.Double.MinValue)
    _totalCPCU = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalCPCU", System.Double.MinValue)
    _pieceCountPerCase = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PieceCountPerCase", System.Double.MinValue)
    ' MinutesInCookCycle is the only Decimal field, so its type argument and MinValue must be
    ' Decimal rather than Double to match the field.
    _minutesInCookCycle = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "MinutesInCookCycle", System.Decimal.MinValue)
    _pieceCountValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PieceCountValue", System.Double.MinValue)
    _sortOrder = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", System.Int32.MinValue)
    _displayColor = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DisplayColor", string.Empty)
    _inventoryItemProductRuleId = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "InventoryItemProductRuleId", System.Int32.MinValue)
    ' The new list is created on every call, even when the key is present, because Visual Basic
    ' evaluates the argument before the call is made.
    _panCounts = DataHelper.TryGetValueFromDictionary(Of InventoryItemPanCountList)(dictionary, "PanCounts", new InventoryItemPanCountList)
    _forecastedQuantities = DataHelper.TryGetValueFromDictionary(Of ForecastedQuantityList)(dictionary, "ForecastedQuantities", new ForecastedQuantityList)
  End Sub

  ''' <summary>
  ''' XmlIgnore keeps this computed dictionary out of XML serialization, so it is not written
  ''' alongside the properties it mirrors.
  ''' </summary>
  <System.Xml.Serialization.XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
    Get
      ' Built on the first read after construction or after a changing setter; until then,
      ' repeated reads return the same dictionary object.
      If _items Is Nothing Then
        _items = New Dictionary(Of String, Object)
        ' Twenty-one entries, one per property, keyed by property name. Dictionary.Add throws on a
        ' duplicate key, so each name may appear only once here.
        _items.Add("Alias", _alias)
        _items.Add("Interval", _interval)
        _items.Add("CalculationPeriod", _calculationPeriod)
        _items.Add("MinutesInCalculationPeriod", _minutesInCalculationPeriod)
        _items.Add("SalesItemCode", _salesItemCode)
        _items.Add("SalesItemId", _salesItemId)
        _items.Add("SalesItem", _salesItem)
        _items.Add("SalesItemForecast", _salesItemForecast)
        _items.Add("ItemCode", _itemCode)
        _items.Add("Item", _item)
        _items.Add("ConversionRate", _conversionRate)
        _items.Add("CalculationPeriodUsage", _calculationPeriodUsage)
        _items.Add("TotalCPCU", _totalCPCU)
        _items.Add("PieceCountPerCase", _pieceCountPerCase)
        _items.Add("MinutesInCookCycle", _minutesInCookCycle)
        _items.Add("PieceCountValue", _pieceCountValue)
        _items.Add("SortOrder", _sortOrder)
        _items.Add("DisplayColor", _displayColor)
        _items.Add("InventoryItemProductRuleId", _inventoryItemProductRuleId)
        _items.Add("PanCounts", _panCounts)
        _items.Add("ForecastedQuantities", _forecastedQuantities)
      End If
      ' Callers get the cached dictionary itself: an entry they change or add stays until the next
      ' changing setter discards the cache, and it never reaches the fields.
      Return _items
    End Get
  End Property

  ''' <summary>
  ''' Backing field for Empty, shared by all instances and filled on the first Empty read.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As DLPSDebugItem
  Public Shared ReadOnly Property Empty() As DLPSDebugItem
    Get
      ' Created once and then reused, so every caller receives the same instance, and a property
      ' set on it through one caller is seen by all later callers.
      If _empty Is Nothing Then
        ' Starts from the parameterless constructor and goes through the setters, so each
        ' assignment below that changes the starting value raises a notice on this instance. For
        ' example, Interval moves from 0 to Double.MinValue and Alias moves from Nothing to an
        ' empty string.
        Dim emptyInstance As new DLPSDebugItem
        with emptyInstance
        .[Alias] = string.Empty
        .Interval = System.Double.MinValue
        .CalculationPeriod = string.Empty
        .MinutesInCalculationPeriod = System.Int32.MinValue
        .SalesItemCode = string.Empty
        .SalesItemId = System.Int64.MinValue
        .SalesItem = string.Empty
        .SalesItemForecast = System.Double.MinValue
        .ItemCode = string.Empty
        .Item = string.Empty
        .ConversionRate = System.Double.MinValue
        .CalculationPeriodUsage = System.Double.MinValue
        .TotalCPCU = System.Double.MinValue
        .PieceCountPerCase = System.Double.MinValue
        .MinutesInCookCycle = System.Decimal.MinValue
        .PieceCountValue = System.Double.MinValue
        .SortOrder = System.Int32.MinValue
        .DisplayColor = string.Empty
        .InventoryItemProductRuleId = System.Int32.MinValue
        ' The lists are replaced with fresh instances even though the constructor already created
        ' some; whether this counts as a change depends on the list types' Equals.
        .PanCounts = new InventoryItemPanCountList
        .ForecastedQuantities = new ForecastedQuantityList
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Builds a new collection on each call, looking up every property by name in the same order
  ''' Items uses. GetProperty returns Nothing for a name that no longer matches a public property,
  ''' and that Nothing is what gets passed to Add.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim returnCollection As New PropertyInfoCollection
    Dim classType As Type = GetType(DLPSDebugItem)
    returnCollection.Add(classType.GetProperty("Alias"))
    returnCollection.Add(classType.GetProperty("Interval"))
    returnCollection.Add(classType.GetProperty("CalculationPeriod"))
    returnCollection.Add(classType.GetProperty("MinutesInCalculationPeriod"))
    returnCollection.Add(classType.GetProperty("SalesItemCode"))
    returnCollection.Add(classType.GetProperty("SalesItemId"))
    returnCollection.Add(classType.GetProperty("SalesItem"))
    returnCollection.Add(classType.GetProperty("SalesItemForecast"))
    returnCollection.Add(classType.GetProperty("ItemCode"))
    returnCollection.Add(classType.GetProperty("Item"))
    returnCollection.Add(classType.GetProperty("ConversionRate"))
    returnCollection.Add(classType.GetProperty("CalculationPeriodUsage"))
    returnCollection.Add(classType.GetProperty("TotalCPCU"))
    returnCollection.Add(classType.GetProperty("PieceCountPerCase"))
    returnCollection.Add(classType.GetProperty("MinutesInCookCycle"))
    returnCollection.Add(classType.GetProperty("PieceCountValue"))
    returnCollection.Add(classType.GetProperty("SortOrder"))
    returnCollection.Add(classType.GetProperty("DisplayColor"))
    returnCollection.Add(classType.GetProperty("InventoryItemProductRuleId"))
    returnCollection.Add(classType.GetProperty("PanCounts"))
    returnCollection.Add(classType.GetProperty("ForecastedQuantities"))
    Return returnCollection
  End Function
 
  ''' <summary>
  ''' Reader columns are the same set and order as PropertyInformation;
  ''' DLPSDebugItemList.CreateReader passes this to its data reader.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    Return PropertyInformation()
  End Function

End Class
End Namespace
