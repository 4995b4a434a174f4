' Holds one vendor-item record as a serializable entity: numeric ids, vendor code and description,
' unit ids and names, price, quantity, tax flag, order limits, two optional dates and three update
' flags. An instance is filled in one of three ways: field by field through the long constructor,
' from the current row of an IDataReader, or from a dictionary keyed by column name. Values that
' are missing fall back to MinValue sentinels, False or Nothing. Every property setter stores a
' value only when it differs, drops the cached Items dictionary and raises OnPropertyChanged from
' EntityBase, so Items is rebuilt on its next read. The shared Empty instance and the two
' PropertyInformation lists use the same column names as the constructors and Items.
Imports System.Xml.Serialization


Imports Brinofen.Common.Data

Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

''' <summary>
''' Object representation of the VendorItemSelector table.
''' </summary>
<Serializable()> _
Public Class VendorItemSelector
    Inherits EntityBase

#Region "Fields"


    '**
    '* VendorEntityItemID
    '* @summary Holds the value of the VendorEntityItemID column.
    '*
    '* @returns System.Int64
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorEntityItemID As Int64

    '**
    '* VendorItemID
    '* @summary Holds the value of the VendorItemID column.
    '*
    '* @returns System.Int64
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorItemID As Int64

    '**
    '* ItemID
    '* @summary Holds the value of the ItemID column.
    '*
    '* @returns System.Int64
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Int64

    '**
    '* ItemGroupID
    '* @summary Holds the value of the ItemGroupID column.
    '*
    '* @returns System.Int64
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemGroupID As Int64

    '**
    '* VendorID
    '* @summary Holds the value of the VendorID column.
    '*
    '* @returns System.Int64
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Int64

    '**
    '* EntityID
    '* @summary Holds the value of the EntityID column.
    '*
    '* @returns System.Int64
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64

    '**
    '* VendorCode
    '* @summary Holds the value of the VendorCode column.
    '*
    '* @returns System.String
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorCode As String

    '**
    '* VendorDescription
    '* @summary Holds the value of the VendorDescription column.
    '*
    '* @returns System.String
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorDescription As String

    '**
    '* PurchaseUnitID
    '* @summary Holds the value of the PurchaseUnitID column.
    '*
    '* @returns System.Int16
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnitID As Int16

    '**
    '* PurchaseUnitName
    '* @summary Holds the value of the PurchaseUnitName column.
    '*
    '* @returns System.String
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnitName As String

    '**
    '* InnerUnitID
    '* @summary Holds the value of the InnerUnitID column.
    '*
    '* @returns System.Int16
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _innerUnitID As Int16

    '**
    '* InnerUnit4ID
    '* @summary Holds the value of the InnerUnit4ID column.
    '*
    '* @returns System.Int16
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _innerUnit4ID As Int16

    '**
    '* InnerUnitName
    '* @summary Holds the value of the InnerUnitName column.
    '*
    '* @returns System.String
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _innerUnitName As String

    '**
    '* InventoryUnitID
    '* @summary Holds the value of the InventoryUnitID column.
    '*
    '* @returns System.Int16
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnitID As Int16

    '**
    '* InventoryUnitName
    '* @summary Holds the value of the InventoryUnitName column.
    '*
    '* @returns System.String
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnitName As String

    '**
    '* PurchasePrice
    '* @summary Holds the value of the PurchasePrice column.
    '*
    '* @returns System.Decimal
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchasePrice As Decimal

    '**
    '* PurchaseQty
    '* @summary Holds the value of the PurchaseQty column.
    '*
    '* @returns System.Decimal
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseQty As Decimal

    '**
    '* TaxableFlag
    '* @summary Holds the value of the TaxableFlag column.
    '*
    '* @returns System.Int32
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxableFlag As Int32

    '**
    '* MinOrderQty
    '* @summary Holds the value of the MinOrderQty column.
    '*
    '* @returns System.Double
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _minOrderQty As Double

    '**
    '* MaxOrderQty
    '* @summary Holds the value of the MaxOrderQty column.
    '*
    '* @returns System.Double
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _maxOrderQty As Double

    '**
    '* RestrictedOrder
    '* @summary Holds the value of the RestrictedOrder column.
    '*
    '* @returns System.Boolean
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _restrictedOrder As Boolean

    '**
    '* IntroductionDate
    '* @summary Holds the value of the IntroductionDate column.
    '*
    '* @returns System.Nullable(Of System.DateTime)
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _introductionDate As Nullable(Of DateTime)

    '**
    '* DiscontinueDate
    '* @summary Holds the value of the DiscontinueDate column.
    '*
    '* @returns System.Nullable(Of System.DateTime)
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _discontinueDate As Nullable(Of DateTime)

    '**
    '* UpdateEntityItemPurchaseUnit
    '* @summary Holds the UpdateEntityItemPurchaseUnit flag.
    '*
    '* @returns System.Boolean
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updateEntityItemPurchaseUnit As Boolean = False

    '**
    '* UpdateEntityItemStockTakeInner
    '* @summary Holds the UpdateEntityItemStockTakeInner flag.
    '*
    '* @returns System.Boolean
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updateEntityItemStockTakeInner As Boolean = False

    '**
    '* UpdateEntityItemPerformStockCount
    '* @summary Holds the UpdateEntityItemPerformStockCount flag.
    '*
    '* @returns System.Boolean
    '*
    '* @memberof VendorItemSelector
    '*
    '**
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _updateEntityItemPerformStockCount As Boolean = False

#End Region

#Region "Properties"

    ''' <summary>Holds the value of the VendorEntityItemID column.</summary>
    ''' <value>VendorEntityItemID is a System.Int64 type.</value>
    Public Overridable Property VendorEntityItemID() As Int64
        Get
            ' Returns Int64.MinValue when the instance was built from a reader or dictionary that
            ' lacked this column, and also for the Empty instance, so callers can treat that
            ' sentinel as "no id".
            Return _vendorEntityItemID
        End Get
        Set(ByVal value As Int64)

            ' CObj boxes an Int64, and a boxed value is never Nothing, so the first and third
            ' tests are always False and only the middle Equals test decides. For example, setting
            ' 42 over 42 changes nothing and raises no event, while setting 43 over 42 passes the
            ' test.
            If (CObj(_vendorEntityItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _vendorEntityItemID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_vendorEntityItemID) IsNot Nothing) Then

                ' The field is assigned before the cache is cleared and the event is raised, so a
                ' PropertyChanged handler that reads this property or Items already sees the new
                ' value.
                _vendorEntityItemID = value
                ' Clearing the cached dictionary makes the next Items read rebuild it from the
                ' fields. Without this step Items would keep returning the old value for this
                ' column.
                _items = Nothing
                ' The string passed here must match the property name exactly, because listeners
                ' in EntityBase or data binding match on it; renaming the property without this
                ' literal breaks change notification.
                OnPropertyChanged("VendorEntityItemID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the VendorItemID column.</summary>
    ''' <value>VendorItemID is a System.Int64 type.</value>
    Public Overridable Property VendorItemID() As Int64
        Get
            Return _vendorItemID
        End Get
        Set(ByVal value As Int64)

            ' Uses the same boxed-value test as VendorEntityItemID, so only a real change in the
            ' Int64 reaches the assignment and the notification below.
            If (CObj(_vendorItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _vendorItemID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_vendorItemID) IsNot Nothing) Then

                _vendorItemID = value
                _items = Nothing
                ' Raised only after the field and cache are updated, in the same order as every
                ' other setter in this class.
                OnPropertyChanged("VendorItemID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the ItemID column.</summary>
    ''' <value>ItemID is a System.Int64 type.</value>
    Public Overridable Property ItemID() As Int64
        Get
            ' Falls back to Int64.MinValue in both the reader and dictionary constructors when the
            ' ItemID column is absent.
            Return _itemID
        End Get
        Set(ByVal value As Int64)

            ' An equal value, including a repeated Int64.MinValue sentinel, is filtered out here,
            ' so assigning the same id twice raises one event at most.
            If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then

                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the ItemGroupID column.</summary>
    ''' <value>ItemGroupID is a System.Int64 type.</value>
    Public Overridable Property ItemGroupID() As Int64
        Get
            ' The same MinValue sentinel convention applies to ItemGroupID as to the other Int64
            ' ids.
            Return _itemGroupID
        End Get
        Set(ByVal value As Int64)

            If (CObj(_itemGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _itemGroupID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_itemGroupID) IsNot Nothing) Then

                _itemGroupID = value
                _items = Nothing
                OnPropertyChanged("ItemGroupID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the VendorID column.</summary>
    ''' <value>VendorID is a System.Int64 type.</value>
    Public Overridable Property VendorID() As Int64
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Int64)

            ' Int64.Equals compares values, so VendorID is treated as changed only when the number
            ' differs.
            If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then

                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the EntityID column.</summary>
    ''' <value>EntityID is a System.Int64 type.</value>
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)

            ' The boxed Nothing tests cannot be true for an Int64, so the Equals comparison is the
            ' whole change check for EntityID.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then

                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the VendorCode column.</summary>
    ''' <value>VendorCode is a System.String type.</value>
    Public Overridable Property VendorCode() As String
        Get
            ' May be Nothing when loaded from a reader without this column, String.Empty when
            ' loaded from a dictionary without it, and String.Empty on the Empty instance.
            Return _vendorCode
        End Get
        Set(ByVal value As String)

            ' The three tests cover every null pairing. Nothing to "A" passes the first test, and
            ' OrElse stops there, so Equals is never called on a Nothing field. "A" to "B" passes
            ' the second test. "A" to Nothing passes the third. Nothing to Nothing passes none of
            ' them.
            If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso _
                Not _vendorCode.Equals(value)) OrElse _
                (value Is Nothing AndAlso _vendorCode IsNot Nothing) Then

                ' Stores the reference as given; no trimming or case folding is applied.
                _vendorCode = value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the VendorDescription column.</summary>
    ''' <value>VendorDescription is a System.String type.</value>
    Public Overridable Property VendorDescription() As String
        Get
            Return _vendorDescription
        End Get
        Set(ByVal value As String)

            ' String.Equals(String) is an ordinal, case-sensitive comparison, so "abc" over "ABC"
            ' counts as a change and raises VendorDescription, while "abc" over "abc" does not.
            If (_vendorDescription Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso _
                Not _vendorDescription.Equals(value)) OrElse _
                (value Is Nothing AndAlso _vendorDescription IsNot Nothing) Then

                ' After this assignment the Items cache is rebuilt from the new string on its next
                ' read.
                _vendorDescription = value
                _items = Nothing
                OnPropertyChanged("VendorDescription")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the PurchaseUnitID column.</summary>
    ''' <value>PurchaseUnitID is a System.Int16 type.</value>
    Public Overridable Property PurchaseUnitID() As Int16
        Get
            ' Int16 id of the purchase unit; Int16.MinValue (-32768) is used as the "not loaded"
            ' sentinel by the constructors and by Empty.
            Return _purchaseUnitID
        End Get
        Set(ByVal value As Int16)

            ' As with the Int64 ids, the boxed Nothing checks never hold for an Int16, so only
            ' Int16.Equals decides whether the value changed.
            If (CObj(_purchaseUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _purchaseUnitID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_purchaseUnitID) IsNot Nothing) Then

                _purchaseUnitID = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnitID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the PurchaseUnitName column.</summary>
    ''' <value>PurchaseUnitName is a System.String type.</value>
    Public Overridable Property PurchaseUnitName() As String
        Get
            Return _purchaseUnitName
        End Get
        Set(ByVal value As String)

            ' Same null-aware string comparison as VendorCode: a Nothing field is never
            ' dereferenced, because the first clause short-circuits when the old value is Nothing.
            If (_purchaseUnitName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso _
                Not _purchaseUnitName.Equals(value)) OrElse _
                (value Is Nothing AndAlso _purchaseUnitName IsNot Nothing) Then

                _purchaseUnitName = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnitName")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the InnerUnitID column.</summary>
    ''' <value>InnerUnitID is a System.Int16 type.</value>
    Public Overridable Property InnerUnitID() As Int16
        Get
            Return _innerUnitID
        End Get
        Set(ByVal value As Int16)

            ' Compares the Int16 by value; reassigning the current InnerUnitID leaves the Items
            ' cache intact and raises nothing.
            If (CObj(_innerUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _innerUnitID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_innerUnitID) IsNot Nothing) Then

                _innerUnitID = value
                _items = Nothing
                OnPropertyChanged("InnerUnitID")
            End If


        End Set
    End Property


    ''' <summary>Holds the value of the InnerUnit4ID column.</summary>
    ''' <value>InnerUnit4ID is a System.Int16 type.</value>
    Public Overridable Property InnerUnit4ID() As Int16
        Get
            Return _innerUnit4ID
        End Get
        Set(ByVal value As Int16)

            ' InnerUnit4ID follows the same Int16 sentinel and change rules as InnerUnitID.
            If (CObj(_innerUnit4ID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _innerUnit4ID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_innerUnit4ID) IsNot Nothing) Then

                _innerUnit4ID = value
                _items = Nothing
                OnPropertyChanged("InnerUnit4ID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the InnerUnitName column.</summary>
    ''' <value>InnerUnitName is a System.String type.</value>
    Public Overridable Property InnerUnitName() As String
        Get
            Return _innerUnitName
        End Get
        Set(ByVal value As String)

            ' A change between Nothing and String.Empty is detected here, because those values
            ' fall into the first or third clause rather than into Equals.
            If (_innerUnitName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso _
                Not _innerUnitName.Equals(value)) OrElse _
                (value Is Nothing AndAlso _innerUnitName IsNot Nothing) Then

                _innerUnitName = value
                _items = Nothing
                OnPropertyChanged("InnerUnitName")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the InventoryUnitID column.</summary>
    ''' <value>InventoryUnitID is a System.Int16 type.</value>
    Public Overridable Property InventoryUnitID() As Int16
        Get
            Return _inventoryUnitID
        End Get
        Set(ByVal value As Int16)

            ' Int16 value comparison, identical in effect to the other unit-id setters.
            If (CObj(_inventoryUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _inventoryUnitID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitID) IsNot Nothing) Then

                _inventoryUnitID = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitID")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the InventoryUnitName column.</summary>
    ''' <value>InventoryUnitName is a System.String type.</value>
    Public Overridable Property InventoryUnitName() As String
        Get
            Return _inventoryUnitName
        End Get
        Set(ByVal value As String)

            ' Case-sensitive, null-aware comparison, as in the other string setters.
            If (_inventoryUnitName Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso _
                Not _inventoryUnitName.Equals(value)) OrElse _
                (value Is Nothing AndAlso _inventoryUnitName IsNot Nothing) Then

                _inventoryUnitName = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitName")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the PurchasePrice column.</summary>
    ''' <value>PurchasePrice is a System.Decimal type.</value>
    Public Overridable Property PurchasePrice() As Decimal
        Get
            Return _purchasePrice
        End Get
        Set(ByVal value As Decimal)

            ' Decimal.Equals compares numeric value, not scale, so setting 1.00 over 1.0 counts as
            ' no change and raises no PurchasePrice event, even though the stored scale then stays
            ' 1.0.
            If (CObj(_purchasePrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _purchasePrice.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_purchasePrice) IsNot Nothing) Then

                _purchasePrice = value
                _items = Nothing
                OnPropertyChanged("PurchasePrice")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the PurchaseQty column.</summary>
    ''' <value>PurchaseQty is a System.Decimal type.</value>
    Public Overridable Property PurchaseQty() As Decimal
        Get
            Return _purchaseQty
        End Get
        Set(ByVal value As Decimal)

            ' Same Decimal value comparison as PurchasePrice; Decimal.MinValue is the sentinel
            ' when the column is missing.
            If (CObj(_purchaseQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _purchaseQty.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_purchaseQty) IsNot Nothing) Then

                _purchaseQty = value
                _items = Nothing
                OnPropertyChanged("PurchaseQty")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the TaxableFlag column.</summary>
    ''' <value>TaxableFlag is a System.Int32 type.</value>
    Public Overridable Property TaxableFlag() As Int32
        Get
            Return _taxableFlag
        End Get
        Set(ByVal value As Int32)

            ' TaxableFlag is an Int32, not a Boolean, so any integer may be stored; Int32.MinValue
            ' marks a missing column.
            If (CObj(_taxableFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _taxableFlag.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_taxableFlag) IsNot Nothing) Then

                _taxableFlag = value
                _items = Nothing
                OnPropertyChanged("TaxableFlag")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the MinOrderQty column.</summary>
    ''' <value>MinOrderQty is a System.Double type.</value>
    Public Overridable Property MinOrderQty() As Double
        Get
            Return _minOrderQty
        End Get
        Set(ByVal value As Double)

            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither of
            ' those reassignments raises MinOrderQty.
            If (CObj(_minOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _minOrderQty.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_minOrderQty) IsNot Nothing) Then

                _minOrderQty = value
                _items = Nothing
                OnPropertyChanged("MinOrderQty")
            End If


        End Set
    End Property


    ''' <summary>Holds the value of the MaxOrderQty column.</summary>
    ''' <value>MaxOrderQty is a System.Double type.</value>
    Public Overridable Property MaxOrderQty() As Double
        Get
            Return _maxOrderQty
        End Get
        Set(ByVal value As Double)

            ' Double.MinValue, the most negative double, is the sentinel from the constructors and
            ' Empty, not zero.
            If (CObj(_maxOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _maxOrderQty.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_maxOrderQty) IsNot Nothing) Then

                _maxOrderQty = value
                _items = Nothing
                OnPropertyChanged("MaxOrderQty")
            End If


        End Set
    End Property

    ''' <summary>Holds the value of the RestrictedOrder column.</summary>
    ''' <value>RestrictedOrder is a System.Boolean type.</value>
    Public Overridable Property RestrictedOrder() As Boolean
        Get
            Return _restrictedOrder
        End Get
        Set(ByVal value As Boolean)

            ' For a Boolean, only True over False or False over True passes this test, so setting
            ' False on a fresh instance raises nothing.
            If (CObj(_restrictedOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _restrictedOrder.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_restrictedOrder) IsNot Nothing) Then

                _restrictedOrder = value
                _items = Nothing
                OnPropertyChanged("RestrictedOrder")
            End If


        End Set
    End Property


    ''' <summary>Holds the value of the IntroductionDate column.</summary>
    ''' <value>IntroductionDate is a System.Nullable(Of DateTime) type.</value>
    Public Overridable Property IntroductionDate() As Nullable(Of DateTime)
        Get
            Return _introductionDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' An empty field taking a date passes the first clause. A set field compared with a
            ' different date, or with Nothing, passes the second, because Equals receives the
            ' boxed Nullable and finds no matching DateTime. When both values are Nothing, neither
            ' clause holds and no event is raised.
            If (Not _introductionDate.HasValue AndAlso value.HasValue) OrElse (_introductionDate.HasValue AndAlso Not _introductionDate.Value.Equals(value)) Then
                _introductionDate = value
                _items = Nothing
                OnPropertyChanged("IntroductionDate")
            End If
        End Set
    End Property

    ''' <summary>Holds the value of the DiscontinueDate column.</summary>
    ''' <value>DiscontinueDate is a System.Nullable(Of DateTime) type.</value>
    Public Overridable Property DiscontinueDate() As Nullable(Of DateTime)
        Get
            Return _discontinueDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' Same two-clause test as IntroductionDate. DateTime.Equals compares ticks, so two
            ' dates on the same day but at different times count as different.
            If (Not _discontinueDate.HasValue AndAlso value.HasValue) OrElse (_discontinueDate.HasValue AndAlso Not _discontinueDate.Value.Equals(value)) Then
                _discontinueDate = value
                _items = Nothing
                OnPropertyChanged("DiscontinueDate")
            End If
        End Set
    End Property

    ''' <summary>Holds the UpdateEntityItemPurchaseUnit flag.</summary>
    ''' <value>UpdateEntityItemPurchaseUnit is a System.Boolean type.</value>
    Public Overridable Property UpdateEntityItemPurchaseUnit() As Boolean
        Get
            ' Not read by the reader constructor or listed by ReaderPropertyInformation. It is set
            ' only through this property, the long constructor or the dictionary constructor, and
            ' it starts False.
            Return _updateEntityItemPurchaseUnit
        End Get
        Set(ByVal value As Boolean)

            ' Boolean flag compared by value like the other Boolean properties; a change also
            ' clears the Items cache, which includes this flag.
            If (CObj(_updateEntityItemPurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _updateEntityItemPurchaseUnit.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_updateEntityItemPurchaseUnit) IsNot Nothing) Then

                _updateEntityItemPurchaseUnit = value
                _items = Nothing
                OnPropertyChanged("UpdateEntityItemPurchaseUnit")
            End If


        End Set
    End Property

    ''' <summary>Holds the UpdateEntityItemStockTakeInner flag.</summary>
    ''' <value>UpdateEntityItemStockTakeInner is a System.Boolean type.</value>
    Public Overridable Property UpdateEntityItemStockTakeInner() As Boolean
        Get
            Return _updateEntityItemStockTakeInner
        End Get
        Set(ByVal value As Boolean)

            ' Same change rule as the other update flags; the reader path always leaves this flag
            ' at its False initializer.
            If (CObj(_updateEntityItemStockTakeInner) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _updateEntityItemStockTakeInner.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_updateEntityItemStockTakeInner) IsNot Nothing) Then

                _updateEntityItemStockTakeInner = value
                _items = Nothing
                OnPropertyChanged("UpdateEntityItemStockTakeInner")
            End If


        End Set
    End Property

    ''' <summary>Holds the UpdateEntityItemPerformStockCount flag.</summary>
    ''' <value>UpdateEntityItemPerformStockCount is a System.Boolean type.</value>
    Public Overridable Property UpdateEntityItemPerformStockCount() As Boolean
        Get
            Return _updateEntityItemPerformStockCount
        End Get
        Set(ByVal value As Boolean)

            ' The last of the three update flags; they are the only properties missing from the
            ' reader constructor and ReaderPropertyInformation.
            If (CObj(_updateEntityItemPerformStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _updateEntityItemPerformStockCount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_updateEntityItemPerformStockCount) IsNot Nothing) Then

                _updateEntityItemPerformStockCount = value
                _items = Nothing
                OnPropertyChanged("UpdateEntityItemPerformStockCount")
            End If


        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <overloads>
    ''' Initializes a new instance of the <see cref="VendorItemSelector" /> class.
    ''' </overloads>
    ''' <summary>
    ''' Initializes a new instance of the <see cref="VendorItemSelector" /> class.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Initializes a new instance of the <see cref="VendorItemSelector" /> class.
    ''' </summary>
    Public Sub New(ByVal vendorEntityItemID As Int64, ByVal vendorItemID As Int64, ByVal itemID As Int64, ByVal itemGroupID As Int64, ByVal vendorID As Int64, ByVal entityID As Int64, _
                    ByVal vendorCode As String, ByVal vendorDescription As String, ByVal purchaseUnitID As Int16, ByVal purchaseUnitName As String, ByVal innerUnitID As Int16, ByVal innerUnit4ID As Int16, ByVal innerUnitName As String, _
                    ByVal inventoryUnitID As Int16, ByVal inventoryUnitName As String, ByVal purchasePrice As Decimal, ByVal purchaseQty As Decimal, _
                    ByVal taxableFlag As Int32, ByVal minOrderQty As Double, ByVal maxOrderQty As Double, ByVal restrictedOrder As Boolean, ByVal introductionDate As Nullable(Of DateTime), _
                            ByVal discontinueDate As Nullable(Of DateTime), ByVal updateEntityItemPurchaseUnit As Boolean, ByVal updateEntityItemStockTakeInner As Boolean, ByVal updateEntityItemPerformStockCount As Boolean)
        ' Assigns fields directly instead of going through the properties, so construction raises
        ' no PropertyChanged events. The Items cache stays Nothing until the first read.
        Me._vendorEntityItemID = vendorEntityItemID
        Me._vendorItemID = vendorItemID
        Me._itemID = itemID
        Me._itemGroupID = itemGroupID
        Me._vendorID = vendorID
        Me._entityID = entityID
        Me._vendorCode = vendorCode
        Me._vendorDescription = vendorDescription
        Me._purchaseUnitID = purchaseUnitID
        Me._purchaseUnitName = purchaseUnitName
        Me._innerUnitID = innerUnitID
        Me._innerUnit4ID = innerUnit4ID
        Me._innerUnitName = innerUnitName
        Me._inventoryUnitID = inventoryUnitID
        Me._inventoryUnitName = inventoryUnitName
        Me._purchasePrice = purchasePrice
        Me._purchaseQty = purchaseQty
        Me._taxableFlag = taxableFlag
        Me._minOrderQty = minOrderQty
        Me._maxOrderQty = maxOrderQty
        Me._restrictedOrder = restrictedOrder
        Me._introductionDate = introductionDate
        Me._discontinueDate = discontinueDate
        ' The three update flags can be supplied here, unlike in the reader constructor.
        Me._updateEntityItemPurchaseUnit = updateEntityItemPurchaseUnit
        Me._updateEntityItemStockTakeInner = updateEntityItemStockTakeInner
        Me._updateEntityItemPerformStockCount = updateEntityItemPerformStockCount
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="VendorItemSelector" /> class.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Delegates with closeAfterRead True, so the reader is closed once the first row is
        ' copied. A caller building several objects from one reader must use the two-argument
        ' overload with False instead.
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Copies columns from the reader's current row; the caller must already have advanced the
    ''' reader onto a row with Read.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        ' Each missing column falls back to the type's MinValue, matching the sentinels used by
        ' Empty.
        Me._vendorEntityItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "VendorEntityItemID", Int64.MinValue)
        Me._vendorItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "VendorItemID", Int64.MinValue)
        Me._itemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
        Me._itemGroupID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemGroupID", Int64.MinValue)
        Me._vendorID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "VendorID", Int64.MinValue)
        Me._entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        ' String columns default to Nothing on this path, whereas the dictionary constructor
        ' defaults them to String.Empty, so a missing VendorCode yields different values depending
        ' on the source.
        Me._vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        Me._vendorDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorDescription", Nothing)
        Me._purchaseUnitID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "PurchaseUnitID", Int16.MinValue)
        Me._purchaseUnitName = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnitName", Nothing)
        Me._innerUnitID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "InnerUnitID", Int16.MinValue)
        Me._innerUnit4ID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "InnerUnit4ID", Int16.MinValue)
        Me._innerUnitName = DataHelper.TryGetValueFromReader(Of String)(reader, "InnerUnitName", Nothing)
        Me._inventoryUnitID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "InventoryUnitID", Int16.MinValue)
        Me._inventoryUnitName = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnitName", Nothing)
        Me._purchasePrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PurchasePrice", Decimal.MinValue)
        Me._purchaseQty = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PurchaseQty", Decimal.MinValue)
        Me._taxableFlag = DataHelper.TryGetValueFromReader(Of Int32)(reader, "TaxableFlag", Int32.MinValue)
        Me._minOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MinOrderQty", Double.MinValue)
        Me._maxOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxOrderQty", Double.MinValue)
        ' A missing RestrictedOrder column yields False, which is indistinguishable from a stored
        ' False.
        Me._restrictedOrder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RestrictedOrder", False)
        ' A missing or empty date column leaves the Nullable without a value rather than using a
        ' DateTime sentinel.
        Me._introductionDate = DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "IntroductionDate", Nothing)
        Me._discontinueDate = DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "DiscontinueDate", Nothing)

        ' Closing here ends the reader for every later caller; with closeAfterRead False the
        ' caller keeps ownership and must close it.
        If closeAfterRead = True Then reader.Close()

    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="VendorItemSelector" /> class.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Reads by the same keys that Items writes, so a dictionary taken from another instance's
        ' Items carries every field across.
        Me._vendorEntityItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorEntityItemID", Int64.MinValue)
        Me._vendorItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorItemID", Int64.MinValue)
        Me._itemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
        Me._itemGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemGroupID", Int64.MinValue)
        Me._vendorID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorID", Int64.MinValue)
        Me._entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        ' A missing string key yields String.Empty here, which matches the strings set on Empty
        ' but differs from the reader constructor's Nothing.
        Me._vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        Me._vendorDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorDescription", String.Empty)
        Me._purchaseUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "PurchaseUnitID", Int16.MinValue)
        Me._purchaseUnitName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnitName", String.Empty)
        Me._innerUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "InnerUnitID", Int16.MinValue)
        Me._innerUnit4ID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "InnerUnit4ID", Int16.MinValue)
        Me._innerUnitName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InnerUnitName", String.Empty)
        Me._inventoryUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "InventoryUnitID", Int16.MinValue)
        Me._inventoryUnitName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnitName", String.Empty)
        Me._purchasePrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchasePrice", Decimal.MinValue)
        Me._purchaseQty = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseQty", Decimal.MinValue)
        Me._taxableFlag = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "TaxableFlag", Int32.MinValue)
        Me._minOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinOrderQty", Double.MinValue)
        Me._maxOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxOrderQty", Double.MinValue)
        Me._restrictedOrder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RestrictedOrder", False)
        ' Missing dates stay without a value, as in the reader constructor.
        Me._introductionDate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "IntroductionDate", Nothing)
        Me._discontinueDate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "DiscontinueDate", Nothing)
        ' Unlike the reader constructor, this path restores the three update flags, defaulting
        ' each to False.
        Me._updateEntityItemPurchaseUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemPurchaseUnit", False)
        Me._updateEntityItemStockTakeInner = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemStockTakeInner", False)
        Me._updateEntityItemPerformStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemPerformStockCount", False)

    End Sub

#End Region

#Region "Methods"


    ''' <summary>
    ''' Lazily built snapshot of all field values. It is Nothing after construction and after any
    ''' property change, and it is rebuilt on the next Items read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets the values of this instance keyed by column name.
    ''' </summary>
    ''' <returns>
    ''' 	A dictionary of the values of this instance.
    ''' </returns>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is rebuilt only when a setter or construction has left it Nothing;
            ' otherwise repeated reads return the same object without copying.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Values are boxed at build time, so the dictionary holds copies of numbers and
                ' dates taken at this moment; later setter calls discard it rather than update it.
                _items.Add("VendorEntityItemID", Me._vendorEntityItemID)
                _items.Add("VendorItemID", Me._vendorItemID)
                _items.Add("ItemID", Me._itemID)
                _items.Add("ItemGroupID", Me._itemGroupID)
                _items.Add("VendorID", Me._vendorID)
                _items.Add("EntityID", Me._entityID)
                _items.Add("VendorCode", Me._vendorCode)
                _items.Add("VendorDescription", Me._vendorDescription)
                _items.Add("PurchaseUnitID", Me._purchaseUnitID)
                _items.Add("PurchaseUnitName", Me._purchaseUnitName)
                _items.Add("InnerUnitID", Me._innerUnitID)
                _items.Add("InnerUnit4ID", Me._innerUnit4ID)
                _items.Add("InnerUnitName", Me._innerUnitName)
                _items.Add("InventoryUnitID", Me._inventoryUnitID)
                _items.Add("InventoryUnitName", Me._inventoryUnitName)
                _items.Add("PurchasePrice", Me._purchasePrice)
                _items.Add("PurchaseQty", Me._purchaseQty)
                _items.Add("TaxableFlag", Me._taxableFlag)
                _items.Add("MinOrderQty", Me._minOrderQty)
                _items.Add("MaxOrderQty", Me._maxOrderQty)
                _items.Add("RestrictedOrder", Me._restrictedOrder)
                ' A Nullable date without a value is stored as Nothing, while a set date is stored
                ' as a boxed DateTime.
                _items.Add("IntroductionDate", Me._introductionDate)
                _items.Add("DiscontinueDate", Me._discontinueDate)
                _items.Add("UpdateEntityItemPurchaseUnit", Me._updateEntityItemPurchaseUnit)
                _items.Add("UpdateEntityItemStockTakeInner", Me._updateEntityItemStockTakeInner)
                ' Lists all 26 properties, including the update flags, in the same order as
                ' PropertyInformation.
                _items.Add("UpdateEntityItemPerformStockCount", Me._updateEntityItemPerformStockCount)

            End If
            ' Returns the cached object itself, so an entry a caller adds or changes stays visible
            ' to later Items reads until a setter clears the cache.
            Return _items
        End Get
    End Property

#End Region

#Region "Static"

    ''' <summary>
    ''' Holds the single Empty instance shared by all callers once it is first created.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorItemSelector

    ''' <summary>
    ''' Gets the empty instance.
    ''' </summary>
    ''' <value>The empty instance.</value>
    Public Shared ReadOnly Property Empty() As VendorItemSelector
        Get
            ' Created on first access only; later reads return the same instance, so a change made
            ' through one reference is seen by every caller.
            If _empty Is Nothing Then
                _empty = New VendorItemSelector()

                ' Values are set through the properties, so each one that differs from the field
                ' default raises PropertyChanged on the new instance. For example, 0 to
                ' Int64.MinValue and Nothing to String.Empty raise events, while False to False
                ' and Nothing to Nothing do not.
                With _empty
                    .VendorEntityItemID = Int64.MinValue
                    .VendorItemID = Int64.MinValue
                    .ItemID = Int64.MinValue
                    .ItemGroupID = Int64.MinValue
                    .VendorID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    ' Strings become String.Empty here, the same fallback the dictionary
                    ' constructor uses.
                    .VendorCode = String.Empty
                    .VendorDescription = String.Empty
                    .PurchaseUnitID = Int16.MinValue
                    .PurchaseUnitName = String.Empty
                    .InnerUnitID = Int16.MinValue
                    .InnerUnit4ID = Int16.MinValue
                    .InnerUnitName = String.Empty
                    .InventoryUnitID = Int16.MinValue
                    .InventoryUnitName = String.Empty
                    .PurchasePrice = Decimal.MinValue
                    .PurchaseQty = Decimal.MinValue
                    .TaxableFlag = Int32.MinValue
                    ' Double.MinValue is used for both order limits, so Empty's minimum and
                    ' maximum are equal.
                    .MinOrderQty = Double.MinValue
                    .MaxOrderQty = Double.MinValue
                    .RestrictedOrder = False
                    ' Leaves the dates without a value, which the date setters treat as no change
                    ' from the default.
                    .IntroductionDate = Nothing
                    .DiscontinueDate = Nothing
                    .UpdateEntityItemPurchaseUnit = False
                    .UpdateEntityItemStockTakeInner = False
                    .UpdateEntityItemPerformStockCount = False

                End With

            End If
            ' Every caller receives this same object rather than a fresh copy.
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Gets the property information.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds a fresh collection on each call, so callers may change the result without
        ' affecting other callers.
        Dim properties As New PropertyInfoCollection()
        Dim selectorType As Type = GetType(VendorItemSelector)

        ' Type.GetProperty looks the property up by exact name and returns Nothing when none
        ' matches, so renaming a property without updating this string adds Nothing to the list.
        properties.Add(selectorType.GetProperty("VendorEntityItemID"))
        properties.Add(selectorType.GetProperty("VendorItemID"))
        properties.Add(selectorType.GetProperty("ItemID"))
        properties.Add(selectorType.GetProperty("ItemGroupID"))
        properties.Add(selectorType.GetProperty("VendorID"))
        properties.Add(selectorType.GetProperty("EntityID"))
        properties.Add(selectorType.GetProperty("VendorCode"))
        properties.Add(selectorType.GetProperty("VendorDescription"))
        properties.Add(selectorType.GetProperty("PurchaseUnitID"))
        properties.Add(selectorType.GetProperty("PurchaseUnitName"))
        properties.Add(selectorType.GetProperty("InnerUnitID"))
        properties.Add(selectorType.GetProperty("InnerUnit4ID"))
        properties.Add(selectorType.GetProperty("InnerUnitName"))
        properties.Add(selectorType.GetProperty("InventoryUnitID"))
        properties.Add(selectorType.GetProperty("InventoryUnitName"))
        properties.Add(selectorType.GetProperty("PurchasePrice"))
        properties.Add(selectorType.GetProperty("PurchaseQty"))
        properties.Add(selectorType.GetProperty("TaxableFlag"))
        properties.Add(selectorType.GetProperty("MinOrderQty"))
        properties.Add(selectorType.GetProperty("MaxOrderQty"))
        properties.Add(selectorType.GetProperty("RestrictedOrder"))
        properties.Add(selectorType.GetProperty("IntroductionDate"))
        properties.Add(selectorType.GetProperty("DiscontinueDate"))
        ' The three update flags are included here but left out of ReaderPropertyInformation.
        properties.Add(selectorType.GetProperty("UpdateEntityItemPurchaseUnit"))
        properties.Add(selectorType.GetProperty("UpdateEntityItemStockTakeInner"))
        properties.Add(selectorType.GetProperty("UpdateEntityItemPerformStockCount"))

        ' Holds 26 entries in the same order as the column names in Items.
        Return properties
    End Function

    ''' <summary>
    ''' Lists only the 23 properties that the reader constructor fills, leaving out the three update
    ''' flags.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim selectorType As Type = GetType(VendorItemSelector)

        properties.Add(selectorType.GetProperty("VendorEntityItemID"))
        properties.Add(selectorType.GetProperty("VendorItemID"))
        properties.Add(selectorType.GetProperty("ItemID"))
        properties.Add(selectorType.GetProperty("ItemGroupID"))
        properties.Add(selectorType.GetProperty("VendorID"))
        properties.Add(selectorType.GetProperty("EntityID"))
        properties.Add(selectorType.GetProperty("VendorCode"))
        properties.Add(selectorType.GetProperty("VendorDescription"))
        properties.Add(selectorType.GetProperty("PurchaseUnitID"))
        properties.Add(selectorType.GetProperty("PurchaseUnitName"))
        properties.Add(selectorType.GetProperty("InnerUnitID"))
        properties.Add(selectorType.GetProperty("InnerUnit4ID"))
        properties.Add(selectorType.GetProperty("InnerUnitName"))
        properties.Add(selectorType.GetProperty("InventoryUnitID"))
        properties.Add(selectorType.GetProperty("InventoryUnitName"))
        properties.Add(selectorType.GetProperty("PurchasePrice"))
        properties.Add(selectorType.GetProperty("PurchaseQty"))
        properties.Add(selectorType.GetProperty("TaxableFlag"))
        properties.Add(selectorType.GetProperty("MinOrderQty"))
        properties.Add(selectorType.GetProperty("MaxOrderQty"))
        properties.Add(selectorType.GetProperty("RestrictedOrder"))
        properties.Add(selectorType.GetProperty("IntroductionDate"))
        ' DiscontinueDate is the last column read from a data reader; the list stops here to match
        ' the reader constructor.
        properties.Add(selectorType.GetProperty("DiscontinueDate"))

        ' Returns a new collection on each call, like PropertyInformation.
        Return properties
    End Function

#End Region

End Class
