' Holds one record of sales figures, transaction counts, dollar amounts and hours, labelled by
' fiscal week, week-ending date and day segment, as a serializable business object with thirty-two
' values: three strings, eighteen Decimals and eleven Integers. Values arrive through one of four
' populating constructors, from loose arguments, a DataRow, an IDataReader or an IDictionary, and
' each writes the backing fields directly. Every property setter clears the cached _items
' dictionary, so Items rebuilds its name-to-value map from the fields on the next read. Empty
' lazily builds one shared instance filled with sentinel values. PropertyInformation lists the
' same properties by reflection, in the order used throughout the class.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports System.Reflection
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace ElvoLio

#Region " Class Definition "

	''' <summary>
	''' Serializable lets the runtime's binary serializer copy every instance field, including the
	''' cached _items dictionary. _empty is Shared, so it is never part of a serialized instance.
	''' XML serialization instead goes through the public properties, and the XmlIgnore attribute
	''' keeps Items out of it.
	''' </summary>
	<Serializable()> _
	Public Class MonthlyActivitySales
		Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region "Private Member Variables"


        ''' <summary>
        ''' Backing store for Empty. It stays Nothing until Empty is first read, and after that it
        ''' holds the one sentinel instance returned to every caller. Like the other fields, it is
        ''' hidden from debugger variable windows.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As Brinofen.BusinessObjects.ElvoLio.MonthlyActivitySales
#End Region

#Region "Private Generated Public Backing Fields"


        ''' <summary>
        ''' These thirty-two fields are the only store behind the properties, the constructors and
        ''' the Items map, and none of them is validated. A new value needs a field here, a
        ''' property, an assignment in each of the four populating constructors, an entry in Items,
        ''' a line in Empty and a line in PropertyInformation, all under the same name.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fiscalWeek As String
        ''' <summary>
        ''' The week-ending date is kept as text, not as a Date. No constructor parses or checks its
        ''' format, so it holds whatever the row, reader, dictionary or caller supplied.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekEndingDate As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daySegment As String
        ''' <summary>
        ''' Money amounts are Decimal, which keeps cents exact. The fallback that the loading
        ''' constructors pass for an amount is Decimal.MinValue, not zero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _grossSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tax As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxableSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineNetSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _offlineNetSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryNetSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineDeliveryNetSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pickupNetSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlinePickupNetSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _counterNetSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ready2GoNetSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _driveThroughNetSales As Decimal
        ''' <summary>
        ''' Transaction counts are Integer, and their loading fallback is Integer.MinValue,
        ''' -2147483648. Adding two such fallbacks overflows, and under VB's default integer
        ''' overflow checking that raises an OverflowException instead of producing a total.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineDeliveryTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pickupTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlinePickupTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _counterTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ready2GoTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _driveThroughTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cancelledTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noSaleTransactionCount As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _managementDollars As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _kitchenDollars As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _driverDollars As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _franchiseeDollars As Decimal
        ''' <summary>
        ''' TotalHours is Decimal, so fractional hours such as 37.5 are kept exactly.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalHours As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pizzaCount As Integer
        ''' <summary>
        ''' Last of the fields; it sits in the same final position in every constructor, in Items,
        ''' in Empty and in PropertyInformation.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _eagleCar As Integer
#End Region

#Region "Public Generated Properties"


		''' <summary>
		''' Property for FiscalWeek
		''' </summary>
        Public Overridable Property FiscalWeek As String
            Get
                ' Every getter returns its field directly rather than reading through Items, so a
                ' property value never depends on the state of the cache.
                Return _fiscalWeek
            End Get
            Set(ByVal value As String)
                ' Setters do no validation and raise no change notification. They store the value
                ' and then discard the cached Items dictionary.
                _fiscalWeek = value
                ' Clearing _items keeps Items consistent with the fields, because the dictionary
                ' holds copies of the values taken when it was built. Without this reset, Items
                ' would go on reporting the value from before the set. Each of the thirty-two
                ' setters repeats this line, and a new property must too.
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for WeekEndingDate
		''' </summary>
        Public Overridable Property WeekEndingDate As String
            Get
                ' The properties are Overridable, but Items reads the fields rather than the
                ' properties. A derived class that overrides a getter therefore changes what the
                ' property returns but not what Items reports for it.
                Return _weekEndingDate
            End Get
            Set(ByVal value As String)
                _weekEndingDate = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for DaySegment
		''' </summary>
        Public Overridable Property DaySegment As String
            Get
                Return _daySegment
            End Get
            Set(ByVal value As String)
                _daySegment = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for GrossSales
		''' </summary>
        Public Overridable Property GrossSales As Decimal
            Get
                Return _grossSales
            End Get
            Set(ByVal value As Decimal)
                ' Example: with Items already built, setting GrossSales from 1200.50 to 1300 sets
                ' _items to Nothing. The next Items read rebuilds the map, so its GrossSales entry
                ' is 1300 instead of the old 1200.50.
                _grossSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for NetSales
		''' </summary>
        Public Overridable Property NetSales As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                _netSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for Tax
		''' </summary>
        Public Overridable Property Tax As Decimal
            Get
                Return _tax
            End Get
            Set(ByVal value As Decimal)
                ' Tax, TaxableSales, GrossSales and NetSales are stored independently. Nothing in
                ' the class derives one from another or checks that they agree.
                _tax = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for TaxableSales
		''' </summary>
        Public Overridable Property TaxableSales As Decimal
            Get
                Return _taxableSales
            End Get
            Set(ByVal value As Decimal)
                _taxableSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for OnlineNetSales
		''' </summary>
        Public Overridable Property OnlineNetSales As Decimal
            Get
                ' The online and offline amounts and the per-channel amounts below are separate
                ' stored values. The class never sums them or checks that they add up to NetSales.
                Return _onlineNetSales
            End Get
            Set(ByVal value As Decimal)
                _onlineNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for OfflineNetSales
		''' </summary>
        Public Overridable Property OfflineNetSales As Decimal
            Get
                Return _offlineNetSales
            End Get
            Set(ByVal value As Decimal)
                _offlineNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for DeliveryNetSales
		''' </summary>
        Public Overridable Property DeliveryNetSales As Decimal
            Get
                Return _deliveryNetSales
            End Get
            Set(ByVal value As Decimal)
                _deliveryNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for OnlineDeliveryNetSales
		''' </summary>
        Public Overridable Property OnlineDeliveryNetSales As Decimal
            Get
                Return _onlineDeliveryNetSales
            End Get
            Set(ByVal value As Decimal)
                _onlineDeliveryNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for PickupNetSales
		''' </summary>
        Public Overridable Property PickupNetSales As Decimal
            Get
                Return _pickupNetSales
            End Get
            Set(ByVal value As Decimal)
                _pickupNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for OnlinePickupNetSales
		''' </summary>
        Public Overridable Property OnlinePickupNetSales As Decimal
            Get
                Return _onlinePickupNetSales
            End Get
            Set(ByVal value As Decimal)
                _onlinePickupNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for CounterNetSales
		''' </summary>
        Public Overridable Property CounterNetSales As Decimal
            Get
                Return _counterNetSales
            End Get
            Set(ByVal value As Decimal)
                _counterNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for Ready2GoNetSales
		''' </summary>
        Public Overridable Property Ready2GoNetSales As Decimal
            Get
                Return _ready2GoNetSales
            End Get
            Set(ByVal value As Decimal)
                _ready2GoNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for DriveThroughNetSales
		''' </summary>
        Public Overridable Property DriveThroughNetSales As Decimal
            Get
                Return _driveThroughNetSales
            End Get
            Set(ByVal value As Decimal)
                _driveThroughNetSales = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for DeliveryTransactionCount
		''' </summary>
        Public Overridable Property DeliveryTransactionCount As Integer
            Get
                Return _deliveryTransactionCount
            End Get
            Set(ByVal value As Integer)
                ' Counts accept any Integer, including negatives. Only the loading fallback,
                ' Integer.MinValue, distinguishes a fallback from a real count, so code that
                ' totals counts should skip that value first.
                _deliveryTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for OnlineDeliveryTransactionCount
		''' </summary>
        Public Overridable Property OnlineDeliveryTransactionCount As Integer
            Get
                Return _onlineDeliveryTransactionCount
            End Get
            Set(ByVal value As Integer)
                _onlineDeliveryTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for PickupTransactionCount
		''' </summary>
        Public Overridable Property PickupTransactionCount As Integer
            Get
                Return _pickupTransactionCount
            End Get
            Set(ByVal value As Integer)
                _pickupTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for OnlinePickupTransactionCount
		''' </summary>
        Public Overridable Property OnlinePickupTransactionCount As Integer
            Get
                Return _onlinePickupTransactionCount
            End Get
            Set(ByVal value As Integer)
                _onlinePickupTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for CounterTransactionCount
		''' </summary>
        Public Overridable Property CounterTransactionCount As Integer
            Get
                Return _counterTransactionCount
            End Get
            Set(ByVal value As Integer)
                _counterTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for Ready2GoTransactionCount
		''' </summary>
        Public Overridable Property Ready2GoTransactionCount As Integer
            Get
                Return _ready2GoTransactionCount
            End Get
            Set(ByVal value As Integer)
                _ready2GoTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for DriveThroughTransactionCount
		''' </summary>
        Public Overridable Property DriveThroughTransactionCount As Integer
            Get
                Return _driveThroughTransactionCount
            End Get
            Set(ByVal value As Integer)
                _driveThroughTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for CancelledTransactionCount
		''' </summary>
        Public Overridable Property CancelledTransactionCount As Integer
            Get
                Return _cancelledTransactionCount
            End Get
            Set(ByVal value As Integer)
                _cancelledTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for NoSaleTransactionCount
		''' </summary>
        Public Overridable Property NoSaleTransactionCount As Integer
            Get
                Return _noSaleTransactionCount
            End Get
            Set(ByVal value As Integer)
                _noSaleTransactionCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for ManagementDollars
		''' </summary>
        Public Overridable Property ManagementDollars As Decimal
            Get
                Return _managementDollars
            End Get
            Set(ByVal value As Decimal)
                _managementDollars = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for KitchenDollars
		''' </summary>
        Public Overridable Property KitchenDollars As Decimal
            Get
                Return _kitchenDollars
            End Get
            Set(ByVal value As Decimal)
                _kitchenDollars = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for DriverDollars
		''' </summary>
        Public Overridable Property DriverDollars As Decimal
            Get
                Return _driverDollars
            End Get
            Set(ByVal value As Decimal)
                _driverDollars = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for FranchiseeDollars
		''' </summary>
        Public Overridable Property FranchiseeDollars As Decimal
            Get
                Return _franchiseeDollars
            End Get
            Set(ByVal value As Decimal)
                _franchiseeDollars = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for TotalHours
		''' </summary>
        Public Overridable Property TotalHours As Decimal
            Get
                Return _totalHours
            End Get
            Set(ByVal value As Decimal)
                _totalHours = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for PizzaCount
		''' </summary>
        Public Overridable Property PizzaCount As Integer
            Get
                Return _pizzaCount
            End Get
            Set(ByVal value As Integer)
                _pizzaCount = value
                _items = Nothing
            End Set
        End Property

		''' <summary>
		''' Property for EagleCar
		''' </summary>
        Public Overridable Property EagleCar As Integer
            Get
                Return _eagleCar
            End Get
            Set(ByVal value As Integer)
                _eagleCar = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Public Generated Constructors"

		''' <summary>
        ''' Default constructor.
		''' </summary>
        Public Sub New()
        End Sub

		''' <summary>
        ''' Creates a new MonthlyActivitySales object with the values passed in.
		''' </summary>
        Public Sub New(ByVal fiscalWeek As String, ByVal weekEndingDate As String, ByVal daySegment As String, ByVal grossSales As Decimal, ByVal netSales As Decimal, ByVal tax As Decimal, ByVal taxableSales As Decimal, ByVal onlineNetSales As Decimal, ByVal offlineNetSales As Decimal, ByVal deliveryNetSales As Decimal, ByVal onlineDeliveryNetSales As Decimal, ByVal pickupNetSales As Decimal, ByVal onlinePickupNetSales As Decimal, ByVal counterNetSales As Decimal, ByVal ready2GoNetSales As Decimal, ByVal driveThroughNetSales As Decimal, ByVal deliveryTransactionCount As Integer, ByVal onlineDeliveryTransactionCount As Integer, ByVal pickupTransactionCount As Integer, ByVal onlinePickupTransactionCount As Integer, ByVal counterTransactionCount As Integer, ByVal ready2GoTransactionCount As Integer, ByVal driveThroughTransactionCount As Integer, ByVal cancelledTransactionCount As Integer, ByVal noSaleTransactionCount As Integer, ByVal managementDollars As Decimal, ByVal kitchenDollars As Decimal, ByVal driverDollars As Decimal, ByVal franchiseeDollars As Decimal, ByVal totalHours As Decimal, ByVal pizzaCount As Integer, ByVal eagleCar As Integer)
            ' Fields are assigned directly, bypassing the setters, which is enough because _items
            ' is still Nothing on a new object and Items will be built from these values on first
            ' read. Unlike the parameterless constructor, which leaves strings Nothing and numbers
            ' at zero, this one sets every field. The arguments are positional and many share a
            ' type, so two swapped Decimal arguments compile and land in each other's fields.
            _fiscalWeek = fiscalWeek
            _weekEndingDate = weekEndingDate
            _daySegment = daySegment
            _grossSales = grossSales
            _netSales = netSales
            _tax = tax
            _taxableSales = taxableSales
            _onlineNetSales = onlineNetSales
            _offlineNetSales = offlineNetSales
            _deliveryNetSales = deliveryNetSales
            _onlineDeliveryNetSales = onlineDeliveryNetSales
            _pickupNetSales = pickupNetSales
            _onlinePickupNetSales = onlinePickupNetSales
            _counterNetSales = counterNetSales
            _ready2GoNetSales = ready2GoNetSales
            _driveThroughNetSales = driveThroughNetSales
            _deliveryTransactionCount = deliveryTransactionCount
            _onlineDeliveryTransactionCount = onlineDeliveryTransactionCount
            _pickupTransactionCount = pickupTransactionCount
            _onlinePickupTransactionCount = onlinePickupTransactionCount
            _counterTransactionCount = counterTransactionCount
            _ready2GoTransactionCount = ready2GoTransactionCount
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
		''' Creates a new MonthlyActivitySales object based on the values stored within 
		''' the <see cref="DataRow"/> passed into the constructor.
		''' </summary>
		''' <param name="row">Row containing object values</param>
		Public Sub New(ByVal row As DataRow)
            ' Each column is looked up under a name equal to its property name. The string fields
            ' state Of String because their fallback, Nothing, has no type to infer from. When a
            ' string falls back, the field is Nothing, not the String.Empty that Empty and the
            ' dictionary constructor use.
            _fiscalWeek = MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalWeek", Nothing)
            _weekEndingDate = MxDataUtility.TryGetValueFromRow(Of String)(row, "WeekEndingDate", Nothing)
            _daySegment = MxDataUtility.TryGetValueFromRow(Of String)(row, "DaySegment", Nothing)
            ' For numeric fields the type argument is inferred from the fallback.
            ' Decimal.MinValue, -79228162514264337593543950335, is passed instead of zero, so a
            ' real GrossSales of 0 stays distinguishable from a fallback.
            _grossSales = MxDataUtility.TryGetValueFromRow(row, "GrossSales", Decimal.MinValue)
            _netSales = MxDataUtility.TryGetValueFromRow(row, "NetSales", Decimal.MinValue)
            _tax = MxDataUtility.TryGetValueFromRow(row, "Tax", Decimal.MinValue)
            _taxableSales = MxDataUtility.TryGetValueFromRow(row, "TaxableSales", Decimal.MinValue)
            _onlineNetSales = MxDataUtility.TryGetValueFromRow(row, "OnlineNetSales", Decimal.MinValue)
            _offlineNetSales = MxDataUtility.TryGetValueFromRow(row, "OfflineNetSales", Decimal.MinValue)
            _deliveryNetSales = MxDataUtility.TryGetValueFromRow(row, "DeliveryNetSales", Decimal.MinValue)
            _onlineDeliveryNetSales = MxDataUtility.TryGetValueFromRow(row, "OnlineDeliveryNetSales", Decimal.MinValue)
            _pickupNetSales = MxDataUtility.TryGetValueFromRow(row, "PickupNetSales", Decimal.MinValue)
            _onlinePickupNetSales = MxDataUtility.TryGetValueFromRow(row, "OnlinePickupNetSales", Decimal.MinValue)
            _counterNetSales = MxDataUtility.TryGetValueFromRow(row, "CounterNetSales", Decimal.MinValue)
            _ready2GoNetSales = MxDataUtility.TryGetValueFromRow(row, "Ready2GoNetSales", Decimal.MinValue)
            _driveThroughNetSales = MxDataUtility.TryGetValueFromRow(row, "DriveThroughNetSales", Decimal.MinValue)
            ' Integer fields switch the fallback to Integer.MinValue, and that also makes the call
            ' infer Integer. Passing Decimal.MinValue here instead would make the call return
            ' Decimal and depend on a narrowing conversion into the Integer field.
            _deliveryTransactionCount = MxDataUtility.TryGetValueFromRow(row, "DeliveryTransactionCount", Integer.MinValue)
            _onlineDeliveryTransactionCount = MxDataUtility.TryGetValueFromRow(row, "OnlineDeliveryTransactionCount", Integer.MinValue)
            _pickupTransactionCount = MxDataUtility.TryGetValueFromRow(row, "PickupTransactionCount", Integer.MinValue)
            _onlinePickupTransactionCount = MxDataUtility.TryGetValueFromRow(row, "OnlinePickupTransactionCount", Integer.MinValue)
            _counterTransactionCount = MxDataUtility.TryGetValueFromRow(row, "CounterTransactionCount", Integer.MinValue)
            _ready2GoTransactionCount = MxDataUtility.TryGetValueFromRow(row, "Ready2GoTransactionCount", Integer.MinValue)
            _driveThroughTransactionCount = MxDataUtility.TryGetValueFromRow(row, "DriveThroughTransactionCount", Integer.MinValue)
            _cancelledTransactionCount = MxDataUtility.TryGetValueFromRow(row, "CancelledTransactionCount", Integer.MinValue)
            _noSaleTransactionCount = MxDataUtility.TryGetValueFromRow(row, "NoSaleTransactionCount", Integer.MinValue)
            _managementDollars = MxDataUtility.TryGetValueFromRow(row, "ManagementDollars", Decimal.MinValue)
            _kitchenDollars = MxDataUtility.TryGetValueFromRow(row, "KitchenDollars", Decimal.MinValue)
            _driverDollars = MxDataUtility.TryGetValueFromRow(row, "DriverDollars", Decimal.MinValue)
            _franchiseeDollars = MxDataUtility.TryGetValueFromRow(row, "FranchiseeDollars", Decimal.MinValue)
            _totalHours = MxDataUtility.TryGetValueFromRow(row, "TotalHours", Decimal.MinValue)
            _pizzaCount = MxDataUtility.TryGetValueFromRow(row, "PizzaCount", Integer.MinValue)
            ' The row is only read; no reference to it is kept, so later edits to the row or its
            ' table do not reach this object.
            _eagleCar = MxDataUtility.TryGetValueFromRow(row, "EagleCar", Integer.MinValue)
        End Sub

		''' <summary>
		''' Creates a new MonthlyActivitySales object based on the values stored within 
		''' the <see cref="IDataReader"/> passed into the constructor.
		''' </summary>
		''' <param name="reader">Reader containing object values</param>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' Values come from the reader's current record, so the caller must have called Read
            ' and got True before constructing. Column names and fallbacks are the same as in the
            ' DataRow constructor, including Nothing for strings.
            _fiscalWeek = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalWeek", Nothing)
            _weekEndingDate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "WeekEndingDate", Nothing)
            _daySegment = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DaySegment", Nothing)
            _grossSales = MxDataUtility.TryGetValueFromReader(reader, "GrossSales", Decimal.MinValue)
            _netSales = MxDataUtility.TryGetValueFromReader(reader, "NetSales", Decimal.MinValue)
            _tax = MxDataUtility.TryGetValueFromReader(reader, "Tax", Decimal.MinValue)
            _taxableSales = MxDataUtility.TryGetValueFromReader(reader, "TaxableSales", Decimal.MinValue)
            _onlineNetSales = MxDataUtility.TryGetValueFromReader(reader, "OnlineNetSales", Decimal.MinValue)
            _offlineNetSales = MxDataUtility.TryGetValueFromReader(reader, "OfflineNetSales", Decimal.MinValue)
            _deliveryNetSales = MxDataUtility.TryGetValueFromReader(reader, "DeliveryNetSales", Decimal.MinValue)
            _onlineDeliveryNetSales = MxDataUtility.TryGetValueFromReader(reader, "OnlineDeliveryNetSales", Decimal.MinValue)
            _pickupNetSales = MxDataUtility.TryGetValueFromReader(reader, "PickupNetSales", Decimal.MinValue)
            _onlinePickupNetSales = MxDataUtility.TryGetValueFromReader(reader, "OnlinePickupNetSales", Decimal.MinValue)
            _counterNetSales = MxDataUtility.TryGetValueFromReader(reader, "CounterNetSales", Decimal.MinValue)
            _ready2GoNetSales = MxDataUtility.TryGetValueFromReader(reader, "Ready2GoNetSales", Decimal.MinValue)
            _driveThroughNetSales = MxDataUtility.TryGetValueFromReader(reader, "DriveThroughNetSales", Decimal.MinValue)
            _deliveryTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "DeliveryTransactionCount", Integer.MinValue)
            _onlineDeliveryTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "OnlineDeliveryTransactionCount", Integer.MinValue)
            _pickupTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "PickupTransactionCount", Integer.MinValue)
            _onlinePickupTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "OnlinePickupTransactionCount", Integer.MinValue)
            _counterTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "CounterTransactionCount", Integer.MinValue)
            _ready2GoTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "Ready2GoTransactionCount", Integer.MinValue)
            _driveThroughTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "DriveThroughTransactionCount", Integer.MinValue)
            _cancelledTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "CancelledTransactionCount", Integer.MinValue)
            _noSaleTransactionCount = MxDataUtility.TryGetValueFromReader(reader, "NoSaleTransactionCount", Integer.MinValue)
            _managementDollars = MxDataUtility.TryGetValueFromReader(reader, "ManagementDollars", Decimal.MinValue)
            _kitchenDollars = MxDataUtility.TryGetValueFromReader(reader, "KitchenDollars", Decimal.MinValue)
            _driverDollars = MxDataUtility.TryGetValueFromReader(reader, "DriverDollars", Decimal.MinValue)
            _franchiseeDollars = MxDataUtility.TryGetValueFromReader(reader, "FranchiseeDollars", Decimal.MinValue)
            _totalHours = MxDataUtility.TryGetValueFromReader(reader, "TotalHours", Decimal.MinValue)
            _pizzaCount = MxDataUtility.TryGetValueFromReader(reader, "PizzaCount", Integer.MinValue)
            _eagleCar = MxDataUtility.TryGetValueFromReader(reader, "EagleCar", Integer.MinValue)
            ' closeAfterRead defaults to True, which suits a reader holding a single record. To
            ' build one object per record from a multi-row reader, pass False on each call and
            ' close the reader after the loop. Otherwise the first object closes the reader and
            ' the loop's next Read cannot succeed.
            If (closeAfterRead) Then
                ' Close ends the reader only; whatever owns the underlying connection still has to
                ' release it.
                reader.Close()
            End If
        End Sub

		''' <summary>
		''' Creates a new MonthlyActivitySales object based on the values stored within 
		''' the <see cref="IDictionary"/> passed into the constructor.
		''' </summary>
		''' <param name="dictionary">Dictionary containing values that should be loaded</param>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Keys are the property names, as with the row and reader. String fallbacks here are
            ' String.Empty, which also lets the type be inferred without Of String. A missing
            ' FiscalWeek key therefore gives an empty string, while the DataRow and IDataReader
            ' constructors give Nothing, so code testing for a missing string must handle both.
            _fiscalWeek = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalWeek", String.Empty)
            _weekEndingDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "WeekEndingDate", String.Empty)
            _daySegment = MxDataUtility.TryGetValueFromDictionary(dictionary, "DaySegment", String.Empty)
            ' Numeric fallbacks match the other constructors. The keys and value types line up
            ' with the Items map, whose entries use the same names and the same Decimal and
            ' Integer types.
            _grossSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "GrossSales", Decimal.MinValue)
            _netSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "NetSales", Decimal.MinValue)
            _tax = MxDataUtility.TryGetValueFromDictionary(dictionary, "Tax", Decimal.MinValue)
            _taxableSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "TaxableSales", Decimal.MinValue)
            _onlineNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnlineNetSales", Decimal.MinValue)
            _offlineNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "OfflineNetSales", Decimal.MinValue)
            _deliveryNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "DeliveryNetSales", Decimal.MinValue)
            _onlineDeliveryNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnlineDeliveryNetSales", Decimal.MinValue)
            _pickupNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "PickupNetSales", Decimal.MinValue)
            _onlinePickupNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnlinePickupNetSales", Decimal.MinValue)
            _counterNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "CounterNetSales", Decimal.MinValue)
            _ready2GoNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "Ready2GoNetSales", Decimal.MinValue)
            _driveThroughNetSales = MxDataUtility.TryGetValueFromDictionary(dictionary, "DriveThroughNetSales", Decimal.MinValue)
            _deliveryTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "DeliveryTransactionCount", Integer.MinValue)
            _onlineDeliveryTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnlineDeliveryTransactionCount", Integer.MinValue)
            _pickupTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "PickupTransactionCount", Integer.MinValue)
            _onlinePickupTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "OnlinePickupTransactionCount", Integer.MinValue)
            _counterTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "CounterTransactionCount", Integer.MinValue)
            _ready2GoTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "Ready2GoTransactionCount", Integer.MinValue)
            _driveThroughTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "DriveThroughTransactionCount", Integer.MinValue)
            _cancelledTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "CancelledTransactionCount", Integer.MinValue)
            _noSaleTransactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "NoSaleTransactionCount", Integer.MinValue)
            _managementDollars = MxDataUtility.TryGetValueFromDictionary(dictionary, "ManagementDollars", Decimal.MinValue)
            _kitchenDollars = MxDataUtility.TryGetValueFromDictionary(dictionary, "KitchenDollars", Decimal.MinValue)
            _driverDollars = MxDataUtility.TryGetValueFromDictionary(dictionary, "DriverDollars", Decimal.MinValue)
            _franchiseeDollars = MxDataUtility.TryGetValueFromDictionary(dictionary, "FranchiseeDollars", Decimal.MinValue)
            _totalHours = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalHours", Decimal.MinValue)
            _pizzaCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "PizzaCount", Integer.MinValue)
            ' As with the other constructors, the dictionary is read but not kept.
            _eagleCar = MxDataUtility.TryGetValueFromDictionary(dictionary, "EagleCar", Integer.MinValue)
        End Sub

#End Region

#Region "Base Object Overrides"

        ''' <summary>
        ''' Lazily built name-to-value map behind Items, where Nothing means it must be rebuilt.
        ''' Every setter resets it and the constructors never set it, so it is built at most once
        ''' between property changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Collection containing all property names and values.
        ''' </summary>
		<XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The first Items read after construction or after any setter fills a new
                ' dictionary from the fields. Later reads return that same instance until a setter
                ' clears it.
                If (_items Is Nothing) Then
                    ' Keys are added with Add in the same order as the fields and constructor
                    ' parameters. Add throws an ArgumentException on a duplicate key, so a copied
                    ' line for a new property must have its key changed.
                    _items = New Dictionary(Of String, Object)
                    ' String entries can be Nothing, for example after the parameterless, DataRow
                    ' or IDataReader constructor. Readers of Items should therefore expect Nothing
                    ' as well as MinValue sentinels.
                    _items.Add("FiscalWeek", _fiscalWeek)
                    _items.Add("WeekEndingDate", _weekEndingDate)
                    _items.Add("DaySegment", _daySegment)
                    ' Decimal and Integer fields are boxed when added, so each entry is a copy of
                    ' the value at build time. This is why the setters clear _items rather than
                    ' relying on the dictionary to see later changes.
                    _items.Add("GrossSales", _grossSales)
                    _items.Add("NetSales", _netSales)
                    _items.Add("Tax", _tax)
                    _items.Add("TaxableSales", _taxableSales)
                    _items.Add("OnlineNetSales", _onlineNetSales)
                    _items.Add("OfflineNetSales", _offlineNetSales)
                    _items.Add("DeliveryNetSales", _deliveryNetSales)
                    _items.Add("OnlineDeliveryNetSales", _onlineDeliveryNetSales)
                    _items.Add("PickupNetSales", _pickupNetSales)
                    _items.Add("OnlinePickupNetSales", _onlinePickupNetSales)
                    _items.Add("CounterNetSales", _counterNetSales)
                    _items.Add("Ready2GoNetSales", _ready2GoNetSales)
                    _items.Add("DriveThroughNetSales", _driveThroughNetSales)
                    _items.Add("DeliveryTransactionCount", _deliveryTransactionCount)
                    _items.Add("OnlineDeliveryTransactionCount", _onlineDeliveryTransactionCount)
                    _items.Add("PickupTransactionCount", _pickupTransactionCount)
                    _items.Add("OnlinePickupTransactionCount", _onlinePickupTransactionCount)
                    _items.Add("CounterTransactionCount", _counterTransactionCount)
                    _items.Add("Ready2GoTransactionCount", _ready2GoTransactionCount)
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
                ' The live dictionary is returned, not a copy. A caller that adds, removes or
                ' changes entries alters what later Items reads return, until the next setter
                ' discards it, and such edits never reach the fields or properties.
                Return _items
            End Get
        End Property

#End Region

#Region "Empty Implementation"

		''' <summary>
		''' Returns an empty (null) instance of the object.
		''' </summary>
		''' <remarks>
        ''' Note that an empty object will have all of its values populated 
        ''' with the MinValue of their type (for numeric values) or 
        ''' System.String.Empty (for string values).
		''' </remarks>
        Public Shared ReadOnly Property Empty() As Brinofen.BusinessObjects.ElvoLio.MonthlyActivitySales
            Get
                ' The sentinel instance is created on first read and cached in the Shared _empty
                ' field, so every later call returns that same object.
                If (_empty Is Nothing) Then
                    ' The instance is built with the parameterless constructor and then filled
                    ' through the public setters. This leaves _items Nothing after the last
                    ' assignment, so its map is built only if someone reads Items.
                    Dim emptyInstance As New Brinofen.BusinessObjects.ElvoLio.MonthlyActivitySales
                    With emptyInstance
                        ' The strings here contrast with the DataRow and IDataReader constructors,
                        ' whose string fallback is Nothing, so a loaded object's strings can equal
                        ' neither Empty nor each other when absent.
                        .FiscalWeek = String.Empty
                        .WeekEndingDate = String.Empty
                        .DaySegment = String.Empty
                        ' The numbers match the fallback the loading constructors pass. A field
                        ' can be tested against Empty's value, or directly against
                        ' Decimal.MinValue or Integer.MinValue, to tell a fallback from a real
                        ' figure.
                        .GrossSales = Decimal.MinValue
                        .NetSales = Decimal.MinValue
                        .Tax = Decimal.MinValue
                        .TaxableSales = Decimal.MinValue
                        .OnlineNetSales = Decimal.MinValue
                        .OfflineNetSales = Decimal.MinValue
                        .DeliveryNetSales = Decimal.MinValue
                        .OnlineDeliveryNetSales = Decimal.MinValue
                        .PickupNetSales = Decimal.MinValue
                        .OnlinePickupNetSales = Decimal.MinValue
                        .CounterNetSales = Decimal.MinValue
                        .Ready2GoNetSales = Decimal.MinValue
                        .DriveThroughNetSales = Decimal.MinValue
                        .DeliveryTransactionCount = Integer.MinValue
                        .OnlineDeliveryTransactionCount = Integer.MinValue
                        .PickupTransactionCount = Integer.MinValue
                        .OnlinePickupTransactionCount = Integer.MinValue
                        .CounterTransactionCount = Integer.MinValue
                        .Ready2GoTransactionCount = Integer.MinValue
                        .DriveThroughTransactionCount = Integer.MinValue
                        .CancelledTransactionCount = Integer.MinValue
                        .NoSaleTransactionCount = Integer.MinValue
                        .ManagementDollars = Decimal.MinValue
                        .KitchenDollars = Decimal.MinValue
                        .DriverDollars = Decimal.MinValue
                        .FranchiseeDollars = Decimal.MinValue
                        .TotalHours = Decimal.MinValue
                        .PizzaCount = Integer.MinValue
                        .EagleCar = Integer.MinValue
                    End With
                    ' _empty is assigned only after every field is set, so it never refers to a
                    ' partly filled object.
                    _empty = emptyInstance
                End If
                ' Callers receive the shared, mutable instance. Setting any property on it changes
                ' Empty for the rest of the process, because nothing copies or rebuilds it once
                ' _empty is set.
                Return _empty
            End Get
        End Property

#End Region

#Region " Property Information "

		''' <summary>
		''' Returns an enumeration of <see cref="PropertyInfo"/> for each property
		''' within this business object.
		''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is created on each call and nothing is cached between calls, so a
            ' caller may modify the result without affecting others.
            Dim props As PropertyInfoCollection = New PropertyInfoCollection
            ' GetProperty looks up public properties by exact, case-sensitive name and returns
            ' Nothing rather than throwing when a name is misspelled. The names below must
            ' therefore match the property declarations exactly.
            Dim objectType As Type = GetType(Brinofen.BusinessObjects.ElvoLio.MonthlyActivitySales)
            ' The order matches the fields, the constructor parameters and the Items keys, and a
            ' new property belongs at the matching position.
            props.Add(objectType.GetProperty("FiscalWeek"))
            props.Add(objectType.GetProperty("WeekEndingDate"))
            props.Add(objectType.GetProperty("DaySegment"))
            props.Add(objectType.GetProperty("GrossSales"))
            props.Add(objectType.GetProperty("NetSales"))
            props.Add(objectType.GetProperty("Tax"))
            props.Add(objectType.GetProperty("TaxableSales"))
            props.Add(objectType.GetProperty("OnlineNetSales"))
            props.Add(objectType.GetProperty("OfflineNetSales"))
            props.Add(objectType.GetProperty("DeliveryNetSales"))
            props.Add(objectType.GetProperty("OnlineDeliveryNetSales"))
            props.Add(objectType.GetProperty("PickupNetSales"))
            props.Add(objectType.GetProperty("OnlinePickupNetSales"))
            props.Add(objectType.GetProperty("CounterNetSales"))
            props.Add(objectType.GetProperty("Ready2GoNetSales"))
            props.Add(objectType.GetProperty("DriveThroughNetSales"))
            props.Add(objectType.GetProperty("DeliveryTransactionCount"))
            props.Add(objectType.GetProperty("OnlineDeliveryTransactionCount"))
            props.Add(objectType.GetProperty("PickupTransactionCount"))
            props.Add(objectType.GetProperty("OnlinePickupTransactionCount"))
            props.Add(objectType.GetProperty("CounterTransactionCount"))
            props.Add(objectType.GetProperty("Ready2GoTransactionCount"))
            props.Add(objectType.GetProperty("DriveThroughTransactionCount"))
            props.Add(objectType.GetProperty("CancelledTransactionCount"))
            props.Add(objectType.GetProperty("NoSaleTransactionCount"))
            props.Add(objectType.GetProperty("ManagementDollars"))
            props.Add(objectType.GetProperty("KitchenDollars"))
            props.Add(objectType.GetProperty("DriverDollars"))
            props.Add(objectType.GetProperty("FranchiseeDollars"))
            props.Add(objectType.GetProperty("TotalHours"))
            props.Add(objectType.GetProperty("PizzaCount"))
            ' All thirty-two data properties are listed. Items is not listed, so it never appears
            ' in the result.
            props.Add(objectType.GetProperty("EagleCar"))
            Return props
        End Function

		''' <summary>
		''' Returns an enumeration of <see cref="PropertyInfo"/> for each readable 
        ''' property within this object type.
		''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' The DataRow and IDataReader constructors load every property, so the readable set is
            ' the full PropertyInformation list. If a property stops being read from a reader,
            ' this must return a filtered list instead.
            Return PropertyInformation()
        End Function

#End Region

	End Class

#End Region

End Namespace
