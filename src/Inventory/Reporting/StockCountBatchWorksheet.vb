' Holds one row of a stock count worksheet: location and grouping text, entity and item
' identifiers, units, on-hand quantities, a counted quantity, and display and disable flags. An
' instance can be filled from constructor arguments, from the current row of an IDataReader, or
' from an IDictionary, and the last two look up the same key strings. Each setter ignores a value
' equal to the current one; otherwise it stores the value, drops the cached Items dictionary and
' then calls OnPropertyChanged. Items rebuilds a name-to-value dictionary from the fields on
' demand, Empty hands out one shared default instance, and PropertyInformation lists the same 38
' properties through reflection. Any new property must be added in step to the constructors, Items
' and PropertyInformation.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Inventory.Reporting

''' <summary>
''' Every instance field falls under this attribute, including the cached _items dictionary, because
''' no field is marked NonSerialized; a serialized copy therefore carries whatever cache the
''' instance held at that moment.
''' </summary>
<Serializable()>
Public Class StockCountBatchWorksheet
    Inherits EntityBase

    ''' <summary>
    ''' Integer setters compare with =, so assigning the number already held is a no-op: setting 3
    ''' while the field holds 3 leaves the cache in place and raises no event.
    ''' </summary>
    Public Overridable Property EntityLocationSortOrder As Integer
        Set(value As Integer)
            ' The guard is what keeps repeated assignments from binding code cheap; without it
            ' every write would throw away the cache and notify listeners even when nothing
            ' changed.
            If Not _entityLocationSortOrder = value Then
                _entityLocationSortOrder = value
                ' The event fires before the cache is cleared. A handler that reads Items during
                ' PropertyChanged gets the old dictionary when one was already cached. The
                ' property itself already returns the new value.
                ' Clearing the cache makes the next Items call rebuild it from the fields. Every
                ' setter does this; a new setter without it would leave Items showing the previous
                ' value.
                _items = Nothing
                OnPropertyChanged("EntityLocationSortOrder")
            End If
        End Set
        Get
            Return _entityLocationSortOrder
        End Get
    End Property

    ''' <summary>
    ''' Hiding the backing field in the debugger leaves only the property visible, so each value
    ''' appears once in watch windows instead of twice.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityLocationSortOrder As Integer

    ''' <summary>
    ''' Same integer pattern as the sort order above; the two sort orders are independent fields and
    ''' changing one does not touch the other.
    ''' </summary>
    Public Overridable Property StockTakeGroupSortOrder As Integer
        Set(value As Integer)
            If Not _stockTakeGroupSortOrder = value Then
                _stockTakeGroupSortOrder = value
                ' The cache is dropped before OnPropertyChanged runs, so a handler that reads
                ' Items during this event gets a dictionary rebuilt with the new value.
                _items = Nothing
                OnPropertyChanged("StockTakeGroupSortOrder")
            End If
        End Set
        Get
            Return _stockTakeGroupSortOrder
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockTakeGroupSortOrder As Integer

    ''' <summary>
    ''' String properties need a null-aware change test, because calling Equals on a field that
    ''' holds Nothing would throw.
    ''' </summary>
    Public Overridable Property StockTakeGroup As String
        Set(value As String)
            ' A change is detected in three cases: Nothing to text, text to different text, and
            ' text to Nothing. Both Nothing counts as no change. When the field is Nothing and the
            ' value is not, the first clause is already true and OrElse skips the Equals call.
            ' String.Equals is ordinal and case-sensitive, so "Aisle" to "aisle" counts as a
            ' change and fires the event.
            If (_stockTakeGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeGroup.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeGroup IsNot Nothing) Then
                _stockTakeGroup = value
                _items = Nothing
                OnPropertyChanged("StockTakeGroup")
            End If
        End Set
        Get
            Return _stockTakeGroup
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockTakeGroup As String

    ''' <summary>
    ''' Integer property with the standard guard; any whole number is accepted, including negatives,
    ''' because the setter performs no range check.
    ''' </summary>
    Public Overridable Property TravelPath As Integer
        Set(value As Integer)
            If Not _travelPath = value Then
                _travelPath = value
                _items = Nothing
                OnPropertyChanged("TravelPath")
            End If
        End Set
        Get
            Return _travelPath
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _travelPath As Integer

    ''' <summary>
    ''' Uses the same three-clause null-aware test as StockTakeGroup; only the field and the event
    ''' name differ.
    ''' </summary>
    Public Overridable Property ItemGroup As String
        Set(value As String)
            ' The OrElse order matters here too: the Equals clause is reached only after the first
            ' clause has ruled out a Nothing field paired with a non-Nothing value.
            If (_itemGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemGroup IsNot Nothing) Then
                _itemGroup = value
                _items = Nothing
                OnPropertyChanged("ItemGroup")
            End If
        End Set
        Get
            Return _itemGroup
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemGroup As String

    ''' <summary>
    ''' Text property with the standard null-aware guard; clearing it to Nothing is a real change
    ''' when it previously held text.
    ''' </summary>
    Public Overridable Property Location As String
        Set(value As String)
            If (_location Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _location.Equals(value)) OrElse (value Is Nothing AndAlso _location IsNot Nothing) Then
                _location = value
                _items = Nothing
                OnPropertyChanged("Location")
            End If
        End Set
        Get
            Return _location
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _location As String

    ''' <summary>
    ''' Text property; it is stored separately from EntityID and nothing keeps the two in agreement.
    ''' </summary>
    Public Overridable Property Entity As String
        Set(value As String)
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
        Get
            Return _entity
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entity As String

    ''' <summary>
    ''' Long identifiers compare with = like the integers; the reader and dictionary constructors
    ''' fall back to 0 for this field.
    ''' </summary>
    Public Overridable Property EntityID As Long
        Set(value As Long)
            If Not _entityID = value Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
        Get
            Return _entityID
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityID As Long

    ''' <summary>
    ''' Long identifier with the same guard; a value of 0 is indistinguishable from the default it
    ''' gets when no value is supplied.
    ''' </summary>
    Public Overridable Property EntityLocationID As Long
        Set(value As Long)
            If Not _entityLocationID = value Then
                _entityLocationID = value
                _items = Nothing
                OnPropertyChanged("EntityLocationID")
            End If
        End Set
        Get
            Return _entityLocationID
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityLocationID As Long

    ''' <summary>
    ''' Long identifier; as with the other IDs, the setter accepts any value, zero and negatives
    ''' included.
    ''' </summary>
    Public Overridable Property ItemID As Long
        Set(value As Long)
            If Not _itemID = value Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
        Get
            Return _itemID
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemID As Long

    ''' <summary>
    ''' Text property with the null-aware guard; a case-only change such as "ea" to "EA" still
    ''' raises PropertyChanged.
    ''' </summary>
    Public Overridable Property InventoryUnit As String
        Set(value As String)
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
        Get
            Return _inventoryUnit
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _inventoryUnit As String

    ''' <summary>
    ''' Text property; the comparison is ordinal, so leading or trailing spaces make a different
    ''' value.
    ''' </summary>
    Public Overridable Property ItemCode As String
        Set(value As String)
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
        Get
            Return _itemCode
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemCode As String

    ''' <summary>
    ''' Text property with the standard null-aware guard and cache clear.
    ''' </summary>
    Public Overridable Property Description As String
        Set(value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
        Get
            Return _description
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _description As String

    ''' <summary>
    ''' The unit text properties run 1, 2 and 4, while the on-hand quantities run StockOnHand plus 1
    ''' through 4; each is a separate field with its own guard.
    ''' </summary>
    Public Overridable Property StockTakeUnit1 As String
        Set(value As String)
            If (_stockTakeUnit1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeUnit1.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeUnit1 IsNot Nothing) Then
                _stockTakeUnit1 = value
                _items = Nothing
                OnPropertyChanged("StockTakeUnit1")
            End If
        End Set
        Get
            Return _stockTakeUnit1
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockTakeUnit1 As String

    Public Overridable Property StockTakeUnit2 As String
        Set(value As String)
            If (_stockTakeUnit2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeUnit2.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeUnit2 IsNot Nothing) Then
                _stockTakeUnit2 = value
                _items = Nothing
                OnPropertyChanged("StockTakeUnit2")
            End If
        End Set
        Get
            Return _stockTakeUnit2
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockTakeUnit2 As String

    Public Overridable Property StockTakeUnit4 As String
        Set(value As String)
            If (_stockTakeUnit4 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeUnit4.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeUnit4 IsNot Nothing) Then
                _stockTakeUnit4 = value
                _items = Nothing
                OnPropertyChanged("StockTakeUnit4")
            End If
        End Set
        Get
            Return _stockTakeUnit4
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockTakeUnit4 As String

    ''' <summary>
    ''' On-hand quantities are Integer while StockCount is Double, so these compare exactly with =,
    ''' and a reader or dictionary value must convert to Integer for the helper to return it.
    ''' </summary>
    Public Overridable Property StockOnHand As Integer
        Set(value As Integer)
            If Not _stockOnHand = value Then
                _stockOnHand = value
                _items = Nothing
                OnPropertyChanged("StockOnHand")
            End If
        End Set
        Get
            Return _stockOnHand
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockOnHand As Integer

    ''' <summary>
    ''' Integer quantity with the standard guard; no relation to StockOnHand is computed or enforced
    ''' here.
    ''' </summary>
    Public Overridable Property StockOnHand1 As Integer
        Set(value As Integer)
            If Not _stockOnHand1 = value Then
                _stockOnHand1 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand1")
            End If
        End Set
        Get
            Return _stockOnHand1
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockOnHand1 As Integer

    Public Overridable Property StockOnHand2 As Integer
        Set(value As Integer)
            If Not _stockOnHand2 = value Then
                _stockOnHand2 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand2")
            End If
        End Set
        Get
            Return _stockOnHand2
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockOnHand2 As Integer

    Public Overridable Property StockOnHand3 As Integer
        Set(value As Integer)
            If Not _stockOnHand3 = value Then
                _stockOnHand3 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand3")
            End If
        End Set
        Get
            Return _stockOnHand3
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockOnHand3 As Integer

    Public Overridable Property StockOnHand4 As Integer
        Set(value As Integer)
            If Not _stockOnHand4 = value Then
                _stockOnHand4 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand4")
            End If
        End Set
        Get
            Return _stockOnHand4
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockOnHand4 As Integer

    ''' <summary>
    ''' Despite its name this property has a public setter with the same guard and cache clear as
    ''' every other text property; it is read-only only in name.
    ''' </summary>
    Public Overridable Property StockTakeUnit1ReadOnly As String
        Set(value As String)
            If (_stockTakeUnit1ReadOnly Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeUnit1ReadOnly.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeUnit1ReadOnly IsNot Nothing) Then
                _stockTakeUnit1ReadOnly = value
                _items = Nothing
                OnPropertyChanged("StockTakeUnit1ReadOnly")
            End If
        End Set
        Get
            Return _stockTakeUnit1ReadOnly
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockTakeUnit1ReadOnly As String

    Public Overridable Property StockTakeUnit2ReadOnly As String
        Set(value As String)
            If (_stockTakeUnit2ReadOnly Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeUnit2ReadOnly.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeUnit2ReadOnly IsNot Nothing) Then
                _stockTakeUnit2ReadOnly = value
                _items = Nothing
                OnPropertyChanged("StockTakeUnit2ReadOnly")
            End If
        End Set
        Get
            Return _stockTakeUnit2ReadOnly
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockTakeUnit2ReadOnly As String

    Public Overridable Property StockTakeUnit4ReadOnly As String
        Set(value As String)
            If (_stockTakeUnit4ReadOnly Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockTakeUnit4ReadOnly.Equals(value)) OrElse (value Is Nothing AndAlso _stockTakeUnit4ReadOnly IsNot Nothing) Then
                _stockTakeUnit4ReadOnly = value
                _items = Nothing
                OnPropertyChanged("StockTakeUnit4ReadOnly")
            End If
        End Set
        Get
            Return _stockTakeUnit4ReadOnly
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockTakeUnit4ReadOnly As String

    ''' <summary>
    ''' Integer with the standard guard; the class attaches no meaning to particular values and only
    ''' stores and reports it.
    ''' </summary>
    Public Overridable Property SplitCategories As Integer
        Set(value As Integer)
            If Not _splitCategories = value Then
                _splitCategories = value
                _items = Nothing
                OnPropertyChanged("SplitCategories")
            End If
        End Set
        Get
            Return _splitCategories
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _splitCategories As Integer

    ''' <summary>
    ''' Boolean flags compare with =, so only a real toggle, for example True to False, clears the
    ''' cache and raises the event.
    ''' </summary>
    Public Overridable Property ShowStockTakeUnit1 As Boolean
        Set(value As Boolean)
            If Not _showStockTakeUnit1 = value Then
                _showStockTakeUnit1 = value
                _items = Nothing
                OnPropertyChanged("ShowStockTakeUnit1")
            End If
        End Set
        Get
            Return _showStockTakeUnit1
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _showStockTakeUnit1 As Boolean

    Public Overridable Property ShowStockTakeUnit2 As Boolean
        Set(value As Boolean)
            If Not _showStockTakeUnit2 = value Then
                _showStockTakeUnit2 = value
                _items = Nothing
                OnPropertyChanged("ShowStockTakeUnit2")
            End If
        End Set
        Get
            Return _showStockTakeUnit2
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _showStockTakeUnit2 As Boolean

    Public Overridable Property ShowInventoryUnit As Boolean
        Set(value As Boolean)
            If Not _showInventoryUnit = value Then
                _showInventoryUnit = value
                _items = Nothing
                OnPropertyChanged("ShowInventoryUnit")
            End If
        End Set
        Get
            Return _showInventoryUnit
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _showInventoryUnit As Boolean

    Public Overridable Property ShowStockTakeUnit4 As Boolean
        Set(value As Boolean)
            If Not _showStockTakeUnit4 = value Then
                _showStockTakeUnit4 = value
                _items = Nothing
                OnPropertyChanged("ShowStockTakeUnit4")
            End If
        End Set
        Get
            Return _showStockTakeUnit4
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _showStockTakeUnit4 As Boolean

    ''' <summary>
    ''' Text property; its visibility flag ShowVendorNumber is a separate field and setting one does
    ''' not change the other.
    ''' </summary>
    Public Overridable Property VendorNumber As String
        Set(value As String)
            If (_vendorNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorNumber.Equals(value)) OrElse (value Is Nothing AndAlso _vendorNumber IsNot Nothing) Then
                _vendorNumber = value
                _items = Nothing
                OnPropertyChanged("VendorNumber")
            End If
        End Set
        Get
            Return _vendorNumber
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _vendorNumber As String

    ''' <summary>
    ''' Boolean flag with the standard guard; it is independent of whether VendorNumber holds text.
    ''' </summary>
    Public Overridable Property ShowVendorNumber As Boolean
        Set(value As Boolean)
            If Not _showVendorNumber = value Then
                _showVendorNumber = value
                _items = Nothing
                OnPropertyChanged("ShowVendorNumber")
            End If
        End Set
        Get
            Return _showVendorNumber
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _showVendorNumber As Boolean

    ''' <summary>
    ''' The counted quantity is the only Double field and the only setter that compares with Equals
    ''' instead of =.
    ''' </summary>
    Public Overridable Property StockCount As Double
        Set(value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises one event,
            ' not two; with = NaN would never equal itself and every assignment would count as a
            ' change. Positive and negative zero compare equal, so setting -0.0 over 0.0 is a
            ' no-op.
            If Not _stockCount.Equals(value) Then
                _stockCount = value
                _items = Nothing
                OnPropertyChanged("StockCount")
            End If
        End Set
        Get
            Return _stockCount
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _stockCount As Double

    ''' <summary>
    ''' Boolean flag with the standard guard and cache clear.
    ''' </summary>
    Public Overridable Property AllowGroupByItemGroup As Boolean
        Set(value As Boolean)
            If Not _allowGroupByItemGroup = value Then
                _allowGroupByItemGroup = value
                _items = Nothing
                OnPropertyChanged("AllowGroupByItemGroup")
            End If
        End Set
        Get
            Return _allowGroupByItemGroup
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _allowGroupByItemGroup As Boolean

    ''' <summary>
    ''' Boolean flag with the standard guard.
    ''' </summary>
    Public Overridable Property ShowUseByDate As Boolean
        Set(value As Boolean)
            If Not _showUseByDate = value Then
                _showUseByDate = value
                _items = Nothing
                OnPropertyChanged("ShowUseByDate")
            End If
        End Set
        Get
            Return _showUseByDate
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _showUseByDate As Boolean

    ''' <summary>
    ''' The disable flags follow the unit numbering 1, 2, InvUnit and 4; each is a separate Boolean
    ''' with its own guard.
    ''' </summary>
    Public Overridable Property DisableCountStkUnit1 As Boolean
        Set(value As Boolean)
            If Not _disableCountStkUnit1 = value Then
                _disableCountStkUnit1 = value
                _items = Nothing
                OnPropertyChanged("DisableCountStkUnit1")
            End If
        End Set
        Get
            Return _disableCountStkUnit1
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _disableCountStkUnit1 As Boolean

    Public Overridable Property DisableCountStkUnit2 As Boolean
        Set(value As Boolean)
            If Not _disableCountStkUnit2 = value Then
                _disableCountStkUnit2 = value
                _items = Nothing
                OnPropertyChanged("DisableCountStkUnit2")
            End If
        End Set
        Get
            Return _disableCountStkUnit2
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _disableCountStkUnit2 As Boolean

    ''' <summary>
    ''' Boolean flag; like the others it defaults to False in every constructor path that omits it.
    ''' </summary>
    Public Overridable Property DisableCountStkInvUnit As Boolean
        Set(value As Boolean)
            If Not _disableCountStkInvUnit = value Then
                _disableCountStkInvUnit = value
                _items = Nothing
                OnPropertyChanged("DisableCountStkInvUnit")
            End If
        End Set
        Get
            Return _disableCountStkInvUnit
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _disableCountStkInvUnit As Boolean

    Public Overridable Property DisableCountStkUnit4 As Boolean
        Set(value As Boolean)
            If Not _disableCountStkUnit4 = value Then
                _disableCountStkUnit4 = value
                _items = Nothing
                OnPropertyChanged("DisableCountStkUnit4")
            End If
        End Set
        Get
            Return _disableCountStkUnit4
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _disableCountStkUnit4 As Boolean

    ''' <summary>
    ''' Leaves every field at its language default: 0 for numbers, Nothing for strings and False for
    ''' flags. Empty relies on this, and XmlSerializer needs a public parameterless constructor to
    ''' create instances.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Argument order follows the property order, and many neighbouring parameters share a type, so
    ''' swapped arguments compile without warning. Fields are written directly, so no
    ''' PropertyChanged fires and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal entityLocationSortOrder As Integer, ByVal stockTakeGroupSortOrder As Integer, ByVal stockTakeGroup As String, ByVal travelPath As Integer, ByVal itemGroup As String, ByVal location As String, ByVal entity As String, ByVal entityID As Long, ByVal entityLocationID As Long, ByVal itemID As Long, ByVal inventoryUnit As String, ByVal itemCode As String, ByVal description As String, ByVal stockTakeUnit1 As String, ByVal stockTakeUnit2 As String, ByVal stockTakeUnit4 As String, ByVal stockOnHand As Integer, ByVal stockOnHand1 As Integer, ByVal stockOnHand2 As Integer, ByVal stockOnHand3 As Integer, ByVal stockOnHand4 As Integer, ByVal stockTakeUnit1ReadOnly As String, ByVal stockTakeUnit2ReadOnly As String, ByVal stockTakeUnit4ReadOnly As String, ByVal splitCategories As Integer, ByVal showStockTakeUnit1 As Boolean, ByVal showStockTakeUnit2 As Boolean, ByVal showInventoryUnit As Boolean, ByVal showStockTakeUnit4 As Boolean, ByVal vendorNumber As String, ByVal showVendorNumber As Boolean, ByVal stockCount As Double, ByVal allowGroupByItemGroup As Boolean, ByVal showUseByDate As Boolean, ByVal disableCountStkUnit1 As Boolean, ByVal disableCountStkUnit2 As Boolean, ByVal disableCountStkInvUnit As Boolean, ByVal disableCountStkUnit4 As Boolean)
        ' Bypassing the setters here is safe for the cache because _items starts as Nothing and no
        ' listener can be attached yet.
        _entityLocationSortOrder = entityLocationSortOrder
        _stockTakeGroupSortOrder = stockTakeGroupSortOrder
        _stockTakeGroup = stockTakeGroup
        _travelPath = travelPath
        _itemGroup = itemGroup
        _location = location
        _entity = entity
        _entityID = entityID
        _entityLocationID = entityLocationID
        _itemID = itemID
        _inventoryUnit = inventoryUnit
        _itemCode = itemCode
        _description = description
        _stockTakeUnit1 = stockTakeUnit1
        _stockTakeUnit2 = stockTakeUnit2
        _stockTakeUnit4 = stockTakeUnit4
        _stockOnHand = stockOnHand
        _stockOnHand1 = stockOnHand1
        _stockOnHand2 = stockOnHand2
        _stockOnHand3 = stockOnHand3
        _stockOnHand4 = stockOnHand4
        _stockTakeUnit1ReadOnly = stockTakeUnit1ReadOnly
        _stockTakeUnit2ReadOnly = stockTakeUnit2ReadOnly
        _stockTakeUnit4ReadOnly = stockTakeUnit4ReadOnly
        _splitCategories = splitCategories
        _showStockTakeUnit1 = showStockTakeUnit1
        _showStockTakeUnit2 = showStockTakeUnit2
        _showInventoryUnit = showInventoryUnit
        _showStockTakeUnit4 = showStockTakeUnit4
        _vendorNumber = vendorNumber
        _showVendorNumber = showVendorNumber
        _stockCount = stockCount
        _allowGroupByItemGroup = allowGroupByItemGroup
        _showUseByDate = showUseByDate
        _disableCountStkUnit1 = disableCountStkUnit1
        _disableCountStkUnit2 = disableCountStkUnit2
        _disableCountStkInvUnit = disableCountStkInvUnit
        _disableCountStkUnit4 = disableCountStkUnit4
    End Sub

    ''' <summary>
    ''' Passes True for closeAfterRead, so the reader is closed once this row is loaded; a caller
    ''' looping over several rows must use the two-argument overload with False instead.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Loads all 38 fields from the reader's current row by column name, passing a fallback of 0,
    ''' Nothing or False for each one; the names must match the SQL column names exactly.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each fallback matches the default the parameterless constructor would give, so an
        ' instance built from an empty source looks the same as a new one.
        _entityLocationSortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EntityLocationSortOrder", 0)
        _stockTakeGroupSortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StockTakeGroupSortOrder", 0)
        _stockTakeGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeGroup", Nothing)
        _travelPath = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TravelPath", 0)
        _itemGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)
        _location = DataHelper.TryGetValueFromReader(Of String)(reader, "Location", Nothing)
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", 0)
        _entityLocationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityLocationID", 0)
        _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", 0)
        _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _stockTakeUnit1 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit1", Nothing)
        _stockTakeUnit2 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit2", Nothing)
        _stockTakeUnit4 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit4", Nothing)
        _stockOnHand = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StockOnHand", 0)
        _stockOnHand1 = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StockOnHand1", 0)
        _stockOnHand2 = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StockOnHand2", 0)
        _stockOnHand3 = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StockOnHand3", 0)
        _stockOnHand4 = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StockOnHand4", 0)
        _stockTakeUnit1ReadOnly = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit1ReadOnly", Nothing)
        _stockTakeUnit2ReadOnly = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit2ReadOnly", Nothing)
        _stockTakeUnit4ReadOnly = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit4ReadOnly", Nothing)
        _splitCategories = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SplitCategories", 0)
        _showStockTakeUnit1 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowStockTakeUnit1", False)
        _showStockTakeUnit2 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowStockTakeUnit2", False)
        _showInventoryUnit = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowInventoryUnit", False)
        _showStockTakeUnit4 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowStockTakeUnit4", False)
        _vendorNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorNumber", Nothing)
        _showVendorNumber = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowVendorNumber", False)
        ' The literal 0 converts to a Double fallback of 0.0 for the generic Of Double call.
        _stockCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockCount", 0)
        _allowGroupByItemGroup = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AllowGroupByItemGroup", False)
        _showUseByDate = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ShowUseByDate", False)
        _disableCountStkUnit1 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DisableCountStkUnit1", False)
        _disableCountStkUnit2 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DisableCountStkUnit2", False)
        _disableCountStkInvUnit = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DisableCountStkInvUnit", False)
        _disableCountStkUnit4 = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DisableCountStkUnit4", False)

        ' The close comes after all lookups; if any lookup throws, the exception propagates and
        ' this line is never reached, so the reader stays open.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the reader constructor with the same 38 keys and fallbacks. Items produces a
    ''' dictionary with exactly these keys, and Dictionary(Of String, Object) implements
    ''' IDictionary, so one instance's Items has the shape this constructor reads.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Setters are bypassed here as well, so building from a dictionary raises no events and
        ' leaves the cache empty.
        _entityLocationSortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EntityLocationSortOrder", 0)
        _stockTakeGroupSortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StockTakeGroupSortOrder", 0)
        _stockTakeGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeGroup", Nothing)
        _travelPath = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TravelPath", 0)
        _itemGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", Nothing)
        _location = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Location", Nothing)
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", Nothing)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", 0)
        _entityLocationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityLocationID", 0)
        _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", 0)
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", Nothing)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", Nothing)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", Nothing)
        _stockTakeUnit1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit1", Nothing)
        _stockTakeUnit2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit2", Nothing)
        _stockTakeUnit4 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit4", Nothing)
        _stockOnHand = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StockOnHand", 0)
        _stockOnHand1 = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StockOnHand1", 0)
        _stockOnHand2 = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StockOnHand2", 0)
        _stockOnHand3 = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StockOnHand3", 0)
        _stockOnHand4 = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StockOnHand4", 0)
        _stockTakeUnit1ReadOnly = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit1ReadOnly", Nothing)
        _stockTakeUnit2ReadOnly = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit2ReadOnly", Nothing)
        _stockTakeUnit4ReadOnly = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit4ReadOnly", Nothing)
        _splitCategories = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SplitCategories", 0)
        _showStockTakeUnit1 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowStockTakeUnit1", False)
        _showStockTakeUnit2 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowStockTakeUnit2", False)
        _showInventoryUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowInventoryUnit", False)
        _showStockTakeUnit4 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowStockTakeUnit4", False)
        _vendorNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorNumber", Nothing)
        _showVendorNumber = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowVendorNumber", False)
        _stockCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockCount", 0)
        _allowGroupByItemGroup = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllowGroupByItemGroup", False)
        _showUseByDate = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ShowUseByDate", False)
        _disableCountStkUnit1 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DisableCountStkUnit1", False)
        _disableCountStkUnit2 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DisableCountStkUnit2", False)
        _disableCountStkInvUnit = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DisableCountStkInvUnit", False)
        _disableCountStkUnit4 = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DisableCountStkUnit4", False)
    End Sub

    ''' <summary>
    ''' Nothing means the cache is unbuilt or stale; every setter resets it to Nothing and Items
    ''' rebuilds it on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Keeps the derived dictionary out of XML output, so only the individual properties are
    ''' written.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' The dictionary is built lazily, so its cost is paid once per change, not once per
            ' read: ten reads with no setter in between reuse one dictionary.
            If _items Is Nothing Then
                ' A rebuild creates a new dictionary and does not update the old one, so a caller
                ' still holding an earlier reference keeps seeing the earlier values.
                _items = New Dictionary(Of String, Object)
                ' Value-type fields are boxed when added, which makes the dictionary a snapshot;
                ' editing its entries does not write back to the fields, and the next rebuild
                ' discards those edits. Dictionary.Add throws on a duplicate key, so listing a
                ' name twice would make every Items read fail.
                _items.Add("EntityLocationSortOrder", _entityLocationSortOrder)
                _items.Add("StockTakeGroupSortOrder", _stockTakeGroupSortOrder)
                _items.Add("StockTakeGroup", _stockTakeGroup)
                _items.Add("TravelPath", _travelPath)
                _items.Add("ItemGroup", _itemGroup)
                _items.Add("Location", _location)
                _items.Add("Entity", _entity)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityLocationID", _entityLocationID)
                _items.Add("ItemID", _itemID)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("StockTakeUnit1", _stockTakeUnit1)
                _items.Add("StockTakeUnit2", _stockTakeUnit2)
                _items.Add("StockTakeUnit4", _stockTakeUnit4)
                _items.Add("StockOnHand", _stockOnHand)
                _items.Add("StockOnHand1", _stockOnHand1)
                _items.Add("StockOnHand2", _stockOnHand2)
                _items.Add("StockOnHand3", _stockOnHand3)
                _items.Add("StockOnHand4", _stockOnHand4)
                _items.Add("StockTakeUnit1ReadOnly", _stockTakeUnit1ReadOnly)
                _items.Add("StockTakeUnit2ReadOnly", _stockTakeUnit2ReadOnly)
                _items.Add("StockTakeUnit4ReadOnly", _stockTakeUnit4ReadOnly)
                _items.Add("SplitCategories", _splitCategories)
                _items.Add("ShowStockTakeUnit1", _showStockTakeUnit1)
                _items.Add("ShowStockTakeUnit2", _showStockTakeUnit2)
                _items.Add("ShowInventoryUnit", _showInventoryUnit)
                _items.Add("ShowStockTakeUnit4", _showStockTakeUnit4)
                _items.Add("VendorNumber", _vendorNumber)
                _items.Add("ShowVendorNumber", _showVendorNumber)
                _items.Add("StockCount", _stockCount)
                _items.Add("AllowGroupByItemGroup", _allowGroupByItemGroup)
                _items.Add("ShowUseByDate", _showUseByDate)
                _items.Add("DisableCountStkUnit1", _disableCountStkUnit1)
                _items.Add("DisableCountStkUnit2", _disableCountStkUnit2)
                _items.Add("DisableCountStkInvUnit", _disableCountStkInvUnit)
                _items.Add("DisableCountStkUnit4", _disableCountStkUnit4)
            End If

            ' Between setter calls the same dictionary instance is returned each time, including
            ' any edits a caller has made to it.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' A single shared instance backs Empty and is created only on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As StockCountBatchWorksheet

    ''' <summary>
    ''' Every caller gets the same object, and its properties remain writable, so a value set on
    ''' Empty is visible to every other user of Empty. The lazy check has no locking, so two threads
    ''' arriving together may each build an instance, and the last assignment wins.
    ''' </summary>
    Public Shared ReadOnly Property [Empty] As StockCountBatchWorksheet
        Get
            ' Once set, _empty is never cleared, so the instance lives for the rest of the
            ' application domain.
            If _empty Is Nothing Then
                Dim emptyInstance As New StockCountBatchWorksheet
                With emptyInstance
                    ' These assignments go through the setters, but every field already holds the
                    ' value being assigned: for example, 0 = 0 fails the integer guard, and
                    ' Nothing against Nothing fails all three string clauses. No events fire, and
                    ' the cache stays unbuilt.
                    .EntityLocationSortOrder = 0
                    .StockTakeGroupSortOrder = 0
                    .StockTakeGroup = Nothing
                    .TravelPath = 0
                    .ItemGroup = Nothing
                    .Location = Nothing
                    .Entity = Nothing
                    .EntityID = 0
                    .EntityLocationID = 0
                    .ItemID = 0
                    .InventoryUnit = Nothing
                    .ItemCode = Nothing
                    .Description = Nothing
                    .StockTakeUnit1 = Nothing
                    .StockTakeUnit2 = Nothing
                    .StockTakeUnit4 = Nothing
                    .StockOnHand = 0
                    .StockOnHand1 = 0
                    .StockOnHand2 = 0
                    .StockOnHand3 = 0
                    .StockOnHand4 = 0
                    .StockTakeUnit1ReadOnly = Nothing
                    .StockTakeUnit2ReadOnly = Nothing
                    .StockTakeUnit4ReadOnly = Nothing
                    .SplitCategories = 0
                    .ShowStockTakeUnit1 = False
                    .ShowStockTakeUnit2 = False
                    .ShowInventoryUnit = False
                    .ShowStockTakeUnit4 = False
                    .VendorNumber = Nothing
                    .ShowVendorNumber = False
                    .StockCount = 0
                    .AllowGroupByItemGroup = False
                    .ShowUseByDate = False
                    .DisableCountStkUnit1 = False
                    .DisableCountStkUnit2 = False
                    .DisableCountStkInvUnit = False
                    .DisableCountStkUnit4 = False
                End With
                ' Assigned only after all properties are set, so a reader on this thread never
                ' observes a half-initialised shared instance.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Reflection returns a PropertyInfo for each of the 38 data properties, in the same order as
    ''' the Items keys; Items and Empty are not included. A new collection is built on every call.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim collection As RENVATEC.Utilities.PropertyInfoCollection
        collection = New RENVATEC.Utilities.PropertyInfoCollection()
        ' GetProperty looks up public properties by exact name and returns Nothing for a name that
        ' does not exist, so a misspelt entry adds Nothing to the collection without any error
        ' here.
        With GetType(StockCountBatchWorksheet)
            ' The string names must match the declared property names exactly, since the lookup is
            ' by name only.
            collection.Add(.GetProperty("EntityLocationSortOrder"))
            collection.Add(.GetProperty("StockTakeGroupSortOrder"))
            collection.Add(.GetProperty("StockTakeGroup"))
            collection.Add(.GetProperty("TravelPath"))
            collection.Add(.GetProperty("ItemGroup"))
            collection.Add(.GetProperty("Location"))
            collection.Add(.GetProperty("Entity"))
            collection.Add(.GetProperty("EntityID"))
            collection.Add(.GetProperty("EntityLocationID"))
            collection.Add(.GetProperty("ItemID"))
            collection.Add(.GetProperty("InventoryUnit"))
            collection.Add(.GetProperty("ItemCode"))
            collection.Add(.GetProperty("Description"))
            collection.Add(.GetProperty("StockTakeUnit1"))
            collection.Add(.GetProperty("StockTakeUnit2"))
            collection.Add(.GetProperty("StockTakeUnit4"))
            collection.Add(.GetProperty("StockOnHand"))
            collection.Add(.GetProperty("StockOnHand1"))
            collection.Add(.GetProperty("StockOnHand2"))
            collection.Add(.GetProperty("StockOnHand3"))
            collection.Add(.GetProperty("StockOnHand4"))
            collection.Add(.GetProperty("StockTakeUnit1ReadOnly"))
            collection.Add(.GetProperty("StockTakeUnit2ReadOnly"))
            collection.Add(.GetProperty("StockTakeUnit4ReadOnly"))
            collection.Add(.GetProperty("SplitCategories"))
            collection.Add(.GetProperty("ShowStockTakeUnit1"))
            collection.Add(.GetProperty("ShowStockTakeUnit2"))
            collection.Add(.GetProperty("ShowInventoryUnit"))
            collection.Add(.GetProperty("ShowStockTakeUnit4"))
            collection.Add(.GetProperty("VendorNumber"))
            collection.Add(.GetProperty("ShowVendorNumber"))
            collection.Add(.GetProperty("StockCount"))
            collection.Add(.GetProperty("AllowGroupByItemGroup"))
            collection.Add(.GetProperty("ShowUseByDate"))
            collection.Add(.GetProperty("DisableCountStkUnit1"))
            collection.Add(.GetProperty("DisableCountStkUnit2"))
            collection.Add(.GetProperty("DisableCountStkInvUnit"))
            collection.Add(.GetProperty("DisableCountStkUnit4"))
        End With

        ' The caller receives its own collection, so changing it does not affect later calls.
        Return collection
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, because the reader constructor reads one
    ''' column for each of those properties and no others.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

End Namespace
