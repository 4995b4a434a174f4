' Holds one row of per-shop reporting figures as a serializable business object: thirty values
' covering sales, transactions, channel splits, customer and pizza counts, labour, cost of goods
' and two timing strings. An instance is filled in one of three ways: positionally through the
' long constructor, by column name from a DataRow, or by key from an IDictionary, and each of
' these assigns the backing fields directly. The overridden Items property exposes the same values
' as a name-to-object dictionary that is built lazily and cached in _items, and every property
' setter discards that cache so the next read rebuilds it from the current fields.
' PropertyInformation lists the same thirty properties by reflection, and the shared Empty
' instance supplies a zeroed default.
Imports RENVATEC.Utilities

Namespace Reporting
''' <summary>
''' Because the class is marked Serializable, binary serialization carries every instance field,
''' including the _items cache declared further down. Items itself is marked XmlIgnore, which
''' excludes it from XML serialization.
''' </summary>
<Serializable()> _
Public Class ShopDataReport : Inherits MxBusinessObject

#Region " ShopDataReport(ShopDataReport) Members "

#Region " ShopDataReport(ShopDataReport) Variables "

'Variables for properties.
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _entityName As String
''' <summary>
''' The numeric fields start at zero through their initializers, the same value they would hold by
''' default. The three string fields, entity name, bump time and assign time, have no initializer
''' and start as Nothing.
''' </summary>
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _netSales As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _netSalesLastYear As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _avgSalesLastYear As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _avgSales As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _transactions As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _transactionsLastYear As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _aWS As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _salesVsBudget As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _salesVsIncentiveBudget As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _salesGrowth As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _transactionGrowth As Decimal = 0.000000
''' <summary>
''' ATVPercent is kept as Double while ATV is Decimal, so a reader of Items must unbox each key to
''' its own type; for example, DirectCast of the boxed ATVPercent value to Decimal throws
''' InvalidCastException.
''' </summary>
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _aTVPercent As Double = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _onlineCount As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _onlineSales As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _r2G As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _pickUp As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _counter As Decimal = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _delivery As Decimal = 0.000000
''' <summary>
''' The customer and pizza counts are Integer, while Transactions and OnlineCount are Decimal, so
''' the counts held here are not all of one numeric type.
''' </summary>
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _totalCustomers As Integer = 0
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _totalPizzasSold As Integer = 0
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _aTV As Decimal = 0.000000
''' <summary>
''' From Labour onward, the cost, variance and service figures are Double rather than Decimal, and
''' they are boxed as Double in Items.
''' </summary>
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _labour As Double = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _actualCOGS As Double = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _theoryCOGS As Double = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _cOGSVariance As Double = 0.000000
''' <summary>
''' Both timing values are held as text exactly as supplied; nothing in this class parses or
''' validates them.
''' </summary>
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _avgBumpTime As String
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _avgAssignTime As String
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _pickupService As Double = 0.000000
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private _deliveryService As Double = 0.000000
#End Region

#Region " ShopDataReport(ShopDataReport) Properties "

'Properties for fields.
Public Overridable Property EntityName As String
  Get
    Return _entityName
  End Get
  Set(ByVal Value As String)
    Me._entityName = Value
    ' Clearing the cache makes the next Items read rebuild it from the fields, so it reflects this
    ' value. For example, reading Items, then setting NetSales to 120.5, then reading Items again
    ' gives a new dictionary whose NetSales entry is 120.5, while the first dictionary still holds
    ' 0. Every setter below does the same.
    _items = Nothing
  End Set
End Property

''' <summary>
''' The properties are Overridable, but _items is private, so an override of a setter that does not
''' call MyBase leaves Items returning the previous snapshot.
''' </summary>
Public Overridable Property NetSales As Decimal
  Get
    Return _netSales
  End Get
  Set(ByVal Value As Decimal)
    Me._netSales = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property NetSalesLastYear As Decimal
  Get
    Return _netSalesLastYear
  End Get
  Set(ByVal Value As Decimal)
    Me._netSalesLastYear = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property AvgSalesLastYear As Decimal
  Get
    Return _avgSalesLastYear
  End Get
  Set(ByVal Value As Decimal)
    Me._avgSalesLastYear = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property AvgSales As Decimal
  Get
    Return _avgSales
  End Get
  Set(ByVal Value As Decimal)
    Me._avgSales = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property Transactions As Decimal
  Get
    Return _transactions
  End Get
  Set(ByVal Value As Decimal)
    Me._transactions = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property TransactionsLastYear As Decimal
  Get
    Return _transactionsLastYear
  End Get
  Set(ByVal Value As Decimal)
    Me._transactionsLastYear = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property AWS As Decimal
  Get
    Return _aWS
  End Get
  Set(ByVal Value As Decimal)
    Me._aWS = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property SalesVsBudget As Decimal
  Get
    Return _salesVsBudget
  End Get
  Set(ByVal Value As Decimal)
    Me._salesVsBudget = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property SalesVsIncentiveBudget As Decimal
  Get
    Return _salesVsIncentiveBudget
  End Get
  Set(ByVal Value As Decimal)
    Me._salesVsIncentiveBudget = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property SalesGrowth As Decimal
  Get
    Return _salesGrowth
  End Get
  Set(ByVal Value As Decimal)
    Me._salesGrowth = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property TransactionGrowth As Decimal
  Get
    Return _transactionGrowth
  End Get
  Set(ByVal Value As Decimal)
    Me._transactionGrowth = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property ATVPercent As Double
  Get
    Return _aTVPercent
  End Get
  Set(ByVal Value As Double)
    Me._aTVPercent = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property OnlineCount As Decimal
  Get
    Return _onlineCount
  End Get
  Set(ByVal Value As Decimal)
    Me._onlineCount = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property OnlineSales As Decimal
  Get
    Return _onlineSales
  End Get
  Set(ByVal Value As Decimal)
    Me._onlineSales = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property R2G As Decimal
  Get
    Return _r2G
  End Get
  Set(ByVal Value As Decimal)
    Me._r2G = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property PickUp As Decimal
  Get
    Return _pickUp
  End Get
  Set(ByVal Value As Decimal)
    Me._pickUp = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property Counter As Decimal
  Get
    Return _counter
  End Get
  Set(ByVal Value As Decimal)
    Me._counter = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property Delivery As Decimal
  Get
    Return _delivery
  End Get
  Set(ByVal Value As Decimal)
    Me._delivery = Value
    _items = Nothing
  End Set
End Property

''' <summary>
''' The setter stores the Integer as given; any range checking is left to callers.
''' </summary>
Public Overridable Property TotalCustomers As Integer
  Get
    Return _totalCustomers
  End Get
  Set(ByVal Value As Integer)
    Me._totalCustomers = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property TotalPizzasSold As Integer
  Get
    Return _totalPizzasSold
  End Get
  Set(ByVal Value As Integer)
    Me._totalPizzasSold = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property ATV As Decimal
  Get
    Return _aTV
  End Get
  Set(ByVal Value As Decimal)
    Me._aTV = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property Labour As Double
  Get
    Return _labour
  End Get
  Set(ByVal Value As Double)
    Me._labour = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property ActualCOGS As Double
  Get
    Return _actualCOGS
  End Get
  Set(ByVal Value As Double)
    Me._actualCOGS = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property TheoryCOGS As Double
  Get
    Return _theoryCOGS
  End Get
  Set(ByVal Value As Double)
    Me._theoryCOGS = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property COGSVariance As Double
  Get
    Return _cOGSVariance
  End Get
  Set(ByVal Value As Double)
    Me._cOGSVariance = Value
    ' This is the same cache reset as in the other setters; Visual Basic keywords are
    ' case-insensitive, so lowercase nothing is identical to Nothing.
    _items = nothing
  End Set
End Property

Public Overridable Property AvgBumpTime As String
  Get
    Return _avgBumpTime
  End Get
  Set(ByVal Value As String)
    Me._avgBumpTime = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property AvgAssignTime As String
  Get
    Return _avgAssignTime
  End Get
  Set(ByVal Value As String)
    Me._avgAssignTime = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property PickupService As Double
  Get
    Return _pickupService
  End Get
  Set(ByVal Value As Double)
    Me._pickupService = Value
    _items = Nothing
  End Set
End Property

Public Overridable Property DeliveryService As Double
  Get
    Return _deliveryService
  End Get
  Set(ByVal Value As Double)
    Me._deliveryService = Value
    _items = Nothing
  End Set
End Property


#End Region

#End Region

#Region " ShopDataReport(DataRow) Constructors "

'Constructors.
Public Sub New()
  ' This constructor leaves every numeric field at zero and the three string fields as Nothing,
  ' unlike Empty, which sets those strings to String.Empty.
  MyBase.New()
End Sub

''' <summary>
''' The arguments are assigned straight to the fields rather than through the setters. That is
''' sufficient because _items is still Nothing at this point, so there is no cache to clear. Many
''' neighbouring parameters share the Decimal type, so two swapped arguments still compile and store
''' figures under the wrong names.
''' </summary>
Public Sub New(entityName As String, _
               netSales As Decimal, _
               netSalesLastYear As Decimal, _
               avgSalesLastYear As Decimal, _
               avgSales As Decimal, _
               transactions As Decimal, _
               transactionsLastYear As Decimal, _
               aWS As Decimal, _
               salesVsBudget As Decimal, _
               salesVsIncentiveBudget As Decimal, _
               salesGrowth As Decimal, _
               transactionGrowth As Decimal, _
               aTVPercent As Double, _
               onlineCount As Decimal, _
               onlineSales As Decimal, _
               r2G As Decimal, _
               pickUp As Decimal, _
               counter As Decimal, _
               delivery As Decimal, _
               totalCustomers As Integer, _
               totalPizzasSold As Integer, _
               aTV As Decimal, _
               labour As Double, _
               actualCOGS As Double, _
               theoryCOGS As Double, _
               cOGSVariance As Double, _
               avgBumpTime As String, _
               avgAssignTime As String, _
               pickupService As Double, _
               deliveryService As Double)

  MyBase.New()

  _entityName = entityName
  _netSales = netSales
  _netSalesLastYear = netSalesLastYear
  _avgSalesLastYear = avgSalesLastYear
  _avgSales = avgSales
  _transactions = transactions
  _transactionsLastYear = transactionsLastYear
  _aWS = aWS
  _salesVsBudget = salesVsBudget
  _salesVsIncentiveBudget = salesVsIncentiveBudget
  _salesGrowth = salesGrowth
  _transactionGrowth = transactionGrowth
  _aTVPercent = aTVPercent
  _onlineCount = onlineCount
  _onlineSales = onlineSales
  _r2G = r2G
  _pickUp = pickUp
  _counter = counter
  _delivery = delivery
  _totalCustomers = totalCustomers
  _totalPizzasSold = totalPizzasSold
  _aTV = aTV
  _labour = labour
  _actualCOGS = actualCOGS
  _theoryCOGS = theoryCOGS
  _cOGSVariance = cOGSVariance
  _avgBumpTime = avgBumpTime
  _avgAssignTime = avgAssignTime
  _pickupService = pickupService
  _deliveryService = deliveryService

End Sub

''' <summary>
''' Each field is read by column name from the row, passing a third argument whose type matches the
''' field: 0D, CDbl(0), CInt(0) or CStr(Nothing). The column names are the same strings used as keys
''' in Items and as names in PropertyInformation, so a renamed column must change in all three
''' places.
''' </summary>
Public Sub New(row As DataRow)

  MyBase.New()

  'InitializeFields.
  _entityName = MxDataUtility.TryGetValueFromRow(row, "EntityName", CStr(Nothing))
  _netSales = MxDataUtility.TryGetValueFromRow(row, "NetSales", 0D)
  _netSalesLastYear = MxDataUtility.TryGetValueFromRow(row, "NetSalesLastYear", 0D)
  _avgSalesLastYear = MxDataUtility.TryGetValueFromRow(row, "AvgSalesLastYear", 0D)
  _avgSales = MxDataUtility.TryGetValueFromRow(row, "AvgSales", 0D)
  _transactions = MxDataUtility.TryGetValueFromRow(row, "Transactions", 0D)
  _transactionsLastYear = MxDataUtility.TryGetValueFromRow(row, "TransactionsLastYear", 0D)
  _aWS = MxDataUtility.TryGetValueFromRow(row, "AWS", 0D)
  _salesVsBudget = MxDataUtility.TryGetValueFromRow(row, "SalesVsBudget", 0D)
  _salesVsIncentiveBudget = MxDataUtility.TryGetValueFromRow(row, "SalesVsIncentiveBudget", 0D)
  _salesGrowth = MxDataUtility.TryGetValueFromRow(row, "SalesGrowth", 0D)
  _transactionGrowth = MxDataUtility.TryGetValueFromRow(row, "TransactionGrowth", 0D)
  ' The argument here is CDbl(0) rather than 0D because this field is Double; each call mirrors
  ' the type of the field it assigns.
  _aTVPercent = MxDataUtility.TryGetValueFromRow(row, "ATVPercent", CDbl(0))
  _onlineCount = MxDataUtility.TryGetValueFromRow(row, "OnlineCount", 0D)
  _onlineSales = MxDataUtility.TryGetValueFromRow(row, "OnlineSales", 0D)
  _r2G = MxDataUtility.TryGetValueFromRow(row, "R2G", 0D)
  _pickUp = MxDataUtility.TryGetValueFromRow(row, "PickUp", 0D)
  _counter = MxDataUtility.TryGetValueFromRow(row, "Counter", 0D)
  _delivery = MxDataUtility.TryGetValueFromRow(row, "Delivery", 0D)
  ' The two count columns pass CInt(0), which matches their Integer fields.
  _totalCustomers = MxDataUtility.TryGetValueFromRow(row, "TotalCustomers", CInt(0))
  _totalPizzasSold = MxDataUtility.TryGetValueFromRow(row, "TotalPizzasSold", CInt(0))
  _aTV = MxDataUtility.TryGetValueFromRow(row, "ATV", 0D)
  _labour = MxDataUtility.TryGetValueFromRow(row, "Labour", CDbl(0))
  _actualCOGS = MxDataUtility.TryGetValueFromRow(row, "ActualCOGS", CDbl(0))
  _theoryCOGS = MxDataUtility.TryGetValueFromRow(row, "TheoryCOGS", CDbl(0))
  _cOGSVariance = MxDataUtility.TryGetValueFromRow(row, "COGSVariance", CDbl(0))
  ' The string columns pass CStr(Nothing), whereas the dictionary constructor passes String.Empty
  ' for the same three fields, so the two constructors hand different string arguments to their
  ' helpers.
  _avgBumpTime = MxDataUtility.TryGetValueFromRow(row, "AvgBumpTime", CStr(Nothing))
  _avgAssignTime = MxDataUtility.TryGetValueFromRow(row, "AvgAssignTime", CStr(Nothing))
  _pickupService = MxDataUtility.TryGetValueFromRow(row, "PickupService", CDbl(0))
  _deliveryService = MxDataUtility.TryGetValueFromRow(row, "DeliveryService", CDbl(0))
End Sub

''' <summary>
''' This constructor follows the same pattern as the DataRow constructor, using the same thirty
''' names as dictionary keys and the same typed third arguments, except for the strings.
''' </summary>
Public Sub New(dictionary As IDictionary)

  MyBase.New()

  'InitializeFields.
  _entityName = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityName", String.Empty)
  _netSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "NetSales", 0D)
  _netSalesLastYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "NetSalesLastYear", 0D)
  _avgSalesLastYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvgSalesLastYear", 0D)
  _avgSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvgSales", 0D)
  _transactions = MxDataUtility.TryGetValueFromDictionary(dictionary, "Transactions", 0D)
  _transactionsLastYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionsLastYear", 0D)
  _aWS = MxDataUtility.TryGetValueFromDictionary(dictionary, "AWS", 0D)
  _salesVsBudget = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesVsBudget", 0D)
  _salesVsIncentiveBudget = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesVsIncentiveBudget", 0D)
  _salesGrowth = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesGrowth", 0D)
  _transactionGrowth = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionGrowth", 0D)
  _aTVPercent = MxDataUtility.TryGetValueFromDictionary(dictionary, "ATVPercent", CDbl(0))
  _onlineCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnlineCount", 0D)
  _onlineSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnlineSales", 0D)
  _r2G = MxDataUtility.TryGetValueFromDictionary(dictionary, "R2G", 0D)
  _pickUp = MxDataUtility.TryGetValueFromDictionary(dictionary, "PickUp", 0D)
  _counter = MxDataUtility.TryGetValueFromDictionary(dictionary, "Counter", 0D)
  _delivery = MxDataUtility.TryGetValueFromDictionary(dictionary, "Delivery", 0D)
  _totalCustomers = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalCustomers", CInt(0))
  _totalPizzasSold = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalPizzasSold", CInt(0))
  _aTV = MxDataUtility.TryGetValueFromDictionary(dictionary, "ATV", 0D)
  _labour = MxDataUtility.TryGetValueFromDictionary(dictionary, "Labour", CDbl(0))
  _actualCOGS = MxDataUtility.TryGetValueFromDictionary(dictionary, "ActualCOGS", CDbl(0))
  _theoryCOGS = MxDataUtility.TryGetValueFromDictionary(dictionary, "TheoryCOGS", CDbl(0))
  _cOGSVariance = MxDataUtility.TryGetValueFromDictionary(dictionary, "COGSVariance", CDbl(0))
  ' String.Empty is passed here for the timing strings, matching the values Empty assigns to them.
  _avgBumpTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvgBumpTime", String.Empty)
  _avgAssignTime = MxDataUtility.TryGetValueFromDictionary(dictionary, "AvgAssignTime", String.Empty)
  _pickupService = MxDataUtility.TryGetValueFromDictionary(dictionary, "PickupService", CDbl(0))
  _deliveryService = MxDataUtility.TryGetValueFromDictionary(dictionary, "DeliveryService", CDbl(0))
End Sub

#End Region

#Region " ShopDataReport(ShopDataReport) Overridden Members "

''' <summary>
''' This field caches the dictionary behind Items; Nothing means the dictionary must be rebuilt.
''' Only the setters and the Items getter touch it, and the constructors leave it Nothing.
''' </summary>
Private _items As Dictionary(Of String, Object)
''' <summary>
''' The XmlIgnore attribute keeps this derived view out of XML serialization; it can always be
''' rebuilt from the fields.
''' </summary>
<System.Xml.Serialization.XmlIgnore()> _
Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
  Get
    ' The dictionary is built only when the cache is empty. Values are copied in at this moment,
    ' with the numeric fields boxed, so later field changes reach it only because the setters
    ' clear _items.
    If _items Is Nothing Then
      _items = New Dictionary(Of String, Object)
      ' The thirty keys are added in declaration order and must stay distinct, because
      ' Dictionary.Add throws ArgumentException on a duplicate key, which would surface on the
      ' first Items read. String entries can be stored as Nothing when those fields were never
      ' set.
      _items.Add("EntityName", _entityName)
      _items.Add("NetSales", _netSales)
      _items.Add("NetSalesLastYear", _netSalesLastYear)
      _items.Add("AvgSalesLastYear", _avgSalesLastYear)
      _items.Add("AvgSales", _avgSales)
      _items.Add("Transactions", _transactions)
      _items.Add("TransactionsLastYear", _transactionsLastYear)
      _items.Add("AWS", _aWS)
      _items.Add("SalesVsBudget", _salesVsBudget)
      _items.Add("SalesVsIncentiveBudget", _salesVsIncentiveBudget)
      _items.Add("SalesGrowth", _salesGrowth)
      _items.Add("TransactionGrowth", _transactionGrowth)
      _items.Add("ATVPercent", _aTVPercent)
      _items.Add("OnlineCount", _onlineCount)
      _items.Add("OnlineSales", _onlineSales)
      _items.Add("R2G", _r2G)
      _items.Add("PickUp", _pickUp)
      _items.Add("Counter", _counter)
      _items.Add("Delivery", _delivery)
      _items.Add("TotalCustomers", _totalCustomers)
      _items.Add("TotalPizzasSold", _totalPizzasSold)
      _items.Add("ATV", _aTV)
      _items.Add("Labour", _labour)
      _items.Add("ActualCOGS", _actualCOGS)
      _items.Add("TheoryCOGS", _theoryCOGS)
      _items.Add("COGSVariance", _cOGSVariance)
      _items.Add("AvgBumpTime", _avgBumpTime)
      _items.Add("AvgAssignTime", _avgAssignTime)
      _items.Add("PickupService", _pickupService)
      _items.Add("DeliveryService", _deliveryService)
    End If
    ' The getter returns the cached instance itself, so a caller who edits the dictionary changes
    ' what later Items reads return, without altering the fields or the properties, until a setter
    ' clears the cache.
    Return _items
  End Get
End Property

#End Region

#Region " Shared "

''' <summary>
''' This field holds the shared default instance and stays Nothing until Empty is first read.
''' </summary>
<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
Private Shared _empty As ShopDataReport
''' <summary>
''' The instance is created on first access and then reused, so every caller gets the same mutable
''' object, and assigning a property on Empty changes it for all later users.
''' </summary>
Public Shared ReadOnly Property [Empty]() As ShopDataReport
  Get
    If _empty Is Nothing Then
      ' Each assignment goes through a setter, which clears _items, but no cache exists yet, so
      ' those resets have no effect. The numeric assignments restate the zero defaults, and the
      ' three string assignments are what set Empty apart from an instance made with New().
      Dim emptyInstance As New ShopDataReport
      With emptyInstance
        .EntityName = String.Empty
        .NetSales = 0D
        .NetSalesLastYear = 0D
        .AvgSalesLastYear = 0D
        .AvgSales = 0D
        .Transactions = 0D
        .TransactionsLastYear = 0D
        .AWS = 0D
        .SalesVsBudget = 0D
        .SalesVsIncentiveBudget = 0D
        .SalesGrowth = 0D
        .TransactionGrowth = 0D
        .ATVPercent = CDbl(0)
        .OnlineCount = 0D
        .OnlineSales = 0D
        .R2G = 0D
        .PickUp = 0D
        .Counter = 0D
        .Delivery = 0D
        .TotalCustomers = CInt(0)
        .TotalPizzasSold = CInt(0)
        .ATV = 0D
        .Labour = CDbl(0)
        .ActualCOGS = CDbl(0)
        .TheoryCOGS = CDbl(0)
        .COGSVariance = CDbl(0)
        .AvgBumpTime = String.Empty
        .AvgAssignTime = String.Empty
        .PickupService = CDbl(0)
        .DeliveryService = CDbl(0)
      End With
      ' The instance is stored only after every property is set, so within one thread _empty never
      ' refers to a partly filled instance.
      _empty = emptyInstance
    End If
    Return _empty
  End Get
End Property


#End Region

#Region " Property Information "

''' <summary>
''' A new collection is built on each call by looking up the thirty properties by name, in the same
''' order as the keys in Items. Type.GetProperty returns Nothing for a name with no matching public
''' property, so renaming a property requires changing its string here as well.
''' </summary>
Public Shared Function PropertyInformation() As PropertyInfoCollection
  Dim info As New PropertyInfoCollection
  Dim type As Type = GetType(ShopDataReport)
  info.Add(type.GetProperty("EntityName"))
  info.Add(type.GetProperty("NetSales"))
  info.Add(type.GetProperty("NetSalesLastYear"))
  info.Add(type.GetProperty("AvgSalesLastYear"))
  info.Add(type.GetProperty("AvgSales"))
  info.Add(type.GetProperty("Transactions"))
  info.Add(type.GetProperty("TransactionsLastYear"))
  info.Add(type.GetProperty("AWS"))
  info.Add(type.GetProperty("SalesVsBudget"))
  info.Add(type.GetProperty("SalesVsIncentiveBudget"))
  info.Add(type.GetProperty("SalesGrowth"))
  info.Add(type.GetProperty("TransactionGrowth"))
  info.Add(type.GetProperty("ATVPercent"))
  info.Add(type.GetProperty("OnlineCount"))
  info.Add(type.GetProperty("OnlineSales"))
  info.Add(type.GetProperty("R2G"))
  info.Add(type.GetProperty("PickUp"))
  info.Add(type.GetProperty("Counter"))
  info.Add(type.GetProperty("Delivery"))
  info.Add(type.GetProperty("TotalCustomers"))
  info.Add(type.GetProperty("TotalPizzasSold"))
  info.Add(type.GetProperty("ATV"))
  info.Add(type.GetProperty("Labour"))
  info.Add(type.GetProperty("ActualCOGS"))
  info.Add(type.GetProperty("TheoryCOGS"))
  info.Add(type.GetProperty("COGSVariance"))
  info.Add(type.GetProperty("AvgBumpTime"))
  info.Add(type.GetProperty("AvgAssignTime"))
  info.Add(type.GetProperty("PickupService"))
  info.Add(type.GetProperty("DeliveryService"))
  Return info
End Function

''' <summary>
''' This returns exactly what PropertyInformation returns, a freshly built collection on each call,
''' so callers of either method get the same property list in the same order.
''' </summary>
Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
  Return PropertyInformation()
End Function

#End Region

End Class
End Namespace
