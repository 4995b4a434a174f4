''' <summary>
''' Holds one stock-adjustment record as a flat set of typed fields, each exposed through a
''' property. Every setter stores a value only when it differs from the current one, then drops the
''' cached `Items` dictionary and raises `OnPropertyChanged` with the property's name. A record can
''' be filled four ways: field by field through the large constructor, from the current row of an
''' `IDataReader`, from an `IDictionary`, or as the shared `Empty` sentinel. Each way fills missing
''' values with `MinValue` numbers, `DATETIME_NULL` dates, and either `Nothing` or `String.Empty`
''' for strings. `Items` and `PropertyInformation` list the same thirty names in the same order, for
''' generic code in the base class and helpers.
''' </summary>
<Serializable()> _
Public Class TransactionStockAdjust
    Inherits Brinofen.Common.Domain.EntityBase
    
    #Region "TransactionStockAdjust Private Fields"
    
    ''' <summary>
    ''' Every backing field carries `DebuggerBrowsableState.Never`, so the debugger shows only the
    ''' properties. This ID and the other `Int64` fields hold `Int64.MinValue` as their "no value"
    ''' marker when built by the reader or dictionary constructors or by `Empty`. A plain `New()`
    ''' leaves them at 0.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionStockAdjustID As System.Int64
    
    ''' <summary>
    ''' String fields differ by construction path. The reader constructor leaves a missing string as
    ''' `Nothing`, while the dictionary constructor and `Empty` use `String.Empty`. Code that tests
    ''' for "no group" has to handle both.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemGroup As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityID As System.Int64
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemID As System.Int64
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemCode As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _description As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockAdjustType As System.String
    
    ''' <summary>
    ''' Stored as `Decimal`, kept apart from the `Double` quantity below. A missing amount is
    ''' `Decimal.MinValue`, not 0, so sums over records must skip that marker first.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockAdjust_amt As System.Decimal
    
    ''' <summary>
    ''' The quantity is a `Double`, while the amount above is a `Decimal`. A missing quantity
    ''' becomes `Double.MinValue`, a very large negative number that will swamp any total it enters.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockAdjust_qty As System.Double
    
    ''' <summary>
    ''' The `DateTime` fields use `RENVATEC.Utilities.MxConstants.DATETIME_NULL` as their "no value"
    ''' marker in every path except `New()`, which leaves `DateTime`'s default.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockAdjustDate As System.DateTime
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _applyDate As System.DateTime
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _clerkID As System.Int64
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _clerkName As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _createDate As System.DateTime
    
    ''' <summary>
    ''' `StockOnHand1` to `StockOnHand4` are four independent slots. The code ties each one to
    ''' `StockUnit1` to `StockUnit4` only by the shared number in the name and the matching order in
    ''' `Items`.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockOnHand1 As System.Double
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockOnHand2 As System.Double
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockOnHand3 As System.Double
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockOnHand4 As System.Double
    
    ''' <summary>
    ''' The unit strings follow the same `Nothing` / `String.Empty` split as the other strings,
    ''' depending on whether the reader or the dictionary filled them.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockUnit1 As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockUnit2 As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockUnit3 As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _stockUnit4 As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _reason As System.String
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesItemID As System.Int64
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _businessDay As System.DateTime
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionWasteID As System.Int64
    
    ''' <summary>
    ''' `FoodCost` and `PaperCost` are separate `Decimal` values. Neither is derived from
    ''' `StockAdjust_amt` anywhere in this class. Each is set and read on its own.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _foodCost As System.Decimal
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _paperCost As System.Decimal
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemSubGroupId As System.Int64
    
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemSubGroup As System.String
    
    ''' <summary>
    ''' Backs the shared `Empty` property. It is `Shared`, so one instance serves every caller in
    ''' the AppDomain once built.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionStockAdjust
    
    #End Region
    
    ''' <summary>
    ''' A lazily built name-to-value snapshot of all fields, returned by `Items`. Every setter sets
    ''' it to `Nothing` when a value really changes, so the next read of `Items` rebuilds it. The
    ''' class is `&lt;Serializable()&gt;` and this field has no `NonSerialized` mark, so a built
    ''' snapshot is carried along by binary serialization.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    
    #Region "TransactionStockAdjust Public Properties"
    
    ''' <summary>
    ''' `Overridable`, so a subclass may replace the getter or setter. A subclass that overrides the
    ''' setter must still clear `_items` and raise the change event, or `Items` and listeners go
    ''' stale.
    ''' </summary>
    Public Overridable Property TransactionStockAdjustID() As Int64
        Get
            Return _transactionStockAdjustID
        End Get
        Set
            ' `CObj` boxes the `Int64` values, and a boxed value is never `Nothing`, so only the
            ' middle clause can be true here. In effect the test is `Not
            ' _transactionStockAdjustID.Equals(value)`. Example: the field is 5 and 5 is assigned,
            ' so nothing happens. If 6 is assigned, the field is stored, the cache is dropped and
            ' the event fires.
            If ((Nothing Is CObj(_transactionStockAdjustID) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _transactionStockAdjustID.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_transactionStockAdjustID))))) Then
                _transactionStockAdjustID = value
                ' The name passed here must match the property name exactly, including case
                ' and underscores, or listeners keyed on the name will not match it.
                ' The cache is cleared before the event is raised. A handler that
                ' reads Items during the event therefore gets the new value.
                _items = Nothing
                OnPropertyChanged("TransactionStockAdjustID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Each string property follows the same pattern: store only on a real change, drop the `Items`
    ''' cache, then raise `OnPropertyChanged` with the exact property name.
    ''' </summary>
    Public Overridable Property ItemGroup() As String
        Get
            Return _itemGroup
        End Get
        Set
            ' All three clauses matter for strings. `Nothing` to `"A"` fires through the first,
            ' `"A"` to `"a"` fires through the second because `String.Equals` is ordinal and
            ' case-sensitive, and `"A"` to `Nothing` fires through the third. `Nothing` to `""`
            ' also counts as a change, so an object read through the reader constructor raises
            ' events when `String.Empty` is assigned.
            If ((Nothing Is _itemGroup AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _itemGroup.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _itemGroup)))) Then
                _itemGroup = value
                ' The cache is dropped before the event is raised. A handler reading `Items`
                ' therefore sees the new value, the same ordering as the ID setter above.
                _items = Nothing
                ' The string must equal the property name exactly, or name-matching listeners miss
                ' the change.
                OnPropertyChanged("ItemGroup")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' An `Int64` property: the boxed-null clauses in its test are always false, so only `Equals`
    ''' decides whether the value is stored.
    ''' </summary>
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set
            If ((Nothing Is CObj(_entityID) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _entityID.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_entityID))))) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same value-type pattern as `EntityID`: assigning the current number does nothing, and any
    ''' other number is stored and announced.
    ''' </summary>
    Public Overridable Property ItemID() As Int64
        Get
            Return _itemID
        End Get
        Set
            If ((Nothing Is CObj(_itemID) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _itemID.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_itemID))))) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern as `ItemGroup`. A change that only alters case counts as a change and
    ''' raises the event.
    ''' </summary>
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set
            If ((Nothing Is _itemCode AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _itemCode.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _itemCode)))) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern. Assigning `String.Empty` over `Nothing` stores it and raises
    ''' `"Description"`.
    ''' </summary>
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set
            If ((Nothing Is _description AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _description.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _description)))) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern, with ordinal comparison. The class itself gives no meaning to the
    ''' value, stores any string, and checks it against no list.
    ''' </summary>
    Public Overridable Property StockAdjustType() As String
        Get
            Return _stockAdjustType
        End Get
        Set
            If ((Nothing Is _stockAdjustType AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _stockAdjustType.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _stockAdjustType)))) Then
                _stockAdjustType = value
                _items = Nothing
                OnPropertyChanged("StockAdjustType")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `Decimal.Equals` compares numeric value and ignores scale. Example: the field holds `1.0D`
    ''' and `1.00D` is assigned. `Equals` returns True, so the field keeps `1.0` with scale 1, and
    ''' no event fires. A new scale alone never reaches the field through this setter.
    ''' </summary>
    Public Overridable Property StockAdjust_amt() As System.Decimal
        Get
            Return _stockAdjust_amt
        End Get
        Set
            ' As with the `Int64` fields, the boxed-null checks are always false for a `Decimal`,
            ' so this reduces to a value comparison.
            If ((Nothing Is CObj(_stockAdjust_amt) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _stockAdjust_amt.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_stockAdjust_amt))))) Then
                _stockAdjust_amt = value
                _items = Nothing
                OnPropertyChanged("StockAdjust_amt")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `Double.Equals` treats `NaN` as equal to `NaN`, and 0.0 as equal to -0.0. So assigning `NaN`
    ''' over `NaN`, or -0.0 over 0.0, leaves the field untouched and raises nothing. Any other
    ''' change in the bit value, even a tiny rounding difference, is stored and announced.
    ''' </summary>
    Public Overridable Property StockAdjust_qty() As System.Double
        Get
            Return _stockAdjust_qty
        End Get
        Set
            If ((Nothing Is CObj(_stockAdjust_qty) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _stockAdjust_qty.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_stockAdjust_qty))))) Then
                _stockAdjust_qty = value
                _items = Nothing
                OnPropertyChanged("StockAdjust_qty")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `DateTime.Equals` compares only ticks and ignores `Kind`. Example: the field holds 10:00 as
    ''' `Unspecified` and the same 10:00 as `Utc` is assigned. `Equals` returns True, so the `Kind`
    ''' stays `Unspecified` and no event fires.
    ''' </summary>
    Public Overridable Property StockAdjustDate() As System.DateTime
        Get
            Return _stockAdjustDate
        End Get
        Set
            If ((Nothing Is CObj(_stockAdjustDate) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _stockAdjustDate.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_stockAdjustDate))))) Then
                _stockAdjustDate = value
                _items = Nothing
                OnPropertyChanged("StockAdjustDate")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same `DateTime` rule as `StockAdjustDate`: same ticks with a different `Kind` is not a
    ''' change.
    ''' </summary>
    Public Overridable Property ApplyDate() As System.DateTime
        Get
            Return _applyDate
        End Get
        Set
            If ((Nothing Is CObj(_applyDate) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _applyDate.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_applyDate))))) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `Int64` pattern. `Int64.MinValue` is a legal assignment and is the "no clerk" marker used by
    ''' `Empty` and the loaders.
    ''' </summary>
    Public Overridable Property ClerkID() As Int64
        Get
            Return _clerkID
        End Get
        Set
            If ((Nothing Is CObj(_clerkID) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _clerkID.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_clerkID))))) Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern. The name is stored on its own, and nothing checks it against `ClerkID`.
    ''' </summary>
    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set
            If ((Nothing Is _clerkName AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _clerkName.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _clerkName)))) Then
                _clerkName = value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same `DateTime` rule: only a change in ticks is stored and announced.
    ''' </summary>
    Public Overridable Property CreateDate() As System.DateTime
        Get
            Return _createDate
        End Get
        Set
            If ((Nothing Is CObj(_createDate) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _createDate.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_createDate))))) Then
                _createDate = value
                _items = Nothing
                OnPropertyChanged("CreateDate")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `Double` pattern, with the `NaN` and signed-zero equality described at `StockAdjust_qty`.
    ''' </summary>
    Public Overridable Property StockOnHand1() As System.Double
        Get
            Return _stockOnHand1
        End Get
        Set
            If ((Nothing Is CObj(_stockOnHand1) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _stockOnHand1.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_stockOnHand1))))) Then
                _stockOnHand1 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand1")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same `Double` pattern as `StockOnHand1`.
    ''' </summary>
    Public Overridable Property StockOnHand2() As System.Double
        Get
            Return _stockOnHand2
        End Get
        Set
            If ((Nothing Is CObj(_stockOnHand2) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _stockOnHand2.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_stockOnHand2))))) Then
                _stockOnHand2 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same `Double` pattern as `StockOnHand1`.
    ''' </summary>
    Public Overridable Property StockOnHand3() As System.Double
        Get
            Return _stockOnHand3
        End Get
        Set
            If ((Nothing Is CObj(_stockOnHand3) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _stockOnHand3.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_stockOnHand3))))) Then
                _stockOnHand3 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand3")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same `Double` pattern as `StockOnHand1`.
    ''' </summary>
    Public Overridable Property StockOnHand4() As System.Double
        Get
            Return _stockOnHand4
        End Get
        Set
            If ((Nothing Is CObj(_stockOnHand4) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _stockOnHand4.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_stockOnHand4))))) Then
                _stockOnHand4 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand4")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern as the other text fields: ordinal, case-sensitive change detection.
    ''' </summary>
    Public Overridable Property StockUnit1() As String
        Get
            Return _stockUnit1
        End Get
        Set
            If ((Nothing Is _stockUnit1 AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _stockUnit1.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _stockUnit1)))) Then
                _stockUnit1 = value
                _items = Nothing
                OnPropertyChanged("StockUnit1")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern as `StockUnit1`.
    ''' </summary>
    Public Overridable Property StockUnit2() As String
        Get
            Return _stockUnit2
        End Get
        Set
            If ((Nothing Is _stockUnit2 AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _stockUnit2.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _stockUnit2)))) Then
                _stockUnit2 = value
                _items = Nothing
                OnPropertyChanged("StockUnit2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern as `StockUnit1`.
    ''' </summary>
    Public Overridable Property StockUnit3() As String
        Get
            Return _stockUnit3
        End Get
        Set
            If ((Nothing Is _stockUnit3 AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _stockUnit3.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _stockUnit3)))) Then
                _stockUnit3 = value
                _items = Nothing
                OnPropertyChanged("StockUnit3")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern as `StockUnit1`.
    ''' </summary>
    Public Overridable Property StockUnit4() As String
        Get
            Return _stockUnit4
        End Get
        Set
            If ((Nothing Is _stockUnit4 AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _stockUnit4.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _stockUnit4)))) Then
                _stockUnit4 = value
                _items = Nothing
                OnPropertyChanged("StockUnit4")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same string pattern. Free text, stored as given, with no length or content check in this
    ''' class.
    ''' </summary>
    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set
            If ((Nothing Is _reason AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _reason.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _reason)))) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `Int64` pattern. `Int64.MinValue` marks "no sales item" in the loaders and `Empty`.
    ''' </summary>
    Public Overridable Property SalesItemID() As Int64
        Get
            Return _salesItemID
        End Get
        Set
            If ((Nothing Is CObj(_salesItemID) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _salesItemID.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_salesItemID))))) Then
                _salesItemID = value
                _items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same `DateTime` rule: ticks decide, `Kind` does not.
    ''' </summary>
    Public Overridable Property BusinessDay() As System.DateTime
        Get
            Return _businessDay
        End Get
        Set
            If ((Nothing Is CObj(_businessDay) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _businessDay.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_businessDay))))) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `Int64` pattern. `Int64.MinValue` marks "no waste transaction" in the loaders and `Empty`.
    ''' </summary>
    Public Overridable Property TransactionWasteID() As Int64
        Get
            Return _transactionWasteID
        End Get
        Set
            If ((Nothing Is CObj(_transactionWasteID) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _transactionWasteID.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_transactionWasteID))))) Then
                _transactionWasteID = value
                _items = Nothing
                OnPropertyChanged("TransactionWasteID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `Decimal` pattern: a change only in scale, such as `2.5` to `2.50`, is not stored.
    ''' </summary>
    Public Overridable Property FoodCost() As System.Decimal
        Get
            Return _foodCost
        End Get
        Set
            If ((Nothing Is CObj(_foodCost) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _foodCost.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_foodCost))))) Then
                _foodCost = value
                _items = Nothing
                OnPropertyChanged("FoodCost")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same `Decimal` scale-insensitive comparison as `FoodCost`.
    ''' </summary>
    Public Overridable Property PaperCost() As System.Decimal
        Get
            Return _paperCost
        End Get
        Set
            If ((Nothing Is CObj(_paperCost) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _paperCost.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_paperCost))))) Then
                _paperCost = value
                _items = Nothing
                OnPropertyChanged("PaperCost")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' `Int64` pattern. Note the mixed-case `Id` in the name: the event, `Items` key and reflection
    ''' lookup all use this exact spelling.
    ''' </summary>
    Public Overridable Property ItemSubGroupId() As Int64
        Get
            Return _itemSubGroupId
        End Get
        Set
            If ((Nothing Is CObj(_itemSubGroupId) AndAlso Not (Nothing Is CObj(value))) OrElse ((Not (Nothing Is CObj(value)) AndAlso (Not _itemSubGroupId.Equals(value))) OrElse ((Nothing Is CObj(value)) AndAlso Not (Nothing Is CObj(_itemSubGroupId))))) Then
                _itemSubGroupId = value
                _items = Nothing
                OnPropertyChanged("ItemSubGroupId")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Last string property. Its name appears again as a key in `Items`, in `PropertyInformation`
    ''' and in both loaders, so a rename must touch all four places.
    ''' </summary>
    Public Overridable Property ItemSubGroup() As String
        Get
            Return _itemSubGroup
        End Get
        Set
            If ((Nothing Is _itemSubGroup AndAlso Not (Nothing Is value)) OrElse ((Not (Nothing Is value) AndAlso (Not _itemSubGroup.Equals(value))) OrElse ((Nothing Is value) AndAlso Not (Nothing Is _itemSubGroup)))) Then
                _itemSubGroup = value
                _items = Nothing
                OnPropertyChanged("ItemSubGroup")
            End If
        End Set
    End Property
    
    #End Region
    
    #Region "TransactionStockAdjust Constructors"
    
    ''' <summary>
    ''' Leaves every field at its CLR default (0, `Nothing`, `DateTime`'s default), not at the
    ''' `MinValue` / `DATETIME_NULL` markers. A `New()` object is therefore not equal
    ''' field-for-field to `Empty`.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Writes the backing fields directly, not through the setters, so no change events fire and no
    ''' values are compared. `_items` is still `Nothing` on a new object, so no cache needs
    ''' clearing. Arguments are taken as given, including `Nothing` strings.
    ''' </summary>
    Public Sub New(ByVal transactionStockAdjustID As Int64, ByVal itemGroup As String, ByVal entityID As Int64, ByVal itemID As Int64, ByVal itemCode As String, ByVal description As String, ByVal stockAdjustType As String, ByVal stockAdjust_amt As System.Decimal, ByVal stockAdjust_qty As System.Double, ByVal stockAdjustDate As System.DateTime, ByVal applyDate As System.DateTime, ByVal clerkID As Int64, ByVal clerkName As String, ByVal createDate As System.DateTime, ByVal stockOnHand1 As System.Double, ByVal stockOnHand2 As System.Double, ByVal stockOnHand3 As System.Double, ByVal stockOnHand4 As System.Double, ByVal stockUnit1 As String, ByVal stockUnit2 As String, ByVal stockUnit3 As String, ByVal stockUnit4 As String, ByVal reason As String, ByVal salesItemID As Int64, ByVal businessDay As System.DateTime, ByVal transactionWasteID As Int64, ByVal foodCost As System.Decimal, ByVal paperCost As System.Decimal, ByVal itemSubGroupId As Int64, ByVal itemSubGroup As String)
        MyBase.New
        Me._transactionStockAdjustID = transactionStockAdjustID
        Me._itemGroup = itemGroup
        Me._entityID = entityID
        Me._itemID = itemID
        Me._itemCode = itemCode
        Me._description = description
        Me._stockAdjustType = stockAdjustType
        Me._stockAdjust_amt = stockAdjust_amt
        Me._stockAdjust_qty = stockAdjust_qty
        Me._stockAdjustDate = stockAdjustDate
        Me._applyDate = applyDate
        Me._clerkID = clerkID
        Me._clerkName = clerkName
        Me._createDate = createDate
        Me._stockOnHand1 = stockOnHand1
        Me._stockOnHand2 = stockOnHand2
        Me._stockOnHand3 = stockOnHand3
        Me._stockOnHand4 = stockOnHand4
        Me._stockUnit1 = stockUnit1
        Me._stockUnit2 = stockUnit2
        Me._stockUnit3 = stockUnit3
        Me._stockUnit4 = stockUnit4
        Me._reason = reason
        Me._salesItemID = salesItemID
        Me._businessDay = businessDay
        Me._transactionWasteID = transactionWasteID
        Me._foodCost = foodCost
        Me._paperCost = paperCost
        Me._itemSubGroupId = itemSubGroupId
        Me._itemSubGroup = itemSubGroup
    End Sub
    
    ''' <summary>
    ''' Closes the reader after reading one row. Callers that need to read more rows from the same
    ''' reader must use the two-argument form with `False`.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, true)
    End Sub
    
    ''' <summary>
    ''' Reads only the row the reader is already on; this constructor never calls `Read`, so the
    ''' caller must position it first. Fields are written directly, so no change events fire. Each
    ''' helper call names its column and passes the value to use as its last argument, here
    ''' `MinValue`, `Nothing` or `DATETIME_NULL`.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New
        Me._transactionStockAdjustID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "TransactionStockAdjustID", System.Int64.MinValue)
        ' String columns fall back to `Nothing` here, unlike the dictionary constructor, which
        ' uses `String.Empty`.
        Me._itemGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "ItemGroup", Nothing)
        Me._entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "EntityID", System.Int64.MinValue)
        Me._itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "ItemID", System.Int64.MinValue)
        Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "ItemCode", Nothing)
        Me._description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "Description", Nothing)
        Me._stockAdjustType = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "StockAdjustType", Nothing)
        Me._stockAdjust_amt = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "StockAdjust_amt", Global.System.Decimal.MinValue)
        Me._stockAdjust_qty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Double)(reader, "StockAdjust_qty", System.Double.MinValue)
        ' Date columns fall back to the same `DATETIME_NULL` marker that `Empty` uses, so a
        ' missing date reads the same whichever path built the object.
        Me._stockAdjustDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "StockAdjustDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._applyDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "ApplyDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._clerkID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "ClerkID", System.Int64.MinValue)
        Me._clerkName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "ClerkName", Nothing)
        Me._createDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "CreateDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._stockOnHand1 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Double)(reader, "StockOnHand1", System.Double.MinValue)
        Me._stockOnHand2 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Double)(reader, "StockOnHand2", System.Double.MinValue)
        Me._stockOnHand3 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Double)(reader, "StockOnHand3", System.Double.MinValue)
        Me._stockOnHand4 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Double)(reader, "StockOnHand4", System.Double.MinValue)
        Me._stockUnit1 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "StockUnit1", Nothing)
        Me._stockUnit2 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "StockUnit2", Nothing)
        Me._stockUnit3 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "StockUnit3", Nothing)
        Me._stockUnit4 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "StockUnit4", Nothing)
        Me._reason = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "Reason", Nothing)
        Me._salesItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "SalesItemID", System.Int64.MinValue)
        Me._businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._transactionWasteID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "TransactionWasteID", System.Int64.MinValue)
        Me._foodCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "FoodCost", Global.System.Decimal.MinValue)
        Me._paperCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "PaperCost", Global.System.Decimal.MinValue)
        Me._itemSubGroupId = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "ItemSubGroupId", System.Int64.MinValue)
        Me._itemSubGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "ItemSubGroup", Nothing)
        ' With `closeAfterRead` True, the reader is closed even though only one row was read. Any
        ' remaining rows are then unreachable through it.
        If closeAfterRead Then
            reader.Close
        End If
    End Sub
    
    ''' <summary>
    ''' Fills every field from the dictionary by key, using the same names as the properties, and
    ''' never modifies or disposes the dictionary. Fields are written directly, so no events fire.
    ''' Missing strings become `String.Empty` rather than `Nothing`.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        MyBase.New
        Me._transactionStockAdjustID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "TransactionStockAdjustID", System.Int64.MinValue)
        ' The `String.Empty` fallback here is where this path differs from the reader path, which
        ' would leave `Nothing`.
        Me._itemGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "ItemGroup", String.Empty)
        Me._entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "EntityID", System.Int64.MinValue)
        Me._itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "ItemID", System.Int64.MinValue)
        Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "ItemCode", String.Empty)
        Me._description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Description", String.Empty)
        Me._stockAdjustType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "StockAdjustType", String.Empty)
        ' Numeric fallbacks match the reader constructor: `MinValue` of each type.
        Me._stockAdjust_amt = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "StockAdjust_amt", Global.System.Decimal.MinValue)
        Me._stockAdjust_qty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "StockAdjust_qty", System.Double.MinValue)
        Me._stockAdjustDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "StockAdjustDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._applyDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "ApplyDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._clerkID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "ClerkID", System.Int64.MinValue)
        Me._clerkName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "ClerkName", String.Empty)
        Me._createDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "CreateDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._stockOnHand1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "StockOnHand1", System.Double.MinValue)
        Me._stockOnHand2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "StockOnHand2", System.Double.MinValue)
        Me._stockOnHand3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "StockOnHand3", System.Double.MinValue)
        Me._stockOnHand4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "StockOnHand4", System.Double.MinValue)
        Me._stockUnit1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "StockUnit1", String.Empty)
        Me._stockUnit2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "StockUnit2", String.Empty)
        Me._stockUnit3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "StockUnit3", String.Empty)
        Me._stockUnit4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "StockUnit4", String.Empty)
        Me._reason = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Reason", String.Empty)
        Me._salesItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "SalesItemID", System.Int64.MinValue)
        Me._businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "BusinessDay", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        Me._transactionWasteID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "TransactionWasteID", System.Int64.MinValue)
        Me._foodCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "FoodCost", Global.System.Decimal.MinValue)
        Me._paperCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "PaperCost", Global.System.Decimal.MinValue)
        Me._itemSubGroupId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "ItemSubGroupId", System.Int64.MinValue)
        Me._itemSubGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "ItemSubGroup", String.Empty)
    End Sub
    
    #End Region
    
    ''' <summary>
    ''' `XmlIgnore` keeps `XmlSerializer` from writing this derived view. It still appears in binary
    ''' serialization through `_items`.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built only on first read after construction or after any setter that changed a
            ' value. Later reads return the same dictionary object until the next real change.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Values are copied into the dictionary as boxed or string values at build time.
                ' Editing the dictionary does not change the fields, and changing a field through
                ' a property replaces the dictionary on the next read. Each key is added once; a
                ' duplicate name here would make `Add` throw.
                _items.Add("TransactionStockAdjustID", _transactionStockAdjustID)
                _items.Add("ItemGroup", _itemGroup)
                _items.Add("EntityID", _entityID)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("StockAdjustType", _stockAdjustType)
                _items.Add("StockAdjust_amt", _stockAdjust_amt)
                _items.Add("StockAdjust_qty", _stockAdjust_qty)
                _items.Add("StockAdjustDate", _stockAdjustDate)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("ClerkID", _clerkID)
                _items.Add("ClerkName", _clerkName)
                _items.Add("CreateDate", _createDate)
                _items.Add("StockOnHand1", _stockOnHand1)
                _items.Add("StockOnHand2", _stockOnHand2)
                _items.Add("StockOnHand3", _stockOnHand3)
                _items.Add("StockOnHand4", _stockOnHand4)
                _items.Add("StockUnit1", _stockUnit1)
                _items.Add("StockUnit2", _stockUnit2)
                _items.Add("StockUnit3", _stockUnit3)
                _items.Add("StockUnit4", _stockUnit4)
                _items.Add("Reason", _reason)
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("TransactionWasteID", _transactionWasteID)
                _items.Add("FoodCost", _foodCost)
                _items.Add("PaperCost", _paperCost)
                _items.Add("ItemSubGroupId", _itemSubGroupId)
                _items.Add("ItemSubGroup", _itemSubGroup)
            End If
            ' Callers get the live cached instance, not a copy. Entries they add or remove stay
            ' visible to other readers until a setter clears the cache.
            Return _items
        End Get
    End Property
    
    ''' <summary>
    ''' A lazily created, shared sentinel record. Every caller gets the same object, so assigning a
    ''' property on it changes what every later `Empty` call returns.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionStockAdjust
        Get
            If _empty Is Nothing Then
                ' Built through the property setters rather than the fields, so each assignment
                ' that differs from the CLR default raises `OnPropertyChanged` on this new
                ' instance. For example, `Nothing` to `String.Empty` and 0 to `Int64.MinValue`
                ' both fire.
                Dim emptyInstance As New TransactionStockAdjust
                With emptyInstance
                    ' These markers match the fallbacks in the dictionary constructor exactly,
                    ' including `String.Empty` for strings. So an empty dictionary produces a
                    ' record equal field-for-field to this one, while an empty reader row gives
                    ' `Nothing` strings instead.
                    .TransactionStockAdjustID = System.Int64.MinValue
                    .ItemGroup = String.Empty
                    .EntityID = System.Int64.MinValue
                    .ItemID = System.Int64.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .StockAdjustType = String.Empty
                    .StockAdjust_amt = Global.System.Decimal.MinValue
                    .StockAdjust_qty = System.Double.MinValue
                    .StockAdjustDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .ApplyDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .ClerkID = System.Int64.MinValue
                    .ClerkName = String.Empty
                    .CreateDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .StockOnHand1 = System.Double.MinValue
                    .StockOnHand2 = System.Double.MinValue
                    .StockOnHand3 = System.Double.MinValue
                    .StockOnHand4 = System.Double.MinValue
                    .StockUnit1 = String.Empty
                    .StockUnit2 = String.Empty
                    .StockUnit3 = String.Empty
                    .StockUnit4 = String.Empty
                    .Reason = String.Empty
                    .SalesItemID = System.Int64.MinValue
                    .BusinessDay = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .TransactionWasteID = System.Int64.MinValue
                    .FoodCost = Global.System.Decimal.MinValue
                    .PaperCost = Global.System.Decimal.MinValue
                    .ItemSubGroupId = System.Int64.MinValue
                    .ItemSubGroup = String.Empty
                End With
                ' Stored only after every property is set, so a caller that finds `_empty`
                ' non-`Nothing` sees a fully filled instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    
    ''' <summary>
    ''' Builds a new collection on each call by looking up each public property by name through
    ''' reflection. Order is the same as in `Items` and the constructors.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim props As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection
        Dim objectType As Type = GetType(TransactionStockAdjust)
        ' `Type.GetProperty` returns `Nothing` when no public property has that exact name. A
        ' renamed property whose string here is not updated therefore adds `Nothing` to the
        ' collection.
        props.Add(objectType.GetProperty("TransactionStockAdjustID"))
        props.Add(objectType.GetProperty("ItemGroup"))
        props.Add(objectType.GetProperty("EntityID"))
        props.Add(objectType.GetProperty("ItemID"))
        props.Add(objectType.GetProperty("ItemCode"))
        props.Add(objectType.GetProperty("Description"))
        props.Add(objectType.GetProperty("StockAdjustType"))
        props.Add(objectType.GetProperty("StockAdjust_amt"))
        props.Add(objectType.GetProperty("StockAdjust_qty"))
        props.Add(objectType.GetProperty("StockAdjustDate"))
        props.Add(objectType.GetProperty("ApplyDate"))
        props.Add(objectType.GetProperty("ClerkID"))
        props.Add(objectType.GetProperty("ClerkName"))
        props.Add(objectType.GetProperty("CreateDate"))
        props.Add(objectType.GetProperty("StockOnHand1"))
        props.Add(objectType.GetProperty("StockOnHand2"))
        props.Add(objectType.GetProperty("StockOnHand3"))
        props.Add(objectType.GetProperty("StockOnHand4"))
        props.Add(objectType.GetProperty("StockUnit1"))
        props.Add(objectType.GetProperty("StockUnit2"))
        props.Add(objectType.GetProperty("StockUnit3"))
        props.Add(objectType.GetProperty("StockUnit4"))
        props.Add(objectType.GetProperty("Reason"))
        props.Add(objectType.GetProperty("SalesItemID"))
        props.Add(objectType.GetProperty("BusinessDay"))
        props.Add(objectType.GetProperty("TransactionWasteID"))
        props.Add(objectType.GetProperty("FoodCost"))
        props.Add(objectType.GetProperty("PaperCost"))
        props.Add(objectType.GetProperty("ItemSubGroupId"))
        props.Add(objectType.GetProperty("ItemSubGroup"))
        Return props
    End Function
    
    ''' <summary>
    ''' Returns exactly the same list as `PropertyInformation`. Reader-based code and general code
    ''' see identical property sets, built afresh on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class
