' Holds one row of statistics figures as a serializable object derived from MxBusinessObject:
' sales and tax amounts, order counts by channel, late counts, service figures, and total and
' average times. An instance can be filled from a DataRow, from the current record of an
' IDataReader, from an IDictionary, from another instance, or from 29 positional arguments. Every
' source is read with column names that match the property names. Each property setter discards a
' name-to-value dictionary that Items builds lazily and rebuilds on the next read. A shared Empty
' instance carries MinValue sentinels, and PropertyInformation exposes the same 29 properties
' through reflection in one fixed order.
Imports Brinofen.Common
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


''' <summary>
''' Serializable lets binary formatters copy every instance field, including the cached _items
''' dictionary. XML serialization goes through the public properties instead, because Items carries
''' XmlIgnore.
''' </summary>
<Serializable()>
Public Class StatisticsReport
    Inherits MxBusinessObject
    ''' <summary>
    ''' Leaves each field at its language default (zero, Nothing, or the default DateTime), not at
    ''' the MinValue sentinels Empty uses, so a bare instance does not match Empty field for field.
    ''' XmlSerializer needs a public parameterless constructor like this one to rebuild objects.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arguments map by position to the 29 fields, in the same order the properties, Items and
    ''' PropertyInformation use. Reordering parameters could silently swap same-typed values, such
    ''' as the many Integer counts, at call sites. Fields are written directly, so no setter runs
    ''' and _items stays Nothing until Items is first read. The averages are taken as given: nothing
    ''' checks that averageBumpTime equals totalBumpTime divided by bumpedOrders.
    ''' </summary>
    Public Sub New(ByVal startTime As DateTime, ByVal timeBlock As String, ByVal grossSales As Decimal, ByVal netSales As Decimal, ByVal gSTAmount As Decimal, ByVal pizzaCount As Double, ByVal customerCount As Integer, ByVal cancelledOrders As Double, ByVal deliveryCount As Integer, ByVal internetDeliveryCount As Integer, ByVal pickupCount As Integer, ByVal internetPickupCount As Integer, ByVal driveThrough As Integer, ByVal counterCount As Integer, ByVal r2GCount As Integer, ByVal timedOrders As Integer, ByVal nonMLMOrders As Double, ByVal lateDeliveries As Integer, ByVal deliveryService As Decimal, ByVal latePickups As Integer, ByVal pickupService As Decimal, ByVal totalOrderTime As Double, ByVal averageOrder As Double, ByVal totalBumpTime As Decimal, ByVal bumpedOrders As Integer, ByVal averageBumpTime As Decimal, ByVal totalAssignTime As Decimal, ByVal assignedOrderCount As Integer, ByVal averageAssignTime As Decimal)
        Me._startTime = startTime
        Me._timeBlock = timeBlock
        Me._grossSales = grossSales
        Me._netSales = netSales
        Me._gSTAmount = gSTAmount
        Me._pizzaCount = pizzaCount
        Me._customerCount = customerCount
        Me._cancelledOrders = cancelledOrders
        Me._deliveryCount = deliveryCount
        Me._internetDeliveryCount = internetDeliveryCount
        Me._pickupCount = pickupCount
        Me._internetPickupCount = internetPickupCount
        Me._driveThrough = driveThrough
        Me._counterCount = counterCount
        Me._r2GCount = r2GCount
        Me._timedOrders = timedOrders
        Me._nonMLMOrders = nonMLMOrders
        Me._lateDeliveries = lateDeliveries
        Me._deliveryService = deliveryService
        Me._latePickups = latePickups
        Me._pickupService = pickupService
        Me._totalOrderTime = totalOrderTime
        Me._averageOrder = averageOrder
        Me._totalBumpTime = totalBumpTime
        Me._bumpedOrders = bumpedOrders
        Me._averageBumpTime = averageBumpTime
        Me._totalAssignTime = totalAssignTime
        Me._assignedOrderCount = assignedOrderCount
        Me._averageAssignTime = averageAssignTime
    End Sub

    ''' <summary>
    ''' Reads each column by name through MxDataUtility, with a typed fallback as the third
    ''' argument. The numeric fallbacks are the same MinValue sentinels Empty uses, so a field left
    ''' at its fallback reads like the matching Empty field. TimeBlock is the exception: here its
    ''' fallback is Nothing, while Empty and the dictionary constructor use String.Empty, so code
    ''' that compares TimeBlock must allow for both.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        Me._startTime = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "StartTime", MxConstants.DATETIME_NULL)
        Me._timeBlock = MxDataUtility.TryGetValueFromRow(Of String)(row, "TimeBlock", Nothing)
        Me._grossSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "GrossSales", Decimal.MinValue)
        Me._netSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetSales", Decimal.MinValue)
        Me._gSTAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "GSTAmount", Decimal.MinValue)
        Me._pizzaCount = MxDataUtility.TryGetValueFromRow(Of Double)(row, "PizzaCount", Double.MinValue)
        Me._customerCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "CustomerCount", Integer.MinValue)
        Me._cancelledOrders = MxDataUtility.TryGetValueFromRow(Of Double)(row, "CancelledOrders", Double.MinValue)
        Me._deliveryCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "DeliveryCount", Integer.MinValue)
        Me._internetDeliveryCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "InternetDeliveryCount", Integer.MinValue)
        Me._pickupCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "PickupCount", Integer.MinValue)
        Me._internetPickupCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "InternetPickupCount", Integer.MinValue)
        Me._driveThrough = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "DriveThrough", Integer.MinValue)
        Me._counterCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "CounterCount", Integer.MinValue)
        Me._r2GCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "R2GCount", Integer.MinValue)
        Me._timedOrders = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "TimedOrders", Integer.MinValue)
        Me._nonMLMOrders = MxDataUtility.TryGetValueFromRow(Of Double)(row, "NonMLMOrders", Double.MinValue)
        Me._lateDeliveries = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "LateDeliveries", Integer.MinValue)
        Me._deliveryService = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "DeliveryService", Decimal.MinValue)
        Me._latePickups = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "LatePickups", Integer.MinValue)
        Me._pickupService = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "PickupService", Decimal.MinValue)
        Me._totalOrderTime = MxDataUtility.TryGetValueFromRow(Of Double)(row, "TotalOrderTime", Double.MinValue)
        Me._averageOrder = MxDataUtility.TryGetValueFromRow(Of Double)(row, "AverageOrder", Double.MinValue)
        Me._totalBumpTime = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TotalBumpTime", Decimal.MinValue)
        Me._bumpedOrders = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "BumpedOrders", Integer.MinValue)
        Me._averageBumpTime = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "AverageBumpTime", Decimal.MinValue)
        Me._totalAssignTime = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "TotalAssignTime", Decimal.MinValue)
        Me._assignedOrderCount = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "AssignedOrderCount", Integer.MinValue)
        Me._averageAssignTime = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "AverageAssignTime", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Reads the same 29 names with the same fallbacks as the DataRow constructor; TimeBlock again
    ''' falls back to Nothing. Values come from the record the reader is currently on. A caller
    ''' walking a result set therefore calls Read first and passes closeAfterRead as False to keep
    ''' going.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Me._startTime = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "StartTime", MxConstants.DATETIME_NULL)
        Me._timeBlock = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TimeBlock", Nothing)
        Me._grossSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GrossSales", Decimal.MinValue)
        Me._netSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.MinValue)
        Me._gSTAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GSTAmount", Decimal.MinValue)
        Me._pizzaCount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "PizzaCount", Double.MinValue)
        Me._customerCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CustomerCount", Integer.MinValue)
        Me._cancelledOrders = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "CancelledOrders", Double.MinValue)
        Me._deliveryCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DeliveryCount", Integer.MinValue)
        Me._internetDeliveryCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "InternetDeliveryCount", Integer.MinValue)
        Me._pickupCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PickupCount", Integer.MinValue)
        Me._internetPickupCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "InternetPickupCount", Integer.MinValue)
        Me._driveThrough = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "DriveThrough", Integer.MinValue)
        Me._counterCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "CounterCount", Integer.MinValue)
        Me._r2GCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "R2GCount", Integer.MinValue)
        Me._timedOrders = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TimedOrders", Integer.MinValue)
        Me._nonMLMOrders = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "NonMLMOrders", Double.MinValue)
        Me._lateDeliveries = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "LateDeliveries", Integer.MinValue)
        Me._deliveryService = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "DeliveryService", Decimal.MinValue)
        Me._latePickups = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "LatePickups", Integer.MinValue)
        Me._pickupService = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PickupService", Decimal.MinValue)
        Me._totalOrderTime = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TotalOrderTime", Double.MinValue)
        Me._averageOrder = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AverageOrder", Double.MinValue)
        Me._totalBumpTime = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalBumpTime", Decimal.MinValue)
        Me._bumpedOrders = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "BumpedOrders", Integer.MinValue)
        Me._averageBumpTime = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AverageBumpTime", Decimal.MinValue)
        Me._totalAssignTime = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalAssignTime", Decimal.MinValue)
        Me._assignedOrderCount = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "AssignedOrderCount", Integer.MinValue)
        Me._averageAssignTime = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "AverageAssignTime", Decimal.MinValue)
        ' Runs only after all 29 fields are read. With the default True the reader is closed
        ' afterwards, so by default one reader yields one instance. If any read throws, this line
        ' is never reached and the reader stays open for the caller to close.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same keys and numeric fallbacks as the row and reader constructors, but TimeBlock
    ''' falls back to String.Empty, matching Empty. Items returns a Dictionary(Of String, Object),
    ''' which implements IDictionary and uses these exact keys, so another instance's Items can be
    ''' passed here.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._startTime = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartTime", MxConstants.DATETIME_NULL)
        Me._timeBlock = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TimeBlock", String.Empty)
        Me._grossSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GrossSales", Decimal.MinValue)
        Me._netSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.MinValue)
        Me._gSTAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GSTAmount", Decimal.MinValue)
        Me._pizzaCount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "PizzaCount", Double.MinValue)
        Me._customerCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CustomerCount", Integer.MinValue)
        Me._cancelledOrders = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "CancelledOrders", Double.MinValue)
        Me._deliveryCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DeliveryCount", Integer.MinValue)
        Me._internetDeliveryCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "InternetDeliveryCount", Integer.MinValue)
        Me._pickupCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PickupCount", Integer.MinValue)
        Me._internetPickupCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "InternetPickupCount", Integer.MinValue)
        Me._driveThrough = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "DriveThrough", Integer.MinValue)
        Me._counterCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CounterCount", Integer.MinValue)
        Me._r2GCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "R2GCount", Integer.MinValue)
        Me._timedOrders = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TimedOrders", Integer.MinValue)
        Me._nonMLMOrders = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "NonMLMOrders", Double.MinValue)
        Me._lateDeliveries = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "LateDeliveries", Integer.MinValue)
        Me._deliveryService = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "DeliveryService", Decimal.MinValue)
        Me._latePickups = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "LatePickups", Integer.MinValue)
        Me._pickupService = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PickupService", Decimal.MinValue)
        Me._totalOrderTime = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TotalOrderTime", Double.MinValue)
        Me._averageOrder = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AverageOrder", Double.MinValue)
        Me._totalBumpTime = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalBumpTime", Decimal.MinValue)
        Me._bumpedOrders = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "BumpedOrders", Integer.MinValue)
        Me._averageBumpTime = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageBumpTime", Decimal.MinValue)
        Me._totalAssignTime = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAssignTime", Decimal.MinValue)
        Me._assignedOrderCount = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "AssignedOrderCount", Integer.MinValue)
        Me._averageAssignTime = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "AverageAssignTime", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the public properties rather than the fields, so the source's Overridable
    ''' getters and this object's Overridable setters both run. In a subclass, overridden setters
    ''' therefore execute before the subclass constructor body. Each setter also clears _items,
    ''' which is still Nothing at this point. A Nothing source raises NullReferenceException at the
    ''' first read. Every member is a value type or an immutable String, so the copy shares no
    ''' mutable state with the source.
    ''' </summary>
    Public Sub New(ByVal source As StatisticsReport)
        Me.StartTime = source.StartTime
        Me.TimeBlock = source.TimeBlock
        Me.GrossSales = source.GrossSales
        Me.NetSales = source.NetSales
        Me.GSTAmount = source.GSTAmount
        Me.PizzaCount = source.PizzaCount
        Me.CustomerCount = source.CustomerCount
        Me.CancelledOrders = source.CancelledOrders
        Me.DeliveryCount = source.DeliveryCount
        Me.InternetDeliveryCount = source.InternetDeliveryCount
        Me.PickupCount = source.PickupCount
        Me.InternetPickupCount = source.InternetPickupCount
        Me.DriveThrough = source.DriveThrough
        Me.CounterCount = source.CounterCount
        Me.R2GCount = source.R2GCount
        Me.TimedOrders = source.TimedOrders
        Me.NonMLMOrders = source.NonMLMOrders
        Me.LateDeliveries = source.LateDeliveries
        Me.DeliveryService = source.DeliveryService
        Me.LatePickups = source.LatePickups
        Me.PickupService = source.PickupService
        Me.TotalOrderTime = source.TotalOrderTime
        Me.AverageOrder = source.AverageOrder
        Me.TotalBumpTime = source.TotalBumpTime
        Me.BumpedOrders = source.BumpedOrders
        Me.AverageBumpTime = source.AverageBumpTime
        Me.TotalAssignTime = source.TotalAssignTime
        Me.AssignedOrderCount = source.AssignedOrderCount
        Me.AverageAssignTime = source.AverageAssignTime
    End Sub

    ''' <summary>
    ''' Backing fields are hidden from the debugger, so the variables window lists only the
    ''' properties. Code inside the class, namely the constructors and Items, reads and writes these
    ''' fields directly and so bypasses the cache reset that the setters perform.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _timeBlock As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _grossSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _gSTAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pizzaCount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cancelledOrders As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _internetDeliveryCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pickupCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _internetPickupCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _driveThrough As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _counterCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _r2GCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _timedOrders As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nonMLMOrders As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lateDeliveries As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryService As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _latePickups As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pickupService As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalOrderTime As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averageOrder As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalBumpTime As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bumpedOrders As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averageBumpTime As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalAssignTime As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _assignedOrderCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averageAssignTime As Decimal


     ''' <summary>
     ''' Every property below follows one pattern: the getter returns its backing field, and the
     ''' setter stores the value and then drops the Items cache. Overridable lets a subclass change
     ''' either side. Items and the field-based constructors read and write the fields directly, so
     ''' an overridden getter's value never appears in Items.
     ''' </summary>
     Public Overridable Property StartTime() As DateTime
        Get
            Return Me._startTime
        End Get
        Set(ByVal value As DateTime)
            Me._startTime = value
            ' Discarding the cached dictionary keeps Items current; without this line Items would
            ' keep returning the values boxed before this assignment. For example, if Items is
            ' read and StartTime is then set, the next read of Items rebuilds with the new time.
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' TimeBlock is the only reference-typed property, so it can hold Nothing or String.Empty
     ''' depending on how the instance was built. No trimming or validation is applied.
     ''' </summary>
     Public Overridable Property TimeBlock() As String
        Get
            Return Me._timeBlock
        End Get
        Set(ByVal value As String)
            Me._timeBlock = value
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' GrossSales, like the other Decimal figures, is stored at full Decimal precision; no
     ''' rounding happens on set.
     ''' </summary>
     Public Overridable Property GrossSales() As Decimal
        Get
            Return Me._grossSales
        End Get
        Set(ByVal value As Decimal)
            Me._grossSales = value
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' NetSales is stored apart from GrossSales and GSTAmount; nothing here derives one from the
     ''' others or checks that they agree.
     ''' </summary>
     Public Overridable Property NetSales() As Decimal
        Get
            Return Me._netSales
        End Get
        Set(ByVal value As Decimal)
            Me._netSales = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property GSTAmount() As Decimal
        Get
            Return Me._gSTAmount
        End Get
        Set(ByVal value As Decimal)
            Me._gSTAmount = value
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' PizzaCount is a Double, unlike most counts here, so fractional values are accepted and its
     ''' sentinel is Double.MinValue rather than Integer.MinValue. CancelledOrders and NonMLMOrders
     ''' are Double-typed in the same way.
     ''' </summary>
     Public Overridable Property PizzaCount() As Double
        Get
            Return Me._pizzaCount
        End Get
        Set(ByVal value As Double)
            Me._pizzaCount = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property CustomerCount() As Integer
        Get
            Return Me._customerCount
        End Get
        Set(ByVal value As Integer)
            Me._customerCount = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property CancelledOrders() As Double
        Get
            Return Me._cancelledOrders
        End Get
        Set(ByVal value As Double)
            Me._cancelledOrders = value
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' DeliveryCount and the per-channel counts that follow are independent fields. No total is
     ''' computed across them, so their sum need not match CustomerCount or any other figure.
     ''' </summary>
     Public Overridable Property DeliveryCount() As Integer
        Get
            Return Me._deliveryCount
        End Get
        Set(ByVal value As Integer)
            Me._deliveryCount = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property InternetDeliveryCount() As Integer
        Get
            Return Me._internetDeliveryCount
        End Get
        Set(ByVal value As Integer)
            Me._internetDeliveryCount = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property PickupCount() As Integer
        Get
            Return Me._pickupCount
        End Get
        Set(ByVal value As Integer)
            Me._pickupCount = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property InternetPickupCount() As Integer
        Get
            Return Me._internetPickupCount
        End Get
        Set(ByVal value As Integer)
            Me._internetPickupCount = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property DriveThrough() As Integer
        Get
            Return Me._driveThrough
        End Get
        Set(ByVal value As Integer)
            Me._driveThrough = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property CounterCount() As Integer
        Get
            Return Me._counterCount
        End Get
        Set(ByVal value As Integer)
            Me._counterCount = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property R2GCount() As Integer
        Get
            Return Me._r2GCount
        End Get
        Set(ByVal value As Integer)
            Me._r2GCount = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property TimedOrders() As Integer
        Get
            Return Me._timedOrders
        End Get
        Set(ByVal value As Integer)
            Me._timedOrders = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property NonMLMOrders() As Double
        Get
            Return Me._nonMLMOrders
        End Get
        Set(ByVal value As Double)
            Me._nonMLMOrders = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property LateDeliveries() As Integer
        Get
            Return Me._lateDeliveries
        End Get
        Set(ByVal value As Integer)
            Me._lateDeliveries = value
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' DeliveryService is stored as given and is not recomputed when LateDeliveries or
     ''' DeliveryCount changes; PickupService and LatePickups behave the same way.
     ''' </summary>
     Public Overridable Property DeliveryService() As Decimal
        Get
            Return Me._deliveryService
        End Get
        Set(ByVal value As Decimal)
            Me._deliveryService = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property LatePickups() As Integer
        Get
            Return Me._latePickups
        End Get
        Set(ByVal value As Integer)
            Me._latePickups = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property PickupService() As Decimal
        Get
            Return Me._pickupService
        End Get
        Set(ByVal value As Decimal)
            Me._pickupService = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property TotalOrderTime() As Double
        Get
            Return Me._totalOrderTime
        End Get
        Set(ByVal value As Double)
            Me._totalOrderTime = value
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' AverageOrder is stored, not computed. Changing TotalOrderTime from 600 to 900 leaves
     ''' AverageOrder at its old value until AverageOrder itself is assigned.
     ''' </summary>
     Public Overridable Property AverageOrder() As Double
        Get
            Return Me._averageOrder
        End Get
        Set(ByVal value As Double)
            Me._averageOrder = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property TotalBumpTime() As Decimal
        Get
            Return Me._totalBumpTime
        End Get
        Set(ByVal value As Decimal)
            Me._totalBumpTime = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property BumpedOrders() As Integer
        Get
            Return Me._bumpedOrders
        End Get
        Set(ByVal value As Integer)
            Me._bumpedOrders = value
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' AverageBumpTime also holds only what was assigned. A TotalBumpTime of 300 with 10
     ''' BumpedOrders implies 30, but the class keeps whatever value was last set.
     ''' </summary>
     Public Overridable Property AverageBumpTime() As Decimal
        Get
            Return Me._averageBumpTime
        End Get
        Set(ByVal value As Decimal)
            Me._averageBumpTime = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property TotalAssignTime() As Decimal
        Get
            Return Me._totalAssignTime
        End Get
        Set(ByVal value As Decimal)
            Me._totalAssignTime = value
            Me._items = Nothing
        End Set
    End Property

     Public Overridable Property AssignedOrderCount() As Integer
        Get
            Return Me._assignedOrderCount
        End Get
        Set(ByVal value As Integer)
            Me._assignedOrderCount = value
            Me._items = Nothing
        End Set
    End Property

     ''' <summary>
     ''' AverageAssignTime is the last entry in every per-field list: the constructors, the field
     ''' declarations, Items, Empty and PropertyInformation. A new property must be added to each of
     ''' those lists in the matching position to keep them aligned.
     ''' </summary>
     Public Overridable Property AverageAssignTime() As Decimal
        Get
            Return Me._averageAssignTime
        End Get
        Set(ByVal value As Decimal)
            Me._averageAssignTime = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Cached snapshot of all 29 values, built on the first read of Items and set to Nothing by
    ''' every setter. The field-based constructors leave it Nothing, so the first read always
    ''' reflects the constructed values.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing or expecting the dictionary. The XML carries only
    ''' the individual properties, which are enough to rebuild the cache after deserialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary once and returns the same instance on later reads until a
            ' setter clears it. Value-typed fields are boxed as they are added, so the entries are
            ' copies taken at build time, and direct field writes from inside the class do not
            ' refresh them. Dictionary.Add throws on a duplicate key, so every key here must stay
            ' unique.
            If (Me._items Is Nothing) Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("StartTime", Me._startTime)
                Me._items.Add("TimeBlock", Me._timeBlock)
                Me._items.Add("GrossSales", Me._grossSales)
                Me._items.Add("NetSales", Me._netSales)
                Me._items.Add("GSTAmount", Me._gSTAmount)
                Me._items.Add("PizzaCount", Me._pizzaCount)
                Me._items.Add("CustomerCount", Me._customerCount)
                Me._items.Add("CancelledOrders", Me._cancelledOrders)
                Me._items.Add("DeliveryCount", Me._deliveryCount)
                Me._items.Add("InternetDeliveryCount", Me._internetDeliveryCount)
                Me._items.Add("PickupCount", Me._pickupCount)
                Me._items.Add("InternetPickupCount", Me._internetPickupCount)
                Me._items.Add("DriveThrough", Me._driveThrough)
                Me._items.Add("CounterCount", Me._counterCount)
                Me._items.Add("R2GCount", Me._r2GCount)
                Me._items.Add("TimedOrders", Me._timedOrders)
                Me._items.Add("NonMLMOrders", Me._nonMLMOrders)
                Me._items.Add("LateDeliveries", Me._lateDeliveries)
                Me._items.Add("DeliveryService", Me._deliveryService)
                Me._items.Add("LatePickups", Me._latePickups)
                Me._items.Add("PickupService", Me._pickupService)
                Me._items.Add("TotalOrderTime", Me._totalOrderTime)
                Me._items.Add("AverageOrder", Me._averageOrder)
                Me._items.Add("TotalBumpTime", Me._totalBumpTime)
                Me._items.Add("BumpedOrders", Me._bumpedOrders)
                Me._items.Add("AverageBumpTime", Me._averageBumpTime)
                Me._items.Add("TotalAssignTime", Me._totalAssignTime)
                Me._items.Add("AssignedOrderCount", Me._assignedOrderCount)
                Me._items.Add("AverageAssignTime", Me._averageAssignTime)
            End If
            ' Callers receive the cached dictionary itself. An entry a caller changes in it stays
            ' there until the next setter call discards the cache, and the change never flows back
            ' into the fields.
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Holds the single shared Empty instance, created on the first access to Empty and kept for
    ''' the life of the process.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As StatisticsReport
    Public Shared ReadOnly Property Empty() As StatisticsReport
        Get
            ' The first call builds and caches a new instance, and every later call returns that
            ' same object. The instance is mutable and shared, so assigning to any of its
            ' properties changes what every later caller of Empty sees.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New StatisticsReport()
                With emptyInstance
                    ' Each numeric field takes the MinValue of its type; CustomerCount, for
                    ' example, becomes Integer.MinValue (-2147483648). A stored value can then be
                    ' compared with the matching Empty field to detect an unset figure, while a
                    ' real zero stays distinct. These assignments go through the setters, which
                    ' only clear an _items that has not been built yet.
                    .StartTime = MxConstants.DATETIME_NULL
                    .TimeBlock = String.Empty
                    .GrossSales = Decimal.MinValue
                    .NetSales = Decimal.MinValue
                    .GSTAmount = Decimal.MinValue
                    .PizzaCount = Double.MinValue
                    .CustomerCount = Integer.MinValue
                    .CancelledOrders = Double.MinValue
                    .DeliveryCount = Integer.MinValue
                    .InternetDeliveryCount = Integer.MinValue
                    .PickupCount = Integer.MinValue
                    .InternetPickupCount = Integer.MinValue
                    .DriveThrough = Integer.MinValue
                    .CounterCount = Integer.MinValue
                    .R2GCount = Integer.MinValue
                    .TimedOrders = Integer.MinValue
                    .NonMLMOrders = Double.MinValue
                    .LateDeliveries = Integer.MinValue
                    .DeliveryService = Decimal.MinValue
                    .LatePickups = Integer.MinValue
                    .PickupService = Decimal.MinValue
                    .TotalOrderTime = Double.MinValue
                    .AverageOrder = Double.MinValue
                    .TotalBumpTime = Decimal.MinValue
                    .BumpedOrders = Integer.MinValue
                    .AverageBumpTime = Decimal.MinValue
                    .TotalAssignTime = Decimal.MinValue
                    .AssignedOrderCount = Integer.MinValue
                    .AverageAssignTime = Decimal.MinValue
                End With
                ' Stored after the With block, so the cached instance already has all 29 sentinels
                ' set when it is saved in _empty.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call by looking up the 29 public properties by name, in the
    ''' same order as Items and the constructors. Type.GetProperty returns Nothing for a name that
    ''' does not exist, so renaming a property without updating its string here adds Nothing to the
    ''' list instead of failing.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
       Dim list As New PropertyInfoCollection()
       ' GetType(StatisticsReport) ties the lookup to this class, so a property that exists only
       ' in a subclass never appears in the list.
       Dim type As Type = GetType(StatisticsReport)
        list.Add(type.GetProperty("StartTime"))
        list.Add(type.GetProperty("TimeBlock"))
        list.Add(type.GetProperty("GrossSales"))
        list.Add(type.GetProperty("NetSales"))
        list.Add(type.GetProperty("GSTAmount"))
        list.Add(type.GetProperty("PizzaCount"))
        list.Add(type.GetProperty("CustomerCount"))
        list.Add(type.GetProperty("CancelledOrders"))
        list.Add(type.GetProperty("DeliveryCount"))
        list.Add(type.GetProperty("InternetDeliveryCount"))
        list.Add(type.GetProperty("PickupCount"))
        list.Add(type.GetProperty("InternetPickupCount"))
        list.Add(type.GetProperty("DriveThrough"))
        list.Add(type.GetProperty("CounterCount"))
        list.Add(type.GetProperty("R2GCount"))
        list.Add(type.GetProperty("TimedOrders"))
        list.Add(type.GetProperty("NonMLMOrders"))
        list.Add(type.GetProperty("LateDeliveries"))
        list.Add(type.GetProperty("DeliveryService"))
        list.Add(type.GetProperty("LatePickups"))
        list.Add(type.GetProperty("PickupService"))
        list.Add(type.GetProperty("TotalOrderTime"))
        list.Add(type.GetProperty("AverageOrder"))
        list.Add(type.GetProperty("TotalBumpTime"))
        list.Add(type.GetProperty("BumpedOrders"))
        list.Add(type.GetProperty("AverageBumpTime"))
        list.Add(type.GetProperty("TotalAssignTime"))
        list.Add(type.GetProperty("AssignedOrderCount"))
        list.Add(type.GetProperty("AverageAssignTime"))
		' Each caller gets its own collection, so adding or removing entries affects only that
		' caller.
		Return list
    End Function

    ''' <summary>
    ''' Returns exactly what PropertyInformation returns, so the reader-based and general mappings
    ''' share one list of 29 properties in one order. Any change to PropertyInformation applies to
    ''' both.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
