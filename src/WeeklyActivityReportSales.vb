' Holds one day-segment record of weekly activity figures: sales amounts by channel, transaction
' counts, labour dollars, hours and a few other counts, each in a private field behind an
' Overridable property. Instances can be built from a DataRow, an open IDataReader, an
' IDictionary, another instance or an explicit argument list. The row, reader and dictionary paths
' look up the same names that Items uses as keys and that PropertyInformation resolves by
' reflection. Missing values are marked with DATETIME_NULL, a zero byte and each numeric type's
' MinValue, and the shared Empty instance holds exactly those markers. Items is a lazily built
' name-to-value snapshot, and every property setter discards it so the next read reflects the
' current fields.
Imports System.Xml.Serialization

Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxConstants


''' <summary>
''' Serializable covers every field, including the _items cache, because none is marked
''' NonSerialized. The XmlIgnore on Items affects only XmlSerializer.
''' </summary>
<Serializable()> _
Public Class WeeklyActivityReportSales
Inherits MxBusinessObject

#Region "Constructors"

''' <summary>
''' Leaves every field at its .NET default: zero for the numbers and Nothing for DaySegment, not the
''' MinValue markers the other paths use. A bare New instance therefore does not match Empty in
''' content. Empty builds on this constructor and then sets every property. It also gives
''' XmlSerializer, which the XmlIgnore attribute below targets, the public parameterless constructor
''' it needs.
''' </summary>
Public Sub New()
End Sub

''' <summary>
''' Takes every value positionally, in the same order as the fields, the Items keys and
''' PropertyInformation, so adding a field means extending all of these in step. The cancelled and
''' no-sale counts are Double while the other counts and the dollar figures are Integer. An Integer
''' argument widens into those two, but a Double going to an Integer parameter needs a narrowing
''' conversion.
''' </summary>
Public Sub New(ByVal tradingDate As DateTime, _
               ByVal daySegmentTypeID As Byte, _
               ByVal daySegment As String, _
               ByVal grossSales As Decimal, _
               ByVal netSales As Decimal, _
               ByVal tax As Decimal, _
               ByVal taxableSales As Decimal, _
               ByVal onlineNetSales As Decimal, _
               ByVal offlineNetSales As Decimal, _
               ByVal delivery As Decimal, _
               ByVal onlineDelivery As Decimal, _
               ByVal pickup As Decimal, _
               ByVal onlinePickup As Decimal, _
               ByVal counter As Decimal, _
               ByVal readyToGo As Decimal, _
               ByVal driveThrough As Decimal, _
               ByVal deliveryTransactionCount As Integer, _
               ByVal onlineDeliveryTransactionCount As Integer, _
               ByVal pickupTransactionCount As Integer, _
               ByVal onlinePickupTransactionCount As Integer, _
               ByVal counterTransactionCount As Integer, _
               ByVal readyToGoTransactionCount As Integer, _
               ByVal driveThroughTransactionCount As Integer, _
               ByVal cancelledTransactionCount As Double, _
               ByVal noSaleTransactionCount As Double, _
               ByVal managementDollars As Integer, _
               ByVal kitchenDollars As Integer, _
               ByVal driverDollars As Integer, _
               ByVal franchiseeDollars As Integer, _
               ByVal totalHours As Integer, _
               ByVal pizzaCount As Integer, _
               ByVal eagleCar As Integer _
               )
' Fields are written directly rather than through the setters. _items is still Nothing in a new
' object, so the cache reset the setters perform is not needed here.
_tradingDate = tradingDate
_daySegmentTypeID = daySegmentTypeID
_daySegment = daySegment
_grossSales = grossSales
_netSales = netSales
_tax = tax
_taxableSales = taxableSales
_onlineNetSales = onlineNetSales
_offlineNetSales = offlineNetSales
_delivery = delivery
_onlineDelivery = onlineDelivery
_pickup = pickup
_onlinePickup = onlinePickup
_counter = counter
_readyToGo = readyToGo
_driveThrough = driveThrough
_deliveryTransactionCount = deliveryTransactionCount
_onlineDeliveryTransactionCount = onlineDeliveryTransactionCount
_pickupTransactionCount = pickupTransactionCount
_onlinePickupTransactionCount = onlinePickupTransactionCount
_counterTransactionCount = counterTransactionCount
_readyToGoTransactionCount = readyToGoTransactionCount
_driveThroughTransactionCount = driveThroughTransactionCount
_cancelledTransactionCount = cancelledTransactionCount
_noSaleTransactionCount = noSaleTransactionCount
_managementDollars = managementDollars
_kitchenDollars = kitchenDollars
_driverDollars = driverDollars
_franchiseeDollars = franchiseeDollars
_totalHours = totalHours
_pizzaCount = pizzaCount
_eagleCar = eagleCar
End Sub

''' <summary>
''' Each column is read by name through MxDataUtility.TryGetValueFromRow, with a typed fallback as
''' the third argument. These fallbacks match the markers Empty holds, except DaySegment. It falls
''' back to Nothing here and in the reader constructor, but to String.Empty in Empty and the
''' dictionary constructor, so code that tests for a missing segment must accept both.
''' </summary>
Public Sub New(ByVal row As System.Data.DataRow)
_tradingDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "TradingDate", DATETIME_NULL)
' The Byte fallback is 0, so a row whose DaySegmentTypeID really is 0 reads the same as one
' without the column.
_daySegmentTypeID = MxDataUtility.TryGetValueFromRow(Of Byte)(row, "DaySegmentTypeID", CByte(0))
_daySegment = MxDataUtility.TryGetValueFromRow(Of String)(row, "DaySegment", Nothing)
' Decimal.MinValue marks a missing amount. Any sum over these fields must drop that marker first,
' or the total becomes enormously negative or overflows.
_grossSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "GrossSales", Decimal.MinValue)
_netSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetSales", Decimal.MinValue)
_tax = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Tax", Decimal.MinValue)
_taxableSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TaxableSales", Decimal.MinValue)
_onlineNetSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OnlineNetSales", Decimal.MinValue)
_offlineNetSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OfflineNetSales", Decimal.MinValue)
_delivery = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Delivery", Decimal.MinValue)
_onlineDelivery = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OnlineDelivery", Decimal.MinValue)
_pickup = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Pickup", Decimal.MinValue)
_onlinePickup = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "OnlinePickup", Decimal.MinValue)
_counter = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "Counter", Decimal.MinValue)
_readyToGo = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "ReadyToGo", Decimal.MinValue)
_driveThrough = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "DriveThrough", Decimal.MinValue)
' Integer.MinValue marks a missing count. For example, 5 plus the marker gives -2147483643, and
' adding it to another negative Integer throws OverflowException. Callers therefore need to test
' for the marker before doing arithmetic.
_deliveryTransactionCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "DeliveryTransactionCount", Integer.MinValue)
_onlineDeliveryTransactionCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "OnlineDeliveryTransactionCount", Integer.MinValue)
_pickupTransactionCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "PickupTransactionCount", Integer.MinValue)
_onlinePickupTransactionCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "OnlinePickupTransactionCount", Integer.MinValue)
_counterTransactionCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "CounterTransactionCount", Integer.MinValue)
_readyToGoTransactionCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "ReadyToGoTransactionCount", Integer.MinValue)
_driveThroughTransactionCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "DriveThroughTransactionCount", Integer.MinValue)
' The cancelled and no-sale counts are read as Double with Double.MinValue as the fallback, unlike
' the Integer counts around them. Changing a column's type means changing the Of type argument,
' the fallback and the field together.
_cancelledTransactionCount = MxDataUtility.TryGetValueFromRow(Of Double)(row, "CancelledTransactionCount", Double.MinValue)
_noSaleTransactionCount = MxDataUtility.TryGetValueFromRow(Of Double)(row, "NoSaleTransactionCount", Double.MinValue)
_managementDollars = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "ManagementDollars", Integer.MinValue)
_kitchenDollars = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "KitchenDollars", Integer.MinValue)
_driverDollars = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "DriverDollars", Integer.MinValue)
_franchiseeDollars = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "FranchiseeDollars", Integer.MinValue)
_totalHours = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "TotalHours", Integer.MinValue)
_pizzaCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "PizzaCount", Integer.MinValue)
_eagleCar = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "EagleCar", Integer.MinValue)
End Sub

''' <summary>
''' No Read call is made here, so the values come from whatever record the reader is on when it is
''' passed in. With the default closeAfterRead of True, the reader is closed at the end, which stops
''' any loop over later records. Pass False when building one instance per record inside a While
''' reader.Read() loop.
''' </summary>
Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
_tradingDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "TradingDate", DATETIME_NULL)
_daySegmentTypeID = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "DaySegmentTypeID", CByte(0))
_daySegment = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DaySegment", Nothing)
_grossSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GrossSales", Decimal.MinValue)
_netSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue)
_tax = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Tax", Decimal.MinValue)
_taxableSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxableSales", Decimal.MinValue)
_onlineNetSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OnlineNetSales", Decimal.MinValue)
_offlineNetSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OfflineNetSales", Decimal.MinValue)
_delivery = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Delivery", Decimal.MinValue)
_onlineDelivery = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OnlineDelivery", Decimal.MinValue)
_pickup = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Pickup", Decimal.MinValue)
_onlinePickup = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "OnlinePickup", Decimal.MinValue)
_counter = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Counter", Decimal.MinValue)
_readyToGo = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ReadyToGo", Decimal.MinValue)
_driveThrough = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DriveThrough", Decimal.MinValue)
_deliveryTransactionCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DeliveryTransactionCount", Integer.MinValue)
_onlineDeliveryTransactionCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "OnlineDeliveryTransactionCount", Integer.MinValue)
_pickupTransactionCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PickupTransactionCount", Integer.MinValue)
_onlinePickupTransactionCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "OnlinePickupTransactionCount", Integer.MinValue)
_counterTransactionCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CounterTransactionCount", Integer.MinValue)
_readyToGoTransactionCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ReadyToGoTransactionCount", Integer.MinValue)
_driveThroughTransactionCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DriveThroughTransactionCount", Integer.MinValue)
_cancelledTransactionCount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "CancelledTransactionCount", Double.MinValue)
_noSaleTransactionCount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "NoSaleTransactionCount", Double.MinValue)
_managementDollars = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ManagementDollars", Integer.MinValue)
_kitchenDollars = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "KitchenDollars", Integer.MinValue)
_driverDollars = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DriverDollars", Integer.MinValue)
_franchiseeDollars = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FranchiseeDollars", Integer.MinValue)
_totalHours = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TotalHours", Integer.MinValue)
_pizzaCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PizzaCount", Integer.MinValue)
_eagleCar = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "EagleCar", Integer.MinValue)
        ' The close comes only after all 32 values are read. If a read throws, this line is not
        ' reached and the reader remains open for the caller to dispose.
        If closeAfterRead Then reader.Close()
    End Sub

''' <summary>
''' Uses the same lookups as the row and reader constructors, with the same names that Items
''' produces as keys. The Items dictionary of one instance therefore supplies every name this
''' constructor looks up. DaySegment falls back to String.Empty on this path rather than Nothing.
''' </summary>
Public Sub New(ByVal dictionary As System.Collections.IDictionary)
_tradingDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TradingDate", DATETIME_NULL)
_daySegmentTypeID = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "DaySegmentTypeID", CByte(0))
_daySegment = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DaySegment", String.Empty)
_grossSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSales", Decimal.MinValue)
_netSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
_tax = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tax", Decimal.MinValue)
_taxableSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxableSales", Decimal.MinValue)
_onlineNetSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OnlineNetSales", Decimal.MinValue)
_offlineNetSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OfflineNetSales", Decimal.MinValue)
_delivery = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Delivery", Decimal.MinValue)
_onlineDelivery = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OnlineDelivery", Decimal.MinValue)
_pickup = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Pickup", Decimal.MinValue)
_onlinePickup = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "OnlinePickup", Decimal.MinValue)
_counter = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Counter", Decimal.MinValue)
_readyToGo = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReadyToGo", Decimal.MinValue)
_driveThrough = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DriveThrough", Decimal.MinValue)
_deliveryTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DeliveryTransactionCount", Integer.MinValue)
_onlineDeliveryTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "OnlineDeliveryTransactionCount", Integer.MinValue)
_pickupTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PickupTransactionCount", Integer.MinValue)
_onlinePickupTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "OnlinePickupTransactionCount", Integer.MinValue)
_counterTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CounterTransactionCount", Integer.MinValue)
_readyToGoTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ReadyToGoTransactionCount", Integer.MinValue)
_driveThroughTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DriveThroughTransactionCount", Integer.MinValue)
_cancelledTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "CancelledTransactionCount", Double.MinValue)
_noSaleTransactionCount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "NoSaleTransactionCount", Double.MinValue)
_managementDollars = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "ManagementDollars", Integer.MinValue)
_kitchenDollars = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "KitchenDollars", Integer.MinValue)
_driverDollars = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DriverDollars", Integer.MinValue)
_franchiseeDollars = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FranchiseeDollars", Integer.MinValue)
_totalHours = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TotalHours", Integer.MinValue)
_pizzaCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PizzaCount", Integer.MinValue)
_eagleCar = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "EagleCar", Integer.MinValue)
End Sub


''' <summary>
''' Copies through the properties rather than the fields, so overridden getters on a derived source
''' are used and each setter runs. Because the setters are Overridable, a subclass override runs
''' here before that subclass's own constructor body. A Nothing source raises NullReferenceException
''' on the first line.
''' </summary>
Public Sub New(ByVal source As WeeklyActivityReportSales)
TradingDate = source.TradingDate
DaySegmentTypeID = source.DaySegmentTypeID
DaySegment = source.DaySegment
GrossSales = source.GrossSales
NetSales = source.NetSales
Tax = source.Tax
TaxableSales = source.TaxableSales
OnlineNetSales = source.OnlineNetSales
OfflineNetSales = source.OfflineNetSales
Delivery = source.Delivery
OnlineDelivery = source.OnlineDelivery
Pickup = source.Pickup
OnlinePickup = source.OnlinePickup
Counter = source.Counter
ReadyToGo = source.ReadyToGo
DriveThrough = source.DriveThrough
DeliveryTransactionCount = source.DeliveryTransactionCount
OnlineDeliveryTransactionCount = source.OnlineDeliveryTransactionCount
PickupTransactionCount = source.PickupTransactionCount
OnlinePickupTransactionCount = source.OnlinePickupTransactionCount
CounterTransactionCount = source.CounterTransactionCount
ReadyToGoTransactionCount = source.ReadyToGoTransactionCount
DriveThroughTransactionCount = source.DriveThroughTransactionCount
CancelledTransactionCount = source.CancelledTransactionCount
NoSaleTransactionCount = source.NoSaleTransactionCount
ManagementDollars = source.ManagementDollars
KitchenDollars = source.KitchenDollars
DriverDollars = source.DriverDollars
FranchiseeDollars = source.FranchiseeDollars
TotalHours = source.TotalHours
PizzaCount = source.PizzaCount
EagleCar = source.EagleCar
End Sub

#End Region

#Region "Public Properties"
''' <summary>
''' Builds the 32-entry name/value map on first read and keeps it until a setter sets _items back to
''' Nothing. For example, reading Items stores NetSales as, say, 100. Setting NetSales to 250 then
''' clears the cache, and the next read builds a new dictionary holding 250. A reference taken
''' before the set still shows 100, because the entries are boxed copies of value fields. XmlIgnore
''' keeps XmlSerializer away from the Dictionary type, which it cannot serialize.
''' </summary>
<XmlIgnore()> _
Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
Get
' The Nothing test is the only staleness check. Any new code that writes a field directly after
' construction must also set _items to Nothing, or Items keeps returning the old values.
If (_items Is Nothing) Then
	_items = New System.Collections.Generic.Dictionary(Of String, Object)()
	' Key names and order match the constructor lookups and PropertyInformation. Dictionary.Add
	' throws ArgumentException on a duplicate key, so each new entry needs its own name.
	_items.Add("TradingDate", _tradingDate)
	_items.Add("DaySegmentTypeID", _daySegmentTypeID)
	_items.Add("DaySegment", _daySegment)
	_items.Add("GrossSales", _grossSales)
	_items.Add("NetSales", _netSales)
	_items.Add("Tax", _tax)
	_items.Add("TaxableSales", _taxableSales)
	_items.Add("OnlineNetSales", _onlineNetSales)
	_items.Add("OfflineNetSales", _offlineNetSales)
	_items.Add("Delivery", _delivery)
	_items.Add("OnlineDelivery", _onlineDelivery)
	_items.Add("Pickup", _pickup)
	_items.Add("OnlinePickup", _onlinePickup)
	_items.Add("Counter", _counter)
	_items.Add("ReadyToGo", _readyToGo)
	_items.Add("DriveThrough", _driveThrough)
	_items.Add("DeliveryTransactionCount", _deliveryTransactionCount)
	_items.Add("OnlineDeliveryTransactionCount", _onlineDeliveryTransactionCount)
	_items.Add("PickupTransactionCount", _pickupTransactionCount)
	_items.Add("OnlinePickupTransactionCount", _onlinePickupTransactionCount)
	_items.Add("CounterTransactionCount", _counterTransactionCount)
	_items.Add("ReadyToGoTransactionCount", _readyToGoTransactionCount)
	_items.Add("DriveThroughTransactionCount", _driveThroughTransactionCount)
	_items.Add("CancelledTransactionCount", _cancelledTransactionCount)
	_items.Add("NoSaleTransactionCount", _noSaleTransactionCount)
	_items.Add("ManagementDollars", _managementDollars)
	_items.Add("KitchenDollars", _kitchenDollars)
	_items.Add("DriverDollars", _driverDollars)
	_items.Add("FranchiseeDollars", _franchiseeDollars)
	_items.Add("TotalHours", _totalHours)
	_items.Add("PizzaCount", _pizzaCount)
	_items.Add("EagleCar", _eagleCar)
End If
Return _items
End Get
End Property

''' <summary>
''' Backing store for Empty. It is created on first access and then shared by every caller in the
''' AppDomain.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private Shared _empty As WeeklyActivityReportSales
''' <summary>
''' Returns one shared instance whose fields hold the missing-value markers: DATETIME_NULL, byte 0,
''' String.Empty and each numeric type's MinValue. The same object comes back on every call and its
''' properties are writable, so setting a property on Empty changes what every later caller sees.
''' Copy it with the copy constructor before changing any values.
''' </summary>
Public Shared ReadOnly Property Empty() As WeeklyActivityReportSales
Get
If _empty Is Nothing Then
	' The instance is filled as a local and assigned to _empty only after every property has been
	' set, so the shared field never points at a partly filled object.
	Dim emptyInstance As New WeeklyActivityReportSales
	With emptyInstance
		.TradingDate = DATETIME_NULL
		.DaySegmentTypeID = CType(0, Byte)
		.DaySegment = String.Empty
		.GrossSales = Decimal.MinValue
		.NetSales = Decimal.MinValue
		.Tax = Decimal.MinValue
		.TaxableSales = Decimal.MinValue
		.OnlineNetSales = Decimal.MinValue
		.OfflineNetSales = Decimal.MinValue
		.Delivery = Decimal.MinValue
		.OnlineDelivery = Decimal.MinValue
		.Pickup = Decimal.MinValue
		.OnlinePickup = Decimal.MinValue
		.Counter = Decimal.MinValue
		.ReadyToGo = Decimal.MinValue
		.DriveThrough = Decimal.MinValue
		.DeliveryTransactionCount = Integer.MinValue
		.OnlineDeliveryTransactionCount = Integer.MinValue
		.PickupTransactionCount = Integer.MinValue
		.OnlinePickupTransactionCount = Integer.MinValue
		.CounterTransactionCount = Integer.MinValue
		.ReadyToGoTransactionCount = Integer.MinValue
		.DriveThroughTransactionCount = Integer.MinValue
		.CancelledTransactionCount = Double.MinValue
		.NoSaleTransactionCount = Double.MinValue
		.ManagementDollars = Integer.MinValue
		.KitchenDollars = Integer.MinValue
		.DriverDollars = Integer.MinValue
		.FranchiseeDollars = Integer.MinValue
		.TotalHours = Integer.MinValue
		.PizzaCount = Integer.MinValue
		.EagleCar = Integer.MinValue
	End With
	_empty = emptyInstance
End If
Return _empty
End Get
End Property

    ''' <summary>
    ''' Every setter follows this pattern: store the value, then drop the Items cache so the next
    ''' read rebuilds it. A new property must do the same.
    ''' </summary>
    Public Overridable Property TradingDate() As DateTime
        Get
            Return Me._tradingDate
        End Get
        Set(ByVal Value As DateTime)
            Me._tradingDate = Value
            ' The whole cache is discarded rather than patching one entry, so the dictionary is
            ' always rebuilt from every field at once.
            _items = Nothing
        End Set
    End Property

Public Overridable Property DaySegmentTypeID() As Byte
Get
Return Me._daySegmentTypeID
End Get
Set(ByVal Value As Byte)
Me._daySegmentTypeID = Value
_items = Nothing
End Set
End Property

Public Overridable Property DaySegment() As String
Get
Return Me._daySegment
End Get
Set(ByVal Value As String)
Me._daySegment = Value
_items = Nothing
End Set
End Property

Public Overridable Property GrossSales() As Decimal
Get
Return Me._grossSales
End Get
Set(ByVal Value As Decimal)
Me._grossSales = Value
_items = Nothing
End Set
End Property

Public Overridable Property NetSales() As Decimal
Get
Return Me._netSales
End Get
Set(ByVal Value As Decimal)
Me._netSales = Value
_items = Nothing
End Set
End Property

Public Overridable Property Tax() As Decimal
Get
Return Me._tax
End Get
Set(ByVal Value As Decimal)
Me._tax = Value
_items = Nothing
End Set
End Property

Public Overridable Property TaxableSales() As Decimal
Get
Return Me._taxableSales
End Get
Set(ByVal Value As Decimal)
Me._taxableSales = Value
_items = Nothing
End Set
End Property

Public Overridable Property OnlineNetSales() As Decimal
Get
Return Me._onlineNetSales
End Get
Set(ByVal Value As Decimal)
Me._onlineNetSales = Value
_items = Nothing
End Set
End Property

Public Overridable Property OfflineNetSales() As Decimal
Get
Return Me._offlineNetSales
End Get
Set(ByVal Value As Decimal)
Me._offlineNetSales = Value
_items = Nothing
End Set
End Property

Public Overridable Property Delivery() As Decimal
Get
Return Me._delivery
End Get
Set(ByVal Value As Decimal)
Me._delivery = Value
_items = Nothing
End Set
End Property

Public Overridable Property OnlineDelivery() As Decimal
Get
Return Me._onlineDelivery
End Get
Set(ByVal Value As Decimal)
Me._onlineDelivery = Value
_items = Nothing
End Set
End Property

Public Overridable Property Pickup() As Decimal
Get
Return Me._pickup
End Get
Set(ByVal Value As Decimal)
Me._pickup = Value
_items = Nothing
End Set
End Property

Public Overridable Property OnlinePickup() As Decimal
Get
Return Me._onlinePickup
End Get
Set(ByVal Value As Decimal)
Me._onlinePickup = Value
_items = Nothing
End Set
End Property

Public Overridable Property Counter() As Decimal
Get
Return Me._counter
End Get
Set(ByVal Value As Decimal)
Me._counter = Value
_items = Nothing
End Set
End Property

Public Overridable Property ReadyToGo() As Decimal
Get
Return Me._readyToGo
End Get
Set(ByVal Value As Decimal)
Me._readyToGo = Value
_items = Nothing
End Set
End Property

Public Overridable Property DriveThrough() As Decimal
Get
Return Me._driveThrough
End Get
Set(ByVal Value As Decimal)
Me._driveThrough = Value
_items = Nothing
End Set
End Property

Public Overridable Property DeliveryTransactionCount() As Integer
Get
Return Me._deliveryTransactionCount
End Get
Set(ByVal Value As Integer)
Me._deliveryTransactionCount = Value
_items = Nothing
End Set
End Property

Public Overridable Property OnlineDeliveryTransactionCount() As Integer
Get
Return Me._onlineDeliveryTransactionCount
End Get
Set(ByVal Value As Integer)
Me._onlineDeliveryTransactionCount = Value
_items = Nothing
End Set
End Property

Public Overridable Property PickupTransactionCount() As Integer
Get
Return Me._pickupTransactionCount
End Get
Set(ByVal Value As Integer)
Me._pickupTransactionCount = Value
_items = Nothing
End Set
End Property

Public Overridable Property OnlinePickupTransactionCount() As Integer
Get
Return Me._onlinePickupTransactionCount
End Get
Set(ByVal Value As Integer)
Me._onlinePickupTransactionCount = Value
_items = Nothing
End Set
End Property

Public Overridable Property CounterTransactionCount() As Integer
Get
Return Me._counterTransactionCount
End Get
Set(ByVal Value As Integer)
Me._counterTransactionCount = Value
_items = Nothing
End Set
End Property

Public Overridable Property ReadyToGoTransactionCount() As Integer
Get
Return Me._readyToGoTransactionCount
End Get
Set(ByVal Value As Integer)
Me._readyToGoTransactionCount = Value
_items = Nothing
End Set
End Property

Public Overridable Property DriveThroughTransactionCount() As Integer
Get
Return Me._driveThroughTransactionCount
End Get
Set(ByVal Value As Integer)
Me._driveThroughTransactionCount = Value
_items = Nothing
End Set
End Property

''' <summary>
''' Typed Double, unlike the neighbouring Integer counts. Empty and the data constructors use
''' Double.MinValue as its missing marker.
''' </summary>
Public Overridable Property CancelledTransactionCount() As Double
Get
Return Me._cancelledTransactionCount
End Get
Set(ByVal Value As Double)
Me._cancelledTransactionCount = Value
_items = Nothing
End Set
End Property

Public Overridable Property NoSaleTransactionCount() As Double
Get
Return Me._noSaleTransactionCount
End Get
Set(ByVal Value As Double)
Me._noSaleTransactionCount = Value
_items = Nothing
End Set
End Property

''' <summary>
''' The dollar figures are held as Integer, so no fractional part survives, and Integer.MinValue
''' marks a missing value.
''' </summary>
Public Overridable Property ManagementDollars() As Integer
Get
Return Me._managementDollars
End Get
Set(ByVal Value As Integer)
Me._managementDollars = Value
_items = Nothing
End Set
End Property

Public Overridable Property KitchenDollars() As Integer
Get
Return Me._kitchenDollars
End Get
Set(ByVal Value As Integer)
Me._kitchenDollars = Value
_items = Nothing
End Set
End Property

Public Overridable Property DriverDollars() As Integer
Get
Return Me._driverDollars
End Get
Set(ByVal Value As Integer)
Me._driverDollars = Value
_items = Nothing
End Set
End Property

Public Overridable Property FranchiseeDollars() As Integer
Get
Return Me._franchiseeDollars
End Get
Set(ByVal Value As Integer)
Me._franchiseeDollars = Value
_items = Nothing
End Set
End Property

''' <summary>
''' Hours are held as a whole Integer, like the dollar figures, so fractions of an hour are not
''' kept.
''' </summary>
Public Overridable Property TotalHours() As Integer
Get
Return Me._totalHours
End Get
Set(ByVal Value As Integer)
Me._totalHours = Value
_items = Nothing
End Set
End Property

Public Overridable Property PizzaCount() As Integer
Get
Return Me._pizzaCount
End Get
Set(ByVal Value As Integer)
Me._pizzaCount = Value
_items = Nothing
End Set
End Property

''' <summary>
''' The last field in every list. It is the final constructor parameter, the final Items key and the
''' final PropertyInformation entry, so a new field added after it must be appended in each place.
''' </summary>
Public Overridable Property EagleCar() As Integer
Get
Return Me._eagleCar
End Get
Set(ByVal Value As Integer)
Me._eagleCar = Value
_items = Nothing
End Set
End Property

#End Region

#Region "Property Information"
''' <summary>
''' Builds a new collection on every call by looking up each property by name through reflection, in
''' the same order as the Items keys. Type.GetProperty returns Nothing for a name that does not
''' exist. Renaming a property without updating its string here therefore passes Nothing to Add
''' instead of failing at compile time.
''' </summary>
Public Shared Function PropertyInformation() As PropertyInfoCollection
Dim props As New PropertyInfoCollection
Dim t As Type = GetType(WeeklyActivityReportSales)
props.Add(t.GetProperty("TradingDate"))
props.Add(t.GetProperty("DaySegmentTypeID"))
props.Add(t.GetProperty("DaySegment"))
props.Add(t.GetProperty("GrossSales"))
props.Add(t.GetProperty("NetSales"))
props.Add(t.GetProperty("Tax"))
props.Add(t.GetProperty("TaxableSales"))
props.Add(t.GetProperty("OnlineNetSales"))
props.Add(t.GetProperty("OfflineNetSales"))
props.Add(t.GetProperty("Delivery"))
props.Add(t.GetProperty("OnlineDelivery"))
props.Add(t.GetProperty("Pickup"))
props.Add(t.GetProperty("OnlinePickup"))
props.Add(t.GetProperty("Counter"))
props.Add(t.GetProperty("ReadyToGo"))
props.Add(t.GetProperty("DriveThrough"))
props.Add(t.GetProperty("DeliveryTransactionCount"))
props.Add(t.GetProperty("OnlineDeliveryTransactionCount"))
props.Add(t.GetProperty("PickupTransactionCount"))
props.Add(t.GetProperty("OnlinePickupTransactionCount"))
props.Add(t.GetProperty("CounterTransactionCount"))
props.Add(t.GetProperty("ReadyToGoTransactionCount"))
props.Add(t.GetProperty("DriveThroughTransactionCount"))
props.Add(t.GetProperty("CancelledTransactionCount"))
props.Add(t.GetProperty("NoSaleTransactionCount"))
props.Add(t.GetProperty("ManagementDollars"))
props.Add(t.GetProperty("KitchenDollars"))
props.Add(t.GetProperty("DriverDollars"))
props.Add(t.GetProperty("FranchiseeDollars"))
props.Add(t.GetProperty("TotalHours"))
props.Add(t.GetProperty("PizzaCount"))
props.Add(t.GetProperty("EagleCar"))
Return props
End Function
''' <summary>
''' Returns the same list as PropertyInformation, because the reader constructor reads exactly the
''' set of names this class exposes.
''' </summary>
Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
Return PropertyInformation()
End Function

#End Region

#Region "Private Members"
''' <summary>
''' DebuggerBrowsable Never hides each backing field from the debugger's variable windows, so only
''' the properties appear when an instance is inspected.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _tradingDate As DateTime
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _daySegmentTypeID As Byte
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _daySegment As String
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _grossSales As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _netSales As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _tax As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _taxableSales As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _onlineNetSales As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _offlineNetSales As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _delivery As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _onlineDelivery As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _pickup As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _onlinePickup As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _counter As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _readyToGo As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _driveThrough As Decimal
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _deliveryTransactionCount As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _onlineDeliveryTransactionCount As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _pickupTransactionCount As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _onlinePickupTransactionCount As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _counterTransactionCount As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _readyToGoTransactionCount As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _driveThroughTransactionCount As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _cancelledTransactionCount As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _noSaleTransactionCount As Double
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _managementDollars As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _kitchenDollars As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _driverDollars As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _franchiseeDollars As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _totalHours As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _pizzaCount As Integer
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _eagleCar As Integer
''' <summary>
''' The cache behind Items, where Nothing means it must be rebuilt on the next read. Unlike the
''' other fields it has no DebuggerBrowsable attribute, so it stays visible in the debugger.
''' </summary>
Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

End Class
