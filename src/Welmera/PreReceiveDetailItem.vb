' Holds one goods-receipt line as thirty-one typed fields, each exposed through an overridable
' property whose setter stores a changed value, drops the cached Items dictionary and reports the
' property name. Records are built from a DataRow, from an IDataReader already positioned on a
' row, from an IDictionary or from a full argument list, and each of these forms writes the fields
' directly and leaves the cache empty. Items rebuilds a name-to-value dictionary from the fields
' on its first read after construction or after any change. PropertyInformation lists the same
' properties by reflection in the same order, and Empty hands out one shared instance filled with
' the marker values.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Welmera

''' <summary>
''' Record for one line of a goods receipt against a supplier order. Each property setter calls
''' OnPropertyChanged only when the value really changes, after dropping the Items cache. The
''' constructors write the fields directly, so building a record raises no events. The data
''' constructors fall back to Int32.MinValue, Decimal.MinValue and MxConstants.DATETIME_NULL, the
''' same markers Empty uses.
''' </summary>
<Serializable()> _
Public Class PreReceiveDetailItem
    Inherits EntityBase

#Region "Fields"
    ''' <summary>
    ''' A class-level Dim declares a Private field. The DebuggerBrowsable attribute on this field
    ''' and on each other backing field hides it from the debugger's variable windows, so a watched
    ''' record lists each value once, through its property, and not twice.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _fiscalPeriod As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _entityId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _globalStoreNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _vendorAccountName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _vendorAccountCode As String
    ''' <summary>
    ''' Amounts and quantities are Decimal, and the data constructors store Decimal.MinValue when
    ''' they obtain no value. Test for that marker before doing arithmetic. For example, adding two
    ''' unset amounts, Decimal.MinValue plus Decimal.MinValue, throws OverflowException.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _shippedAmt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _shippedQty As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _vendorID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _orderNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _shipmentNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _city As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _ownership As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _storeCode As String
    ''' <summary>
    ''' Loaded records use MxConstants.DATETIME_NULL for a missing date, while a record from the
    ''' parameterless constructor holds the Date default. When checking a loaded record for a
    ''' missing date, compare against the constant and not against the type default.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _orderDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _shippedDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _receivedDateTime As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _orderStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _orderQty As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _receivedQty As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _receivedAmt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _unitPrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _subGroupID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _recShipDiffAmt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _subGroupAccountCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _vATFlag As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _vATUnitPrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _billingVendorID As Integer

    ''' <summary>
    ''' Filled by the first read of Empty and returned to every later caller. Because the field is
    ''' Shared, there is one such object for the whole application domain, not one per instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As PreReceiveDetailItem
    ''' <summary>
    ''' Nothing means the dictionary must be rebuilt on the next read of Items. The field starts as
    ''' Nothing, so a newly constructed record needs no explicit reset. Each setter sets it back to
    ''' Nothing after storing a new value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"
    ''' <summary>
    ''' Every property is Overridable, but _items is Private. An override in a derived class that
    ''' stores its value without calling the base setter therefore cannot clear the cache, and Items
    ''' keeps showing the old value.
    ''' </summary>
    Public Overridable Property FiscalPeriod() As String
        Get
            Return _fiscalPeriod
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the test is true in three cases: Nothing to a
            ' value, a value to a different value, and a value to Nothing. Nothing to Nothing
            ' counts as no change. The first clause short-circuits the Nothing-field case, so
            ' Equals is never called on a Nothing field and the first assignment cannot throw.
            If _fiscalPeriod Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _fiscalPeriod.Equals(value) OrElse value Is Nothing AndAlso Not _fiscalPeriod Is Nothing) Then
                _fiscalPeriod = value
                ' The event is raised after _items is cleared. A handler that reads Items during
                ' the notification therefore gets the new value.
                ' Clearing the cache makes the next read of Items rebuild it from the fields. A
                ' setter that skipped this step would leave Items showing the old value for that
                ' property.
                _items = Nothing
                OnPropertyChanged("FiscalPeriod")
            End If
        End Set
    End Property

    Public Overridable Property EntityId() As Integer
        Get
            Return _entityId
        End Get
        Set(ByVal value As Integer)
            ' DirectCast to Object boxes the value, and a boxed Integer is never Nothing. Every Is
            ' Nothing test here is therefore False, and the condition reduces to Not
            ' _entityId.Equals(value). Example: assigning 5 while 5 is stored raises nothing, and
            ' assigning 6 raises EntityId once.
            If DirectCast(_entityId, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _entityId.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_entityId, Object) Is Nothing) Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' String.Equals compares ordinally and is case-sensitive. Changing "s01" to "S01"
            ' therefore counts as a change and raises StoreNumber, while assigning an equal string
            ' held in a different instance raises nothing.
            If _storeNumber Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _storeNumber.Equals(value) OrElse value Is Nothing AndAlso Not _storeNumber Is Nothing) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property GlobalStoreNumber() As String
        Get
            Return _globalStoreNumber
        End Get
        Set(ByVal value As String)
            ' Nothing and String.Empty are different values here. Moving from Nothing to "" passes
            ' the first clause and raises GlobalStoreNumber. This matters because the row and
            ' reader constructors can leave Nothing, while Empty and the dictionary constructor
            ' use "".
            If _globalStoreNumber Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _globalStoreNumber.Equals(value) OrElse value Is Nothing AndAlso Not _globalStoreNumber Is Nothing) Then
                _globalStoreNumber = value
                _items = Nothing
                OnPropertyChanged("GlobalStoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property VendorAccountName() As String
        Get
            Return _vendorAccountName
        End Get
        Set(ByVal value As String)
            ' No trimming happens before the comparison. "A1" and "A1 " are different strings, so
            ' assigning one over the other is stored and reported as a change.
            If _vendorAccountName Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _vendorAccountName.Equals(value) OrElse value Is Nothing AndAlso Not _vendorAccountName Is Nothing) Then
                _vendorAccountName = value
                _items = Nothing
                OnPropertyChanged("VendorAccountName")
            End If
        End Set
    End Property

    Public Overridable Property VendorAccountCode() As String
        Get
            Return _vendorAccountCode
        End Get
        Set(ByVal value As String)
            If _vendorAccountCode Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _vendorAccountCode.Equals(value) OrElse value Is Nothing AndAlso Not _vendorAccountCode Is Nothing) Then
                _vendorAccountCode = value
                _items = Nothing
                ' The name passed here is a string literal. Renaming the property also means
                ' changing this literal, the key used in Items and the name looked up in
                ' PropertyInformation, or listeners receive a name that no longer exists.
                OnPropertyChanged("VendorAccountCode")
            End If
        End Set
    End Property

    Public Overridable Property ShippedAmt() As Decimal
        Get
            Return _shippedAmt
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale. With 10.5 stored, assigning 10.50
            ' is equal, so nothing is raised and the field keeps 10.5 with its one decimal place,
            ' which shows in any ToString output.
            If DirectCast(_shippedAmt, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _shippedAmt.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_shippedAmt, Object) Is Nothing) Then
                _shippedAmt = value
                _items = Nothing
                OnPropertyChanged("ShippedAmt")
            End If
        End Set
    End Property

    Public Overridable Property ShippedQty() As Decimal
        Get
            Return _shippedQty
        End Get
        Set(ByVal value As Decimal)
            ' No range check is made. A negative quantity, or Decimal.MinValue itself, is stored
            ' and reported like any other value.
            If DirectCast(_shippedQty, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _shippedQty.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_shippedQty, Object) Is Nothing) Then
                _shippedQty = value
                _items = Nothing
                OnPropertyChanged("ShippedQty")
            End If
        End Set
    End Property

    Public Overridable Property VendorID() As Integer
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Integer)
            ' VendorID and BillingVendorID are separate fields. Changing one never updates or
            ' notifies the other.
            If DirectCast(_vendorID, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _vendorID.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_vendorID, Object) Is Nothing) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal value As String)
            ' Assigning Nothing while a name is held takes the last clause, value Is Nothing
            ' AndAlso Not _vendorName Is Nothing. Clearing a name is therefore reported as a
            ' change.
            If _vendorName Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _vendorName.Equals(value) OrElse value Is Nothing AndAlso Not _vendorName Is Nothing) Then
                _vendorName = value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property

    Public Overridable Property OrderNumber() As String
        Get
            Return _orderNumber
        End Get
        Set(ByVal value As String)
            ' Only the setters clear the cache and notify. Code inside this class that writes
            ' _orderNumber directly, as the constructors do, bypasses both steps.
            If _orderNumber Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _orderNumber.Equals(value) OrElse value Is Nothing AndAlso Not _orderNumber Is Nothing) Then
                _orderNumber = value
                _items = Nothing
                OnPropertyChanged("OrderNumber")
            End If
        End Set
    End Property

    Public Overridable Property ShipmentNumber() As String
        Get
            Return _shipmentNumber
        End Get
        Set(ByVal value As String)
            ' The comparison runs before the assignment. A handler that writes the same
            ' ShipmentNumber back during the event finds no difference and raises nothing, so the
            ' handler does not loop.
            If _shipmentNumber Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _shipmentNumber.Equals(value) OrElse value Is Nothing AndAlso Not _shipmentNumber Is Nothing) Then
                _shipmentNumber = value
                _items = Nothing
                OnPropertyChanged("ShipmentNumber")
            End If
        End Set
    End Property

    Public Overridable Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            ' When no change is found, the setter returns without touching _items. Repeated
            ' assignments of the same City keep the cached dictionary and cost only one
            ' comparison.
            If _city Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _city.Equals(value) OrElse value Is Nothing AndAlso Not _city Is Nothing) Then
                _city = value
                _items = Nothing
                OnPropertyChanged("City")
            End If
        End Set
    End Property

    Public Overridable Property Ownership() As String
        Get
            Return _ownership
        End Get
        Set(ByVal value As String)
            ' Ownership text is stored exactly as given, with no case folding. "a" and "A" are
            ' kept as distinct values, and switching between them raises Ownership.
            If _ownership Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _ownership.Equals(value) OrElse value Is Nothing AndAlso Not _ownership Is Nothing) Then
                _ownership = value
                _items = Nothing
                OnPropertyChanged("Ownership")
            End If
        End Set
    End Property

    Public Overridable Property StoreCode() As String
        Get
            Return _storeCode
        End Get
        Set(ByVal value As String)
            ' StoreCode, StoreNumber and GlobalStoreNumber are three independent fields. None is
            ' derived from another, and each setter notifies only its own name.
            If _storeCode Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _storeCode.Equals(value) OrElse value Is Nothing AndAlso Not _storeCode Is Nothing) Then
                _storeCode = value
                _items = Nothing
                OnPropertyChanged("StoreCode")
            End If
        End Set
    End Property

    Public Overridable Property OrderDate() As Date
        Get
            Return _orderDate
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only. Two values with the same clock reading but a
            ' different Kind count as equal, so nothing is raised and the stored Kind is kept.
            If DirectCast(_orderDate, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _orderDate.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_orderDate, Object) Is Nothing) Then
                _orderDate = value
                _items = Nothing
                OnPropertyChanged("OrderDate")
            End If
        End Set
    End Property

    Public Overridable Property ShippedDate() As Date
        Get
            Return _shippedDate
        End Get
        Set(ByVal value As Date)
            ' Nothing ties ShippedDate to OrderDate. A shipped date earlier than the order date is
            ' stored as given.
            If DirectCast(_shippedDate, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _shippedDate.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_shippedDate, Object) Is Nothing) Then
                _shippedDate = value
                _items = Nothing
                OnPropertyChanged("ShippedDate")
            End If
        End Set
    End Property

    Public Overridable Property ReceivedDateTime() As Date
        Get
            Return _receivedDateTime
        End Get
        Set(ByVal value As Date)
            ' Equals compares the full tick count, including the time of day. A value that differs
            ' by one second, which is 10,000,000 ticks, counts as a change and raises
            ' ReceivedDateTime.
            If DirectCast(_receivedDateTime, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _receivedDateTime.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_receivedDateTime, Object) Is Nothing) Then
                _receivedDateTime = value
                _items = Nothing
                OnPropertyChanged("ReceivedDateTime")
            End If
        End Set
    End Property

    Public Overridable Property OrderStatus() As String
        Get
            Return _orderStatus
        End Get
        Set(ByVal value As String)
            ' Any status text is accepted. No list of allowed values is checked before the field
            ' is stored.
            If _orderStatus Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _orderStatus.Equals(value) OrElse value Is Nothing AndAlso Not _orderStatus Is Nothing) Then
                _orderStatus = value
                _items = Nothing
                OnPropertyChanged("OrderStatus")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Changing ItemCode does not reset Description, UnitPrice or any other field. A caller
            ' that swaps the item must set those as well if they are meant to match.
            If _itemCode Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _itemCode.Equals(value) OrElse value Is Nothing AndAlso Not _itemCode Is Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property OrderQty() As Decimal
        Get
            Return _orderQty
        End Get
        Set(ByVal value As Decimal)
            ' OrderQty, ShippedQty and ReceivedQty are never compared with each other. Receiving
            ' more than was ordered, for example OrderQty 10 and ReceivedQty 12, is stored without
            ' complaint.
            If DirectCast(_orderQty, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _orderQty.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_orderQty, Object) Is Nothing) Then
                _orderQty = value
                _items = Nothing
                OnPropertyChanged("OrderQty")
            End If
        End Set
    End Property

    Public Overridable Property ReceivedQty() As Decimal
        Get
            Return _receivedQty
        End Get
        Set(ByVal value As Decimal)
            ' Decimal holds fractional quantities such as 2.5 exactly, so a received quantity does
            ' not drift through binary rounding when it is stored and compared.
            If DirectCast(_receivedQty, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _receivedQty.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_receivedQty, Object) Is Nothing) Then
                _receivedQty = value
                _items = Nothing
                OnPropertyChanged("ReceivedQty")
            End If
        End Set
    End Property

    Public Overridable Property ReceivedAmt() As Decimal
        Get
            Return _receivedAmt
        End Get
        Set(ByVal value As Decimal)
            ' ReceivedAmt is stored as given and is not recomputed from ReceivedQty and UnitPrice.
            ' Changing either of those raises only its own name and leaves this amount unchanged.
            If DirectCast(_receivedAmt, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _receivedAmt.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_receivedAmt, Object) Is Nothing) Then
                _receivedAmt = value
                _items = Nothing
                OnPropertyChanged("ReceivedAmt")
            End If
        End Set
    End Property

    Public Overridable Property UnitPrice() As Decimal
        Get
            Return _unitPrice
        End Get
        Set(ByVal value As Decimal)
            ' A zero or negative price is stored as given, because no range check is made here.
            If DirectCast(_unitPrice, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _unitPrice.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_unitPrice, Object) Is Nothing) Then
                _unitPrice = value
                _items = Nothing
                OnPropertyChanged("UnitPrice")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Description is stored with no length limit and no trimming.
            If _description Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso Not _description Is Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property SubGroupID() As Integer
        Get
            Return _subGroupID
        End Get
        Set(ByVal value As Integer)
            ' Int32.MinValue, the marker the loaders use for a missing value, passes through this
            ' setter like any other number. Assigning it over a real value is treated as a change
            ' and reported.
            If DirectCast(_subGroupID, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _subGroupID.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_subGroupID, Object) Is Nothing) Then
                _subGroupID = value
                _items = Nothing
                OnPropertyChanged("SubGroupID")
            End If
        End Set
    End Property

    Public Overridable Property RecShipDiffAmt() As Decimal
        Get
            Return _recShipDiffAmt
        End Get
        Set(ByVal value As Decimal)
            ' RecShipDiffAmt is not derived from ReceivedAmt and ShippedAmt in this class. After
            ' changing either of those, the caller must set it too if it is meant to stay in step.
            If DirectCast(_recShipDiffAmt, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _recShipDiffAmt.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_recShipDiffAmt, Object) Is Nothing) Then
                _recShipDiffAmt = value
                _items = Nothing
                OnPropertyChanged("RecShipDiffAmt")
            End If
        End Set
    End Property

    Public Overridable Property SubGroupAccountCode() As String
        Get
            Return _subGroupAccountCode
        End Get
        Set(ByVal value As String)
            ' Setting the code to Nothing while a code is held is reported, so listeners see the
            ' code being cleared.
            If _subGroupAccountCode Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _subGroupAccountCode.Equals(value) OrElse value Is Nothing AndAlso Not _subGroupAccountCode Is Nothing) Then
                _subGroupAccountCode = value
                _items = Nothing
                OnPropertyChanged("SubGroupAccountCode")
            End If
        End Set
    End Property

    Public Overridable Property VATFlag() As Integer
        Get
            Return _vATFlag
        End Get
        Set(ByVal value As Integer)
            ' VATFlag is an Integer, not a Boolean. Any value is stored, including Int32.MinValue
            ' from a missing column, and no set of allowed values is enforced.
            If DirectCast(_vATFlag, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _vATFlag.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_vATFlag, Object) Is Nothing) Then
                _vATFlag = value
                _items = Nothing
                OnPropertyChanged("VATFlag")
            End If
        End Set
    End Property

    Public Overridable Property VATUnitPrice() As Decimal
        Get
            Return _vATUnitPrice
        End Get
        Set(ByVal value As Decimal)
            ' VATUnitPrice is set independently of UnitPrice and VATFlag. Changing either of those
            ' does not recalculate it.
            If DirectCast(_vATUnitPrice, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _vATUnitPrice.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_vATUnitPrice, Object) Is Nothing) Then
                _vATUnitPrice = value
                _items = Nothing
                OnPropertyChanged("VATUnitPrice")
            End If
        End Set
    End Property

    Public Overridable Property BillingVendorID() As Integer
        Get
            Return _billingVendorID
        End Get
        Set(ByVal value As Integer)
            ' This is the last property in the fixed order. Its name also appears last in the
            ' Items build and in PropertyInformation, and that order must stay aligned when
            ' properties are added.
            If DirectCast(_billingVendorID, Object) Is Nothing AndAlso Not DirectCast(value, Object) Is Nothing OrElse _
                (Not DirectCast(value, Object) Is Nothing AndAlso Not _billingVendorID.Equals(value) OrElse DirectCast(value, Object) Is Nothing AndAlso Not DirectCast(_billingVendorID, Object) Is Nothing) Then
                _billingVendorID = value
                _items = Nothing
                OnPropertyChanged("BillingVendorID")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its type default, which is Nothing, 0 or Date.MinValue, and not at the
    ''' marker values. XmlSerializer needs a public parameterless constructor to create the type,
    ''' and Empty also starts from this one.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes all thirty-one values by position, in field order. Many adjacent parameters share a
    ''' type, so swapping two String or Decimal arguments still compiles and stores them in the
    ''' wrong fields. For example, passing shippedQty before shippedAmt puts the quantity into
    ''' ShippedAmt.
    ''' </summary>
    Public Sub New(ByVal fiscalPeriod As String, ByVal entityId As Integer, ByVal storeNumber As String, ByVal globalStoreNumber As String, _
        ByVal vendorAccountName As String, ByVal vendorAccountCode As String, ByVal shippedAmt As Decimal, ByVal shippedQty As Decimal, _
        ByVal vendorID As Integer, ByVal vendorName As String, ByVal orderNumber As String, ByVal shipmentNumber As String, _
        ByVal city As String, ByVal ownership As String, ByVal storeCode As String, ByVal orderDate As Date, ByVal shippedDate As Date, _
        ByVal receivedDateTime As Date, ByVal orderStatus As String, ByVal itemCode As String, ByVal orderQty As Decimal, _
        ByVal receivedQty As Decimal, ByVal receivedAmt As Decimal, ByVal unitPrice As Decimal, ByVal description As String, _
        ByVal subGroupID As Integer, ByVal recShipDiffAmt As Decimal, ByVal subGroupAccountCode As String, ByVal vATFlag As Integer, _
        ByVal vATUnitPrice As Decimal, ByVal billingVendorID As Integer)
        _fiscalPeriod = fiscalPeriod
        _entityId = entityId
        _storeNumber = storeNumber
        _globalStoreNumber = globalStoreNumber
        _vendorAccountName = vendorAccountName
        _vendorAccountCode = vendorAccountCode
        _shippedAmt = shippedAmt
        _shippedQty = shippedQty
        _vendorID = vendorID
        _vendorName = vendorName
        _orderNumber = orderNumber
        _shipmentNumber = shipmentNumber
        _city = city
        _ownership = ownership
        _storeCode = storeCode
        _orderDate = orderDate
        _shippedDate = shippedDate
        _receivedDateTime = receivedDateTime
        _orderStatus = orderStatus
        _itemCode = itemCode
        _orderQty = orderQty
        _receivedQty = receivedQty
        _receivedAmt = receivedAmt
        _unitPrice = unitPrice
        _description = description
        _subGroupID = subGroupID
        _recShipDiffAmt = recShipDiffAmt
        _subGroupAccountCode = subGroupAccountCode
        _vATFlag = vATFlag
        _vATUnitPrice = vATUnitPrice
        _billingVendorID = billingVendorID
    End Sub

    ''' <summary>
    ''' Reads each column by its property name, so the column order in the source table does not
    ''' matter. The third argument is the fallback value.
    ''' </summary>
    Public Sub New(ByVal row As System.Data.DataRow)
        ' A plain Nothing carries no type. Casting it gives the fallback argument the type String,
        ' so the call is resolved for a String result.
        _fiscalPeriod = DataHelper.TryGetValueFromRow(row, "FiscalPeriod", DirectCast(Nothing, String))
        _entityId = DataHelper.TryGetValueFromRow(row, "EntityId", Int32.MinValue)
        _storeNumber = DataHelper.TryGetValueFromRow(row, "StoreNumber", DirectCast(Nothing, String))
        _globalStoreNumber = DataHelper.TryGetValueFromRow(row, "GlobalStoreNumber", DirectCast(Nothing, String))
        _vendorAccountName = DataHelper.TryGetValueFromRow(row, "VendorAccountName", DirectCast(Nothing, String))
        _vendorAccountCode = DataHelper.TryGetValueFromRow(row, "VendorAccountCode", DirectCast(Nothing, String))
        ' The Decimal and Integer fallbacks are the MinValue markers. A column whose real value is
        ' the minimum cannot be told apart from one that yielded nothing.
        _shippedAmt = DataHelper.TryGetValueFromRow(row, "ShippedAmt", Decimal.MinValue)
        _shippedQty = DataHelper.TryGetValueFromRow(row, "ShippedQty", Decimal.MinValue)
        _vendorID = DataHelper.TryGetValueFromRow(row, "VendorID", Int32.MinValue)
        _vendorName = DataHelper.TryGetValueFromRow(row, "VendorName", DirectCast(Nothing, String))
        _orderNumber = DataHelper.TryGetValueFromRow(row, "OrderNumber", DirectCast(Nothing, String))
        _shipmentNumber = DataHelper.TryGetValueFromRow(row, "ShipmentNumber", DirectCast(Nothing, String))
        _city = DataHelper.TryGetValueFromRow(row, "City", DirectCast(Nothing, String))
        _ownership = DataHelper.TryGetValueFromRow(row, "Ownership", DirectCast(Nothing, String))
        _storeCode = DataHelper.TryGetValueFromRow(row, "StoreCode", DirectCast(Nothing, String))
        ' Each date falls back to MxConstants.DATETIME_NULL, the same marker Empty assigns to its
        ' three dates.
        _orderDate = DataHelper.TryGetValueFromRow(row, "OrderDate", MxConstants.DATETIME_NULL)
        _shippedDate = DataHelper.TryGetValueFromRow(row, "ShippedDate", MxConstants.DATETIME_NULL)
        _receivedDateTime = DataHelper.TryGetValueFromRow(row, "ReceivedDateTime", MxConstants.DATETIME_NULL)
        _orderStatus = DataHelper.TryGetValueFromRow(row, "OrderStatus", DirectCast(Nothing, String))
        _itemCode = DataHelper.TryGetValueFromRow(row, "ItemCode", DirectCast(Nothing, String))
        _orderQty = DataHelper.TryGetValueFromRow(row, "OrderQty", Decimal.MinValue)
        _receivedQty = DataHelper.TryGetValueFromRow(row, "ReceivedQty", Decimal.MinValue)
        _receivedAmt = DataHelper.TryGetValueFromRow(row, "ReceivedAmt", Decimal.MinValue)
        _unitPrice = DataHelper.TryGetValueFromRow(row, "UnitPrice", Decimal.MinValue)
        _description = DataHelper.TryGetValueFromRow(row, "Description", DirectCast(Nothing, String))
        _subGroupID = DataHelper.TryGetValueFromRow(row, "SubGroupID", Int32.MinValue)
        _recShipDiffAmt = DataHelper.TryGetValueFromRow(row, "RecShipDiffAmt", Decimal.MinValue)
        _subGroupAccountCode = DataHelper.TryGetValueFromRow(row, "SubGroupAccountCode", DirectCast(Nothing, String))
        _vATFlag = DataHelper.TryGetValueFromRow(row, "VATFlag", Int32.MinValue)
        _vATUnitPrice = DataHelper.TryGetValueFromRow(row, "VATUnitPrice", Decimal.MinValue)
        _billingVendorID = DataHelper.TryGetValueFromRow(row, "BillingVendorID", Int32.MinValue)
    End Sub

    ''' <summary>
    ''' Passes True, so the reader is closed once this record is read. This form only suits a reader
    ''' that yields one record. When looping over rows, use the two-argument form with False, or the
    ''' caller's next Read finds the reader closed.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the reader's current record. It never calls Read, so the caller must already have
    ''' advanced the reader onto a row. Columns are found by name, as in the row constructor.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _fiscalPeriod = DataHelper.TryGetValueFromReader(reader, "FiscalPeriod", DirectCast(Nothing, String))
        _entityId = DataHelper.TryGetValueFromReader(reader, "EntityId", Int32.MinValue)
        _storeNumber = DataHelper.TryGetValueFromReader(reader, "StoreNumber", DirectCast(Nothing, String))
        _globalStoreNumber = DataHelper.TryGetValueFromReader(reader, "GlobalStoreNumber", DirectCast(Nothing, String))
        _vendorAccountName = DataHelper.TryGetValueFromReader(reader, "VendorAccountName", DirectCast(Nothing, String))
        _vendorAccountCode = DataHelper.TryGetValueFromReader(reader, "VendorAccountCode", DirectCast(Nothing, String))
        _shippedAmt = DataHelper.TryGetValueFromReader(reader, "ShippedAmt", Decimal.MinValue)
        _shippedQty = DataHelper.TryGetValueFromReader(reader, "ShippedQty", Decimal.MinValue)
        _vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Int32.MinValue)
        _vendorName = DataHelper.TryGetValueFromReader(reader, "VendorName", DirectCast(Nothing, String))
        _orderNumber = DataHelper.TryGetValueFromReader(reader, "OrderNumber", DirectCast(Nothing, String))
        _shipmentNumber = DataHelper.TryGetValueFromReader(reader, "ShipmentNumber", DirectCast(Nothing, String))
        _city = DataHelper.TryGetValueFromReader(reader, "City", DirectCast(Nothing, String))
        _ownership = DataHelper.TryGetValueFromReader(reader, "Ownership", DirectCast(Nothing, String))
        _storeCode = DataHelper.TryGetValueFromReader(reader, "StoreCode", DirectCast(Nothing, String))
        _orderDate = DataHelper.TryGetValueFromReader(reader, "OrderDate", MxConstants.DATETIME_NULL)
        _shippedDate = DataHelper.TryGetValueFromReader(reader, "ShippedDate", MxConstants.DATETIME_NULL)
        _receivedDateTime = DataHelper.TryGetValueFromReader(reader, "ReceivedDateTime", MxConstants.DATETIME_NULL)
        _orderStatus = DataHelper.TryGetValueFromReader(reader, "OrderStatus", DirectCast(Nothing, String))
        _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", DirectCast(Nothing, String))
        _orderQty = DataHelper.TryGetValueFromReader(reader, "OrderQty", Decimal.MinValue)
        _receivedQty = DataHelper.TryGetValueFromReader(reader, "ReceivedQty", Decimal.MinValue)
        _receivedAmt = DataHelper.TryGetValueFromReader(reader, "ReceivedAmt", Decimal.MinValue)
        _unitPrice = DataHelper.TryGetValueFromReader(reader, "UnitPrice", Decimal.MinValue)
        _description = DataHelper.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))
        _subGroupID = DataHelper.TryGetValueFromReader(reader, "SubGroupID", Int32.MinValue)
        _recShipDiffAmt = DataHelper.TryGetValueFromReader(reader, "RecShipDiffAmt", Decimal.MinValue)
        _subGroupAccountCode = DataHelper.TryGetValueFromReader(reader, "SubGroupAccountCode", DirectCast(Nothing, String))
        _vATFlag = DataHelper.TryGetValueFromReader(reader, "VATFlag", Int32.MinValue)
        _vATUnitPrice = DataHelper.TryGetValueFromReader(reader, "VATUnitPrice", Decimal.MinValue)
        _billingVendorID = DataHelper.TryGetValueFromReader(reader, "BillingVendorID", Int32.MinValue)
        ' Close runs only after every column has been read. If any read throws, control leaves
        ' before this point and the reader stays open for the caller to dispose.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the row and reader forms, the string fallbacks here are String.Empty. A dictionary
    ''' without a "City" key gives "", while a row without one gives Nothing, so code that tests for
    ''' Nothing after loading gets different results depending on the source.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _fiscalPeriod = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalPeriod", String.Empty)
        ' The numeric and date fallbacks match the row and reader forms. Only the string fallbacks
        ' differ.
        _entityId = DataHelper.TryGetValueFromDictionary(dictionary, "EntityId", Int32.MinValue)
        _storeNumber = DataHelper.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
        _globalStoreNumber = DataHelper.TryGetValueFromDictionary(dictionary, "GlobalStoreNumber", String.Empty)
        _vendorAccountName = DataHelper.TryGetValueFromDictionary(dictionary, "VendorAccountName", String.Empty)
        _vendorAccountCode = DataHelper.TryGetValueFromDictionary(dictionary, "VendorAccountCode", String.Empty)
        _shippedAmt = DataHelper.TryGetValueFromDictionary(dictionary, "ShippedAmt", Decimal.MinValue)
        _shippedQty = DataHelper.TryGetValueFromDictionary(dictionary, "ShippedQty", Decimal.MinValue)
        _vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Int32.MinValue)
        _vendorName = DataHelper.TryGetValueFromDictionary(dictionary, "VendorName", String.Empty)
        _orderNumber = DataHelper.TryGetValueFromDictionary(dictionary, "OrderNumber", String.Empty)
        _shipmentNumber = DataHelper.TryGetValueFromDictionary(dictionary, "ShipmentNumber", String.Empty)
        _city = DataHelper.TryGetValueFromDictionary(dictionary, "City", String.Empty)
        _ownership = DataHelper.TryGetValueFromDictionary(dictionary, "Ownership", String.Empty)
        _storeCode = DataHelper.TryGetValueFromDictionary(dictionary, "StoreCode", String.Empty)
        _orderDate = DataHelper.TryGetValueFromDictionary(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
        _shippedDate = DataHelper.TryGetValueFromDictionary(dictionary, "ShippedDate", MxConstants.DATETIME_NULL)
        _receivedDateTime = DataHelper.TryGetValueFromDictionary(dictionary, "ReceivedDateTime", MxConstants.DATETIME_NULL)
        _orderStatus = DataHelper.TryGetValueFromDictionary(dictionary, "OrderStatus", String.Empty)
        _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _orderQty = DataHelper.TryGetValueFromDictionary(dictionary, "OrderQty", Decimal.MinValue)
        _receivedQty = DataHelper.TryGetValueFromDictionary(dictionary, "ReceivedQty", Decimal.MinValue)
        _receivedAmt = DataHelper.TryGetValueFromDictionary(dictionary, "ReceivedAmt", Decimal.MinValue)
        _unitPrice = DataHelper.TryGetValueFromDictionary(dictionary, "UnitPrice", Decimal.MinValue)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _subGroupID = DataHelper.TryGetValueFromDictionary(dictionary, "SubGroupID", Int32.MinValue)
        _recShipDiffAmt = DataHelper.TryGetValueFromDictionary(dictionary, "RecShipDiffAmt", Decimal.MinValue)
        _subGroupAccountCode = DataHelper.TryGetValueFromDictionary(dictionary, "SubGroupAccountCode", String.Empty)
        _vATFlag = DataHelper.TryGetValueFromDictionary(dictionary, "VATFlag", Int32.MinValue)
        _vATUnitPrice = DataHelper.TryGetValueFromDictionary(dictionary, "VATUnitPrice", Decimal.MinValue)
        _billingVendorID = DataHelper.TryGetValueFromDictionary(dictionary, "BillingVendorID", Int32.MinValue)
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' XmlIgnore keeps Items out of XML serialization. Its contents repeat the public read-write
    ''' properties, which XmlSerializer writes on their own.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when the cache is Nothing. Value-type fields are boxed
            ' as they are added, so the dictionary is a snapshot of the fields at that moment. Add
            ' throws on a repeated key, so a new entry that reuses a name fails on the first read.
            If _items Is Nothing Then
                ' A new dictionary is created instead of clearing and refilling the old one. A
                ' caller still holding a previous Items result keeps that old snapshot and does
                ' not see it change underneath.
                _items = New Dictionary(Of String, Object)
                _items.Add("FiscalPeriod", _fiscalPeriod)
                _items.Add("EntityId", _entityId)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("GlobalStoreNumber", _globalStoreNumber)
                _items.Add("VendorAccountName", _vendorAccountName)
                _items.Add("VendorAccountCode", _vendorAccountCode)
                _items.Add("ShippedAmt", _shippedAmt)
                _items.Add("ShippedQty", _shippedQty)
                _items.Add("VendorID", _vendorID)
                _items.Add("VendorName", _vendorName)
                _items.Add("OrderNumber", _orderNumber)
                _items.Add("ShipmentNumber", _shipmentNumber)
                _items.Add("City", _city)
                _items.Add("Ownership", _ownership)
                _items.Add("StoreCode", _storeCode)
                _items.Add("OrderDate", _orderDate)
                _items.Add("ShippedDate", _shippedDate)
                _items.Add("ReceivedDateTime", _receivedDateTime)
                _items.Add("OrderStatus", _orderStatus)
                _items.Add("ItemCode", _itemCode)
                _items.Add("OrderQty", _orderQty)
                _items.Add("ReceivedQty", _receivedQty)
                _items.Add("ReceivedAmt", _receivedAmt)
                _items.Add("UnitPrice", _unitPrice)
                _items.Add("Description", _description)
                _items.Add("SubGroupID", _subGroupID)
                _items.Add("RecShipDiffAmt", _recShipDiffAmt)
                _items.Add("SubGroupAccountCode", _subGroupAccountCode)
                _items.Add("VATFlag", _vATFlag)
                _items.Add("VATUnitPrice", _vATUnitPrice)
                _items.Add("BillingVendorID", _billingVendorID)
            End If
            ' Returns the cached object itself, so repeated reads share one dictionary. Entries a
            ' caller adds or changes in it are not written back to the fields, and they are lost
            ' at the next setter call.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Gives one shared record holding the "no value" markers for every field.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As PreReceiveDetailItem
        Get
            ' The instance is built on the first read only. Every later read returns the stored
            ' one.
            If _empty Is Nothing Then
                Dim emptyInstance As New PreReceiveDetailItem()
                ' Values go through the setters, not the fields. Each assignment that differs from
                ' the type default runs the full change path on the new instance before it is
                ' published.
                With emptyInstance
                    ' A fresh instance holds Nothing in its strings, so each String.Empty
                    ' assignment takes the Nothing-to-value branch and raises its name.
                    .FiscalPeriod = String.Empty
                    ' A fresh Integer field holds 0, and Int32.MinValue differs from it, so the
                    ' marker is stored through the change path.
                    .EntityId = Int32.MinValue
                    .StoreNumber = String.Empty
                    .GlobalStoreNumber = String.Empty
                    .VendorAccountName = String.Empty
                    .VendorAccountCode = String.Empty
                    .ShippedAmt = Decimal.MinValue
                    .ShippedQty = Decimal.MinValue
                    .VendorID = Int32.MinValue
                    .VendorName = String.Empty
                    .OrderNumber = String.Empty
                    .ShipmentNumber = String.Empty
                    .City = String.Empty
                    .Ownership = String.Empty
                    .StoreCode = String.Empty
                    ' Whether these date assignments raise anything depends on whether
                    ' MxConstants.DATETIME_NULL equals the Date default. Either way, the field
                    ' ends up holding the marker.
                    .OrderDate = MxConstants.DATETIME_NULL
                    .ShippedDate = MxConstants.DATETIME_NULL
                    .ReceivedDateTime = MxConstants.DATETIME_NULL
                    .OrderStatus = String.Empty
                    .ItemCode = String.Empty
                    .OrderQty = Decimal.MinValue
                    .ReceivedQty = Decimal.MinValue
                    .ReceivedAmt = Decimal.MinValue
                    .UnitPrice = Decimal.MinValue
                    .Description = String.Empty
                    .SubGroupID = Int32.MinValue
                    .RecShipDiffAmt = Decimal.MinValue
                    .SubGroupAccountCode = String.Empty
                    .VATFlag = Int32.MinValue
                    .VATUnitPrice = Decimal.MinValue
                    .BillingVendorID = Int32.MinValue
                End With
                ' The field is assigned only after every property has been set, so within one
                ' thread _empty never refers to a partly filled instance.
                _empty = emptyInstance
            End If
            ' Every caller gets the same object, and the setters are public. Setting a property on
            ' Empty therefore changes it for all later users.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call by looking up each property by its name through
    ''' reflection. The order matches the Add order in Items, so the two can be paired by position.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim itemType As Type = GetType(PreReceiveDetailItem)
        ' GetProperty matches names case-sensitively and returns Nothing when no public property
        ' has that name. Renaming a property without updating this string puts Nothing into the
        ' collection.
        properties.Add(itemType.GetProperty("FiscalPeriod"))
        properties.Add(itemType.GetProperty("EntityId"))
        properties.Add(itemType.GetProperty("StoreNumber"))
        properties.Add(itemType.GetProperty("GlobalStoreNumber"))
        properties.Add(itemType.GetProperty("VendorAccountName"))
        properties.Add(itemType.GetProperty("VendorAccountCode"))
        properties.Add(itemType.GetProperty("ShippedAmt"))
        properties.Add(itemType.GetProperty("ShippedQty"))
        properties.Add(itemType.GetProperty("VendorID"))
        properties.Add(itemType.GetProperty("VendorName"))
        properties.Add(itemType.GetProperty("OrderNumber"))
        properties.Add(itemType.GetProperty("ShipmentNumber"))
        properties.Add(itemType.GetProperty("City"))
        properties.Add(itemType.GetProperty("Ownership"))
        properties.Add(itemType.GetProperty("StoreCode"))
        properties.Add(itemType.GetProperty("OrderDate"))
        properties.Add(itemType.GetProperty("ShippedDate"))
        properties.Add(itemType.GetProperty("ReceivedDateTime"))
        properties.Add(itemType.GetProperty("OrderStatus"))
        properties.Add(itemType.GetProperty("ItemCode"))
        properties.Add(itemType.GetProperty("OrderQty"))
        properties.Add(itemType.GetProperty("ReceivedQty"))
        properties.Add(itemType.GetProperty("ReceivedAmt"))
        properties.Add(itemType.GetProperty("UnitPrice"))
        properties.Add(itemType.GetProperty("Description"))
        properties.Add(itemType.GetProperty("SubGroupID"))
        properties.Add(itemType.GetProperty("RecShipDiffAmt"))
        properties.Add(itemType.GetProperty("SubGroupAccountCode"))
        properties.Add(itemType.GetProperty("VATFlag"))
        properties.Add(itemType.GetProperty("VATUnitPrice"))
        properties.Add(itemType.GetProperty("BillingVendorID"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, because the reader constructor looks up its
    ''' columns under the property names themselves.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
End Namespace
