''' <summary>
''' Holds one inventory item's data as a serializable entity. It can be filled field by field, from
''' the current row of a data reader, or from a keyed dictionary, with sentinels such as
''' Long.MinValue, Decimal.MinValue, Integer.MinValue, Nothing or False standing in for data that
''' was not supplied. Each property setter writes its backing field only when the value really
''' changes, then discards the cached Items dictionary and raises OnPropertyChanged through the base
''' class. Items lazily rebuilds a name-to-value map from the current fields, so it always reflects
''' setter calls made before it is read. Empty hands out one shared instance carrying every
''' sentinel, and PropertyInformation lists the public properties by reflection in the same order
''' the constructors read their columns.
''' </summary>
<Serializable()> _
Public Class MobileInventoryItem
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Private Members "

    ''' <summary>
    ''' Every backing field carries this attribute so debugger windows show only the public
    ''' properties and not each value twice; the field and its property always hold the same value
    ''' because the property reads and writes this field directly.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _barcode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemClassID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnit As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnit As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnit As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnitCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _performStockTake As Integer = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemSalesCategoryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _subCategoryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stocktakeUnit1 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stocktakeUnit2 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stocktakeUnit4 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _stocktakeGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderCategoryID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countType As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countSpotCheck As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countDaily As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countWeekly As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countMonthly As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _countPeriodically As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _outerBarcode As String
    ''' <summary>
    ''' Backing store for the Empty property, shared by every caller; it stays Nothing until Empty
    ''' is first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileInventoryItem
    ''' <summary>
    ''' Cache of the name-to-value map returned by Items; every property setter sets it back to
    ''' Nothing after a real change, so the next read of Items rebuilds it from the current fields.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its declared initial value or the type default, which is 0 for the
    ''' numeric IDs, not the Long.MinValue sentinel that the other constructors and Empty use for
    ''' missing IDs.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the arguments straight to the backing fields without going through the setters, so
    ''' no OnPropertyChanged is raised and no argument is checked; Nothing passed for a string stays
    ''' Nothing.
    ''' </summary>
    Sub New(ByVal itemID As Long, _
            ByVal itemCode As String, _
            ByVal description As String, _
            ByVal barcode As String, _
            ByVal groupID As Long, _
            ByVal itemClassID As Long, _
            ByVal salesUnit As String, _
            ByVal purchaseUnit As String, _
            ByVal inventoryUnit As String, _
            ByVal inventoryUnitCost As Decimal, _
            ByVal performStockTake As Integer, _
            ByVal itemSalesCategoryID As Long, _
            ByVal subCategoryID As Long, _
            ByVal itemType As String, _
            ByVal stocktakeUnit1 As String, _
            ByVal stocktakeUnit2 As String, _
            ByVal stocktakeUnit4 As String, _
            ByVal stocktakeGroupID As Long, _
            ByVal orderCategoryID As Integer, _
            ByVal countType As Long, _
            ByVal countSpotCheck As Boolean, _
            ByVal countDaily As Boolean, _
            ByVal countWeekly As Boolean, _
            ByVal countMonthly As Boolean, _
            ByVal countPeriodically As Boolean, _
            ByVal outerBarcode As String)
        ' The base constructor runs first, so base-class state is in place before any field of
        ' this item is set.
        MyBase.New()
        _itemID = itemID
        _itemCode = itemCode
        _description = description
        _barcode = barcode
        _groupID = groupID
        _itemClassID = itemClassID
        _salesUnit = salesUnit
        _purchaseUnit = purchaseUnit
        _inventoryUnit = inventoryUnit
        _inventoryUnitCost = inventoryUnitCost
        _performStockTake = performStockTake
        _itemSalesCategoryID = itemSalesCategoryID
        _subCategoryID = subCategoryID
        _itemType = itemType
        _stocktakeUnit1 = stocktakeUnit1
        _stocktakeUnit2 = stocktakeUnit2
        _stocktakeUnit4 = stocktakeUnit4
        _stocktakeGroupID = stocktakeGroupID
        _orderCategoryID = orderCategoryID
        _countType = countType
        _countSpotCheck = countSpotCheck
        _countDaily = countDaily
        _countWeekly = countWeekly
        _countMonthly = countMonthly
        _countPeriodically = countPeriodically
        _outerBarcode = outerBarcode
    End Sub

    ''' <summary>
    ''' Convenience overload that closes the reader after taking one row; use the two-argument
    ''' overload with False when more rows must be read from the same reader.
    ''' </summary>
    Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read itself, so the caller must already have
    ''' advanced the reader onto a row; each column is fetched by name, with the third argument
    ''' passed as the fallback for that field.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        ' Numeric IDs fall back to Long.MinValue, matching Empty, so a caller can tell a missing
        ' ID from a real 0 by comparing with Long.MinValue.
        _itemID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
        ' The Of String form fixes the generic type explicitly, because a Nothing fallback gives
        ' the compiler no type to infer from; the numeric and Boolean calls infer it from their
        ' typed fallback instead.
        _itemCode = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _barcode = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Barcode", Nothing)
        _groupID = Common.Data.DataHelper.TryGetValueFromReader(reader, "GroupID", Long.MinValue)
        _itemClassID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemClassID", Long.MinValue)
        _salesUnit = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
        _purchaseUnit = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        _inventoryUnit = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        ' Decimal.MinValue marks a missing cost; any arithmetic over costs has to exclude it,
        ' since it is a large negative number rather than zero.
        _inventoryUnitCost = Common.Data.DataHelper.TryGetValueFromReader(reader, "InventoryUnitCost", Decimal.MinValue)
        ' The literal 0 is an Integer, so the inferred type matches the Integer field; a missing
        ' column leaves the same 0 the field is initialised with.
        _performStockTake = Common.Data.DataHelper.TryGetValueFromReader(reader, "PerformStockTake", 0)
        _itemSalesCategoryID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemSalesCategoryID", Long.MinValue)
        _subCategoryID = Common.Data.DataHelper.TryGetValueFromReader(reader, "SubCategoryID", Long.MinValue)
        _itemType = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemType", Nothing)
        _stocktakeUnit1 = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StocktakeUnit1", Nothing)
        _stocktakeUnit2 = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StocktakeUnit2", Nothing)
        _stocktakeUnit4 = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StocktakeUnit4", Nothing)
        _stocktakeGroupID = Common.Data.DataHelper.TryGetValueFromReader(reader, "StocktakeGroupID", Long.MinValue)
        ' OrderCategoryID is the one Integer ID, so its fallback is Integer.MinValue, not
        ' Long.MinValue, matching both its field type and the value Empty uses.
        _orderCategoryID = Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderCategoryID", Integer.MinValue)
        _countType = Common.Data.DataHelper.TryGetValueFromReader(reader, "CountType", Long.MinValue)
        ' The five Count flags all fall back to False, so a missing flag column reads the same as
        ' an explicit False.
        _countSpotCheck = Common.Data.DataHelper.TryGetValueFromReader(reader, "CountSpotCheck", False)
        _countDaily = Common.Data.DataHelper.TryGetValueFromReader(reader, "CountDaily", False)
        _countWeekly = Common.Data.DataHelper.TryGetValueFromReader(reader, "CountWeekly", False)
        _countMonthly = Common.Data.DataHelper.TryGetValueFromReader(reader, "CountMonthly", False)
        _countPeriodically = Common.Data.DataHelper.TryGetValueFromReader(reader, "CountPeriodically", False)
        _outerBarcode = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "OuterBarcode", Nothing)

        ' Closing here ends the reader for the caller too, so with True only this one row can ever
        ' be taken from it.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Takes values by the same key names the reader constructor uses as column names and Items
    ''' uses as keys, so a map produced by Items can be passed back in; unlike the reader path,
    ''' nothing is closed and no OnPropertyChanged is raised.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        _itemID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
        ' ItemCode, Description, Barcode, ItemType and OuterBarcode fall back to String.Empty on
        ' this path but to Nothing on the reader path, so the same missing column gives an empty
        ' string here and Nothing there.
        _itemCode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _barcode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Barcode", String.Empty)
        _groupID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "GroupID", Long.MinValue)
        _itemClassID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemClassID", Long.MinValue)
        ' The unit fields keep Nothing as their fallback on this path as well, so they are the
        ' string fields that read the same whichever constructor built the item.
        _salesUnit = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", Nothing)
        _purchaseUnit = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", Nothing)
        _inventoryUnit = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", Nothing)
        _inventoryUnitCost = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitCost", Decimal.MinValue)
        _performStockTake = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PerformStockTake", 0)
        _itemSalesCategoryID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemSalesCategoryID", Long.MinValue)
        _subCategoryID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SubCategoryID", Long.MinValue)
        _itemType = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemType", String.Empty)
        _stocktakeUnit1 = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit1", Nothing)
        _stocktakeUnit2 = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit2", Nothing)
        _stocktakeUnit4 = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StocktakeUnit4", Nothing)
        _stocktakeGroupID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StocktakeGroupID", Long.MinValue)
        _orderCategoryID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderCategoryID", Integer.MinValue)
        _countType = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CountType", Long.MinValue)
        _countSpotCheck = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CountSpotCheck", False)
        _countDaily = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CountDaily", False)
        _countWeekly = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CountWeekly", False)
        _countMonthly = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CountMonthly", False)
        _countPeriodically = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CountPeriodically", False)
        _outerBarcode = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OuterBarcode", String.Empty)
    End Sub
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' XmlIgnore keeps this computed map out of XML serialization, so only the individual
    ''' properties are written and read back.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The map is built only when the cache has been cleared, either on first read or after
            ' a setter changed a value; repeated reads with no changes in between return the same
            ' dictionary object.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                ' Value-type fields are boxed as they are added, so the map holds copies taken at
                ' build time; a setter call afterwards clears the cache rather than updating these
                ' entries.
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("Barcode", _barcode)
                _items.Add("GroupID", _groupID)
                _items.Add("ItemClassID", _itemClassID)
                _items.Add("SalesUnit", _salesUnit)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
                _items.Add("PerformStockTake", _performStockTake)
                _items.Add("ItemSalesCategoryID", _itemSalesCategoryID)
                _items.Add("SubCategoryID", _subCategoryID)
                _items.Add("ItemType", _itemType)
                _items.Add("StocktakeUnit1", _stocktakeUnit1)
                _items.Add("StocktakeUnit2", _stocktakeUnit2)
                _items.Add("StocktakeUnit4", _stocktakeUnit4)
                _items.Add("StocktakeGroupID", _stocktakeGroupID)
                _items.Add("OrderCategoryID", _orderCategoryID)
                _items.Add("CountType", _countType)
                _items.Add("CountSpotCheck", _countSpotCheck)
                _items.Add("CountDaily", _countDaily)
                _items.Add("CountWeekly", _countWeekly)
                _items.Add("CountMonthly", _countMonthly)
                _items.Add("CountPeriodically", _countPeriodically)
                _items.Add("OuterBarcode", _outerBarcode)
            End If
            ' Returns the cached dictionary itself, so entries a caller adds or changes in it
            ' remain visible to later readers until the next real property change clears the
            ' cache.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates one shared instance on first read and returns that same object every time
    ''' after, so setting a property on the returned item changes what every later caller of Empty
    ''' sees.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MobileInventoryItem
        Get
            If _empty Is Nothing Then
                ' Built with the parameterless constructor and then filled through the property
                ' setters, so OnPropertyChanged is raised on this new instance for each property
                ' whose value differs from its constructed default.
                Dim emptyInstance As New MobileInventoryItem
                With emptyInstance
                    ' For example, ItemID starts at 0, so setting Long.MinValue is a real change
                    ' that is stored and raises OnPropertyChanged; SalesUnit already holds
                    ' Nothing, so setting Nothing changes nothing and raises no event.
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .Barcode = String.Empty
                    .GroupID = Long.MinValue
                    .ItemClassID = Long.MinValue
                    .SalesUnit = Nothing
                    .PurchaseUnit = Nothing
                    .InventoryUnit = Nothing
                    .InventoryUnitCost = Decimal.MinValue
                    .PerformStockTake = 0
                    .ItemSalesCategoryID = Long.MinValue
                    .SubCategoryID = Long.MinValue
                    .ItemType = String.Empty
                    .StocktakeUnit1 = Nothing
                    .StocktakeUnit2 = Nothing
                    .StocktakeUnit4 = Nothing
                    .StocktakeGroupID = Long.MinValue
                    .OrderCategoryID = Integer.MinValue
                    .CountType = Long.MinValue
                    .CountSpotCheck = False
                    .CountDaily = False
                    .CountWeekly = False
                    .CountMonthly = False
                    .CountPeriodically = False
                    .OuterBarcode = String.Empty
                End With
                ' The field is assigned only after every property has been set, so the instance
                ' stored in _empty is fully populated when it is saved.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    'Primary key property
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal Value As Long)
            ' AndAlso binds tighter than OrElse, so this reads as three alternatives. Boxing a
            ' Long with CObj never produces Nothing, so the first and third alternatives are
            ' always False and only the middle test, Not Equals, decides: setting 5 over 5 does
            ' nothing, while 5 over 7 stores it.
            If CObj(_itemID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _itemID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing Then
                _itemID = Value
                ' Clearing the cache makes the next read of Items rebuild its map, so it reports
                ' the new value instead of the one current when it was last built.
                _items = Nothing
                ' The event is raised only after the field is written and the cache is cleared, so
                ' a handler that reads this property or Items already sees the new value.
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            ' For strings all three alternatives matter: Nothing to "A1" passes the first, "A1" to
            ' Nothing passes the third, and "A1" to "a1" passes the second because String.Equals
            ' is ordinal and case-sensitive. The middle test calls Equals only once Value is known
            ' to be non-Nothing, and by then the first alternative has already handled a Nothing
            ' field, so Equals is never called on Nothing.
            If _itemCode Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _itemCode.Equals(Value) OrElse _
               Value Is Nothing AndAlso _itemCode IsNot Nothing Then
                _itemCode = Value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            If _description Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _description.Equals(Value) OrElse _
               Value Is Nothing AndAlso _description IsNot Nothing Then
                _description = Value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property Barcode() As String
        Get
            Return _barcode
        End Get
        Set(ByVal Value As String)
            If _barcode Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _barcode.Equals(Value) OrElse _
               Value Is Nothing AndAlso _barcode IsNot Nothing Then
                _barcode = Value
                _items = Nothing
                OnPropertyChanged("Barcode")
            End If
        End Set
    End Property

    Public Overridable Property GroupID() As Long
        Get
            Return _groupID
        End Get
        Set(ByVal Value As Long)
            ' Same pattern as ItemID: for a Long only the Not Equals test can be true, so
            ' assigning the current GroupID again stores nothing, keeps the cached Items map and
            ' raises no event.
            If CObj(_groupID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _groupID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_groupID) IsNot Nothing Then
                _groupID = Value
                _items = Nothing
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property

    Public Overridable Property ItemClassID() As Long
        Get
            Return _itemClassID
        End Get
        Set(ByVal Value As Long)
            If CObj(_itemClassID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _itemClassID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_itemClassID) IsNot Nothing Then
                _itemClassID = Value
                _items = Nothing
                OnPropertyChanged("ItemClassID")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnit() As String
        Get
            Return _salesUnit
        End Get
        Set(ByVal Value As String)
            If _salesUnit Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _salesUnit.Equals(Value) OrElse _
               Value Is Nothing AndAlso _salesUnit IsNot Nothing Then
                _salesUnit = Value
                _items = Nothing
                OnPropertyChanged("SalesUnit")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal Value As String)
            If _purchaseUnit Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _purchaseUnit.Equals(Value) OrElse _
               Value Is Nothing AndAlso _purchaseUnit IsNot Nothing Then
                _purchaseUnit = Value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal Value As String)
            If _inventoryUnit Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _inventoryUnit.Equals(Value) OrElse _
               Value Is Nothing AndAlso _inventoryUnit IsNot Nothing Then
                _inventoryUnit = Value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal.Equals compares numeric value, not scale, so setting 1.50 over a stored 1.5
            ' counts as no change and leaves the stored 1.5 in place.
            If CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing Then
                _inventoryUnitCost = Value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

    Public Overridable Property PerformStockTake() As Integer
        Get
            Return _performStockTake
        End Get
        Set(ByVal Value As Integer)
            ' PerformStockTake is an Integer rather than a Boolean, so any integer value is
            ' accepted as it stands; a change is detected only by Not Equals, for example moving
            ' from 0 to 1.
            If CObj(_performStockTake) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _performStockTake.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_performStockTake) IsNot Nothing Then
                _performStockTake = Value
                _items = Nothing
                OnPropertyChanged("PerformStockTake")
            End If
        End Set
    End Property

    Public Overridable Property ItemSalesCategoryID() As Long
        Get
            Return _itemSalesCategoryID
        End Get
        Set(ByVal Value As Long)
            If CObj(_itemSalesCategoryID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _itemSalesCategoryID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_itemSalesCategoryID) IsNot Nothing Then
                _itemSalesCategoryID = Value
                _items = Nothing
                OnPropertyChanged("ItemSalesCategoryID")
            End If
        End Set
    End Property

    Public Overridable Property SubCategoryID() As Long
        Get
            Return _subCategoryID
        End Get
        Set(ByVal Value As Long)
            If CObj(_subCategoryID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _subCategoryID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_subCategoryID) IsNot Nothing Then
                _subCategoryID = Value
                _items = Nothing
                OnPropertyChanged("SubCategoryID")
            End If
        End Set
    End Property

    Public Overridable Property ItemType() As String
        Get
            Return _itemType
        End Get
        Set(ByVal Value As String)
            ' ItemType is compared with ordinal String.Equals, so "A" and "a" count as different
            ' values and the second assignment is stored and raises OnPropertyChanged.
            If _itemType Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _itemType.Equals(Value) OrElse _
               Value Is Nothing AndAlso _itemType IsNot Nothing Then
                _itemType = Value
                _items = Nothing
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    Public Overridable Property StocktakeUnit1() As String
        Get
            Return _stocktakeUnit1
        End Get
        Set(ByVal Value As String)
            ' StocktakeUnit1, StocktakeUnit2 and StocktakeUnit4 are separate fields, each with its
            ' own change test and event; setting one never touches the others.
            If _stocktakeUnit1 Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _stocktakeUnit1.Equals(Value) OrElse _
               Value Is Nothing AndAlso _stocktakeUnit1 IsNot Nothing Then
                _stocktakeUnit1 = Value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit1")
            End If
        End Set
    End Property

    Public Overridable Property StocktakeUnit2() As String
        Get
            Return _stocktakeUnit2
        End Get
        Set(ByVal Value As String)
            If _stocktakeUnit2 Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _stocktakeUnit2.Equals(Value) OrElse _
               Value Is Nothing AndAlso _stocktakeUnit2 IsNot Nothing Then
                _stocktakeUnit2 = Value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit2")
            End If
        End Set
    End Property

    Public Overridable Property StocktakeUnit4() As String
        Get
            Return _stocktakeUnit4
        End Get
        Set(ByVal Value As String)
            If _stocktakeUnit4 Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _stocktakeUnit4.Equals(Value) OrElse _
               Value Is Nothing AndAlso _stocktakeUnit4 IsNot Nothing Then
                _stocktakeUnit4 = Value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit4")
            End If
        End Set
    End Property

    Public Overridable Property StocktakeGroupID() As Long
        Get
            Return _stocktakeGroupID
        End Get
        Set(ByVal Value As Long)
            If CObj(_stocktakeGroupID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _stocktakeGroupID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_stocktakeGroupID) IsNot Nothing Then
                _stocktakeGroupID = Value
                _items = Nothing
                OnPropertyChanged("StocktakeGroupID")
            End If
        End Set
    End Property

    Public Overridable Property OrderCategoryID() As Integer
        Get
            Return _orderCategoryID
        End Get
        Set(ByVal Value As Integer)
            ' OrderCategoryID follows the same change test as the Long IDs, but its missing-value
            ' sentinel is Integer.MinValue, so a comparison with Long.MinValue never matches it.
            If CObj(_orderCategoryID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _orderCategoryID.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_orderCategoryID) IsNot Nothing Then
                _orderCategoryID = Value
                _items = Nothing
                OnPropertyChanged("OrderCategoryID")
            End If
        End Set
    End Property

    Public Overridable Property CountType() As Long
        Get
            Return _countType
        End Get
        Set(ByVal Value As Long)
            If CObj(_countType) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _countType.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_countType) IsNot Nothing Then
                _countType = Value
                _items = Nothing
                OnPropertyChanged("CountType")
            End If
        End Set
    End Property

    Public Overridable Property CountSpotCheck() As Boolean
        Get
            Return _countSpotCheck
        End Get
        Set(ByVal Value As Boolean)
            ' For Booleans the boxed values are never Nothing either, so only a switch between
            ' True and False counts as a change, clears the Items cache and raises the event.
            If CObj(_countSpotCheck) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _countSpotCheck.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_countSpotCheck) IsNot Nothing Then
                _countSpotCheck = Value
                _items = Nothing
                OnPropertyChanged("CountSpotCheck")
            End If
        End Set
    End Property

    Public Overridable Property CountDaily() As Boolean
        Get
            Return _countDaily
        End Get
        Set(ByVal Value As Boolean)
            If CObj(_countDaily) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _countDaily.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_countDaily) IsNot Nothing Then
                _countDaily = Value
                _items = Nothing
                OnPropertyChanged("CountDaily")
            End If
        End Set
    End Property

    Public Overridable Property CountWeekly() As Boolean
        Get
            Return _countWeekly
        End Get
        Set(ByVal Value As Boolean)
            If CObj(_countWeekly) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _countWeekly.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_countWeekly) IsNot Nothing Then
                _countWeekly = Value
                _items = Nothing
                OnPropertyChanged("CountWeekly")
            End If
        End Set
    End Property

    Public Overridable Property CountMonthly() As Boolean
        Get
            Return _countMonthly
        End Get
        Set(ByVal Value As Boolean)
            If CObj(_countMonthly) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _countMonthly.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_countMonthly) IsNot Nothing Then
                _countMonthly = Value
                _items = Nothing
                OnPropertyChanged("CountMonthly")
            End If
        End Set
    End Property

    Public Overridable Property CountPeriodically() As Boolean
        Get
            Return _countPeriodically
        End Get
        Set(ByVal Value As Boolean)
            If CObj(_countPeriodically) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
               CObj(Value) IsNot Nothing AndAlso Not _countPeriodically.Equals(Value) OrElse _
               CObj(Value) Is Nothing AndAlso CObj(_countPeriodically) IsNot Nothing Then
                _countPeriodically = Value
                _items = Nothing
                OnPropertyChanged("CountPeriodically")
            End If
        End Set
    End Property

    Public Overridable Property OuterBarcode() As String
        Get
            Return _outerBarcode
        End Get
        Set(ByVal Value As String)
            ' The same rules as the other string properties apply, so OuterBarcode can be set back
            ' to Nothing and that counts as a change whenever a value was held.
            If _outerBarcode Is Nothing AndAlso Value IsNot Nothing OrElse _
               Value IsNot Nothing AndAlso Not _outerBarcode.Equals(Value) OrElse _
               Value Is Nothing AndAlso _outerBarcode IsNot Nothing Then
                _outerBarcode = Value
                _items = Nothing
                OnPropertyChanged("OuterBarcode")
            End If
        End Set
    End Property
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Shadows hides any base-class member named PropertyInformation, so calling it through this
    ''' type returns this list. A new collection is built by reflection on every call, in the same
    ''' order the constructors read their columns.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim oProperties As New RENVATEC.Utilities.PropertyInfoCollection
        ' GetType gives the declared type, so the list describes MobileInventoryItem even if a
        ' derived type calls this method.
        Dim oType As Type = GetType(MobileInventoryItem)

        'Add properties
        oProperties.Add(oType.GetProperty("ItemID")) 'Long
        ' GetProperty looks up by exact name and returns Nothing when no public property has that
        ' name, so each string here must be kept identical to its property name whenever one is
        ' renamed.
        oProperties.Add(oType.GetProperty("ItemCode")) 'String
        oProperties.Add(oType.GetProperty("Description")) 'String
        oProperties.Add(oType.GetProperty("Barcode")) 'String
        oProperties.Add(oType.GetProperty("GroupID")) 'Long
        oProperties.Add(oType.GetProperty("ItemClassID")) 'Long
        oProperties.Add(oType.GetProperty("SalesUnit")) 'String
        oProperties.Add(oType.GetProperty("PurchaseUnit")) 'String
        oProperties.Add(oType.GetProperty("InventoryUnit")) 'String
        oProperties.Add(oType.GetProperty("InventoryUnitCost")) 'Decimal
        oProperties.Add(oType.GetProperty("PerformStockTake")) 'Integer
        oProperties.Add(oType.GetProperty("ItemSalesCategoryID")) 'Long
        oProperties.Add(oType.GetProperty("SubCategoryID")) 'Long
        oProperties.Add(oType.GetProperty("ItemType")) 'String
        oProperties.Add(oType.GetProperty("StocktakeUnit1")) 'String
        oProperties.Add(oType.GetProperty("StocktakeUnit2")) 'String
        oProperties.Add(oType.GetProperty("StocktakeUnit4")) 'String
        oProperties.Add(oType.GetProperty("StocktakeGroupID")) 'Long
        oProperties.Add(oType.GetProperty("OrderCategoryID")) 'Integer
        oProperties.Add(oType.GetProperty("CountType")) 'Long
        oProperties.Add(oType.GetProperty("CountSpotCheck")) 'Boolean
        oProperties.Add(oType.GetProperty("CountDaily")) 'Boolean
        oProperties.Add(oType.GetProperty("CountWeekly")) 'Boolean
        oProperties.Add(oType.GetProperty("CountMonthly")) 'Boolean
        oProperties.Add(oType.GetProperty("CountPeriodically")) 'Boolean
        oProperties.Add(oType.GetProperty("OuterBarcode")) 'String

        ' The caller receives its own new collection, so changes it makes do not affect later
        ' calls.
        Return oProperties
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, which holds because every column read by the
    ''' reader constructor has the same name as its property.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
