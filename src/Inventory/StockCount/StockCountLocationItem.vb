' Holds one stock-count row for a single item at a location and builds it from a data reader, a
' dictionary or a full argument list, with every column exposed as a property that raises change
' notification. Each setter stores a value and calls OnPropertyChanged only when the value really
' differs, and it then drops the cached Items dictionary. Items is rebuilt lazily from the fields,
' so after any property change it shows the current values. Unit handling plugs into the inherited
' UOMConvertibleBase: BaseUnit is the inventory unit, DisplayUnit picks the purchase, first
' stock-take or reporting unit when CanBeConverted allows, and the two Convert overrides rewrite
' StockOnHand, StockOnHand3 and Variance through their setters. A shared Empty instance and a
' reflection-built PropertyInformation list complete the type.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Inventory.StockCount
    ''' <summary>
    ''' Marks the item for runtime serialization, which works on the private fields, so renaming or
    ''' adding a field changes the serialized shape even when no property changes.
    ''' </summary>
    <Serializable()> _
    Public Class StockCountLocationItem : Inherits UOMConvertibleBase
        'This class contains fields as per the sp. Care should be taken to ensure synchronicity when modifying
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sameAS As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionStockCountLocationDetailID As Long
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeGroup As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _locationID As Long
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeUnit1 As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeUnit2 As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeUnit4 As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand As Double
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand1 As Double
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand2 As Double
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand3 As Double
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand4 As Double
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _apply As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _readyToApply As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _readyToChange As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit1ReadOnly As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit2ReadOnly As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit3ReadOnly As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit4ReadOnly As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionStockCountLocationID As Long
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subGroupID As Long
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeGroupID As Long
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _travelPath As Integer
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoStockCount As Boolean
            ''' <summary>
            ''' The explicit = 0 on these four fields equals the Double default anyway; the loaders
            ''' and Empty also use 0 for them, whereas the other numeric columns fall back to
            ''' MinValue.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _variance As Double = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _varianceValue As Double = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHandValue As Double = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _absValue As Double = 0
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUnit As String
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorNumber As String
            ''' <summary>
            ''' Backing store for the shared Empty instance, created on the first read of Empty and
            ''' returned by every later read.
            ''' </summary>
            <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As StockCountLocationItem
            ''' <summary>
            ''' Lazily built name-to-value snapshot of all the columns, read through Items; any
            ''' setter that changes a value sets it back to Nothing, so the next Items read rebuilds
            ''' it from the current fields.
            ''' </summary>
            Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Quantities held in base units are therefore in InventoryUnit; changing InventoryUnit
        ''' changes this result and, through CanBeConverted, whether any conversion happens at all.
        ''' </summary>
        Public Overrides ReadOnly Property BaseUnit() As String
            Get
                Return Me.InventoryUnit
            End Get
        End Property

        ''' <summary>
        ''' Picks the unit label that matches UnitsToDisplay and falls back to the inventory unit.
        ''' Example: UnitsToDisplay PurchaseUnit with InventoryUnit "EA" and PurchaseUnit "CASE"
        ''' gives "CASE"; if PurchaseUnit is Nothing or empty, CanBeConverted is False and the
        ''' result is "EA".
        ''' </summary>
        Public Overrides ReadOnly Property DisplayUnit() As String
            Get
                ' CanBeConverted is checked first so that a selected unit with no name never
                ' becomes the display label.
                If CanBeConverted() Then
                    ' Only these three UnitsToDisplay choices map to their own unit. Any other
                    ' value leaves the Select without a Return and drops to the inventory unit
                    ' below, even when CanBeConverted returned True through its Case Else branch.
                    Select Case Me.UnitsToDisplay
                        Case UOMUnit.PurchaseUnit
                            Return Me.PurchaseUnit
                        Case UOMUnit.StockTakeUnit1
                            Return Me.StockTakeUnit1
                        Case UOMUnit.ReportingUnit
                            Return Me.ReportingUnit
                    End Select
                End If
                ' Also reached when InventoryUnit itself is Nothing or empty, so the label
                ' returned can be Nothing or an empty string.
                Return Me.InventoryUnit
            End Get
        End Property

#Region " Unit Conversions "

        ''' <summary>
        ''' A conversion is possible only when the inventory unit has a name and, for the three
        ''' named display choices, the target unit has one too. IsNullOrEmpty treats Nothing (the
        ''' reader fallback) and String.Empty (the dictionary and Empty value) the same way, so both
        ''' loading paths give the same answer.
        ''' </summary>
        Public Overrides Function CanBeConverted() As Boolean
            ' Example: UnitsToDisplay StockTakeUnit1 with InventoryUnit "EA" and StockTakeUnit1 ""
            ' gives False; with StockTakeUnit1 "BOX" it gives True.
            Select Case Me.UnitsToDisplay
                Case UOMUnit.PurchaseUnit
                    Return Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso [String].IsNullOrEmpty(Me.PurchaseUnit) = False
                Case UOMUnit.StockTakeUnit1
                    Return Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso [String].IsNullOrEmpty(Me.StockTakeUnit1) = False
                Case UOMUnit.ReportingUnit
                    Return Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso [String].IsNullOrEmpty(Me.ReportingUnit) = False
                ' For any other display choice only the inventory unit needs a name.
                Case Else
                    Return Not String.IsNullOrEmpty(Me.InventoryUnit)
            End Select
        End Function

        ''' <summary>
        ''' Rewrites the converted quantities in place through their property setters, so each
        ''' change clears the Items cache and raises OnPropertyChanged just as an edit from outside
        ''' would.
        ''' </summary>
        Protected Overrides Sub ConvertValuesToBaseUnits()
            ' Only StockOnHand, StockOnHand3 and Variance are converted; StockOnHand1,
            ' StockOnHand2, StockOnHand4 and the value columns keep their figures. The list in
            ' ConvertValuesToDisplayUnits names the same three, so both directions move the same
            ' fields.
            StockOnHand = ConvertQuantityToBaseUnits(StockOnHand)
            StockOnHand3 = ConvertQuantityToBaseUnits(StockOnHand3)
            Variance = ConvertQuantityToBaseUnits(Variance)
        End Sub

        ''' <summary>
        ''' Mirror of ConvertValuesToBaseUnits on the same three properties; a figure that comes out
        ''' of conversion unchanged raises no event, because the setter compares before storing.
        ''' </summary>
        Protected Overrides Sub ConvertValuesToDisplayUnits()
            StockOnHand = ConvertQuantityToDisplayUnits(StockOnHand)
            StockOnHand3 = ConvertQuantityToDisplayUnits(StockOnHand3)
            Variance = ConvertQuantityToDisplayUnits(Variance)
        End Sub

#End Region

        ''' <summary>
        ''' The string properties share one setter pattern. The three-part condition is True only
        ''' for a real change: Nothing to text, text to different text, or text to Nothing. AndAlso
        ''' binds tighter than OrElse, and short-circuiting ensures _sameAS.Equals runs only when
        ''' _sameAS is not Nothing.
        ''' </summary>
        Public Overridable Property SameAS() As String
            Get
                Return _sameAS
            End Get
            Set(ByVal value As String)
                ' Example: _sameAS Nothing and value Nothing makes all three parts False, so
                ' nothing happens; _sameAS "A" and value "a" passes the second part because
                ' String.Equals is an ordinal, case-sensitive comparison, so the change is stored
                ' and announced.
                If _sameAS Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _sameAS.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _sameAS Is Nothing Then
                    _sameAS = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("SameAS")
                End If
            End Set
        End Property

        Public Overridable Property TransactionStockCountLocationDetailID() As Long
            Get
                Return _transactionStockCountLocationDetailID
            End Get
            Set(ByVal value As Long)
                ' For value-type properties CObj boxes the value, and a boxed Long is never
                ' Nothing, so the first and third parts are always False and only the Equals
                ' comparison decides whether the value is stored, the cache cleared and the event
                ' raised.
                If CObj(_transactionStockCountLocationDetailID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _transactionStockCountLocationDetailID.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_transactionStockCountLocationDetailID) Is Nothing Then
                    _transactionStockCountLocationDetailID = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    ' The literal passed to OnPropertyChanged is the only tie between this
                    ' notification and the property, so it has to be edited along with any rename.
                    OnPropertyChanged("TransactionStockCountLocationDetailID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' StockTakeGroup is a text column beside the numeric StockTakeGroupID; the two are stored
        ''' independently and setting one never updates the other.
        ''' </summary>
        Public Overridable Property StockTakeGroup() As String
            Get
                Return _stockTakeGroup
            End Get
            Set(ByVal value As String)
                If _stockTakeGroup Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _stockTakeGroup.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _stockTakeGroup Is Nothing Then
                    _stockTakeGroup = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockTakeGroup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' SortOrder and TravelPath are plain integers taken from the row; nothing in this class
        ''' orders items by them, and they only flow into Items and PropertyInformation like the
        ''' other columns.
        ''' </summary>
        Public Overridable Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                If CObj(_sortOrder) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _sortOrder.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing Then
                    _sortOrder = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EntityID, LocationID and ItemID use Long.MinValue as the fallback handed to DataHelper
        ''' and as their Empty value, so an unfilled ID reads as MinValue, not 0.
        ''' </summary>
        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                If CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing Then
                    _entityID = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property LocationID() As Long
            Get
                Return _locationID
            End Get
            Set(ByVal value As Long)
                If CObj(_locationID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _locationID.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_locationID) Is Nothing Then
                    _locationID = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("LocationID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing ItemID leaves ItemCode and Description as they were; the class keeps no link
        ''' between them.
        ''' </summary>
        Public Overridable Property ItemID() As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                If CObj(_itemID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _itemID.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing Then
                    _itemID = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ItemCode and Description are compared ordinally in the setter, so an edit that only
        ''' alters letter case still counts as a change and raises the event.
        ''' </summary>
        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                If _itemCode Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _itemCode.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _itemCode Is Nothing Then
                    _itemCode = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                If _description Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _description.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _description Is Nothing Then
                    _description = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing InventoryUnit alters BaseUnit at once and can switch CanBeConverted between
        ''' True and False, which in turn changes DisplayUnit; the setter itself converts no stored
        ''' quantity.
        ''' </summary>
        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                If _inventoryUnit Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _inventoryUnit Is Nothing Then
                    _inventoryUnit = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' StockTakeUnit1 is the only stock-take unit that DisplayUnit and CanBeConverted can
        ''' select; StockTakeUnit2 and StockTakeUnit4 are carried as data only, and this class has
        ''' no StockTakeUnit3 property although it does have StocktakeUnit3ReadOnly.
        ''' </summary>
        Public Overridable Property StockTakeUnit1() As String
            Get
                Return _stockTakeUnit1
            End Get
            Set(ByVal value As String)
                If _stockTakeUnit1 Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _stockTakeUnit1.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _stockTakeUnit1 Is Nothing Then
                    _stockTakeUnit1 = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockTakeUnit1")
                End If
            End Set
        End Property

        Public Overridable Property StockTakeUnit2() As String
            Get
                Return _stockTakeUnit2
            End Get
            Set(ByVal value As String)
                If _stockTakeUnit2 Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _stockTakeUnit2.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _stockTakeUnit2 Is Nothing Then
                    _stockTakeUnit2 = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockTakeUnit2")
                End If
            End Set
        End Property

        Public Overridable Property StockTakeUnit4() As String
            Get
                Return _stockTakeUnit4
            End Get
            Set(ByVal value As String)
                If _stockTakeUnit4 Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _stockTakeUnit4.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _stockTakeUnit4 Is Nothing Then
                    _stockTakeUnit4 = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockTakeUnit4")
                End If
            End Set
        End Property

        ''' <summary>
        ''' StockOnHand is one of the three quantities the Convert overrides rewrite, so its stored
        ''' figure is in base or display units depending on which conversion ran last. Double.Equals
        ''' treats NaN as equal to NaN, so assigning NaN twice raises only one event.
        ''' </summary>
        Public Overridable Property StockOnHand() As Double
            Get
                Return _stockOnHand
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stockOnHand.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stockOnHand) Is Nothing Then
                    _stockOnHand = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockOnHand")
                End If
            End Set
        End Property

        ''' <summary>
        ''' StockOnHand1, StockOnHand2 and StockOnHand4 never pass through the unit conversions, so
        ''' they keep the unit they were loaded in whatever UnitsToDisplay says.
        ''' </summary>
        Public Overridable Property StockOnHand1() As Double
            Get
                Return _stockOnHand1
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand1) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stockOnHand1.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stockOnHand1) Is Nothing Then
                    _stockOnHand1 = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockOnHand1")
                End If
            End Set
        End Property

        Public Overridable Property StockOnHand2() As Double
            Get
                Return _stockOnHand2
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand2) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stockOnHand2.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stockOnHand2) Is Nothing Then
                    _stockOnHand2 = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockOnHand2")
                End If
            End Set
        End Property

        ''' <summary>
        ''' StockOnHand3 is converted together with StockOnHand and Variance, so these three always
        ''' sit in the same unit after either Convert override runs.
        ''' </summary>
        Public Overridable Property StockOnHand3() As Double
            Get
                Return _stockOnHand3
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand3) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stockOnHand3.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stockOnHand3) Is Nothing Then
                    _stockOnHand3 = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockOnHand3")
                End If
            End Set
        End Property

        Public Overridable Property StockOnHand4() As Double
            Get
                Return _stockOnHand4
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHand4) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stockOnHand4.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stockOnHand4) Is Nothing Then
                    _stockOnHand4 = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockOnHand4")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Apply, ReadyToApply and ReadyToChange are Integers loaded with Integer.MinValue as
        ''' fallback, so a flag test such as value &lt;&gt; 0 treats that fallback as set: MinValue
        ''' &lt;&gt; 0 is True.
        ''' </summary>
        Public Overridable Property Apply() As Integer
            Get
                Return _apply
            End Get
            Set(ByVal value As Integer)
                If CObj(_apply) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _apply.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_apply) Is Nothing Then
                    _apply = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("Apply")
                End If
            End Set
        End Property

        Public Overridable Property ReadyToApply() As Integer
            Get
                Return _readyToApply
            End Get
            Set(ByVal value As Integer)
                If CObj(_readyToApply) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _readyToApply.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_readyToApply) Is Nothing Then
                    _readyToApply = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("ReadyToApply")
                End If
            End Set
        End Property

        Public Overridable Property ReadyToChange() As Integer
            Get
                Return _readyToChange
            End Get
            Set(ByVal value As Integer)
                If CObj(_readyToChange) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _readyToChange.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_readyToChange) Is Nothing Then
                    _readyToChange = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("ReadyToChange")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The four StocktakeUnitNReadOnly integers are stored and exposed only; nothing in this
        ''' class consults them when choosing or converting units.
        ''' </summary>
        Public Overridable Property StocktakeUnit1ReadOnly() As Integer
            Get
                Return _stocktakeUnit1ReadOnly
            End Get
            Set(ByVal value As Integer)
                If CObj(_stocktakeUnit1ReadOnly) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stocktakeUnit1ReadOnly.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stocktakeUnit1ReadOnly) Is Nothing Then
                    _stocktakeUnit1ReadOnly = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StocktakeUnit1ReadOnly")
                End If
            End Set
        End Property

        Public Overridable Property StocktakeUnit2ReadOnly() As Integer
            Get
                Return _stocktakeUnit2ReadOnly
            End Get
            Set(ByVal value As Integer)
                If CObj(_stocktakeUnit2ReadOnly) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stocktakeUnit2ReadOnly.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stocktakeUnit2ReadOnly) Is Nothing Then
                    _stocktakeUnit2ReadOnly = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StocktakeUnit2ReadOnly")
                End If
            End Set
        End Property

        Public Overridable Property StocktakeUnit3ReadOnly() As Integer
            Get
                Return _stocktakeUnit3ReadOnly
            End Get
            Set(ByVal value As Integer)
                If CObj(_stocktakeUnit3ReadOnly) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stocktakeUnit3ReadOnly.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stocktakeUnit3ReadOnly) Is Nothing Then
                    _stocktakeUnit3ReadOnly = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StocktakeUnit3ReadOnly")
                End If
            End Set
        End Property

        Public Overridable Property StocktakeUnit4ReadOnly() As Integer
            Get
                Return _stocktakeUnit4ReadOnly
            End Get
            Set(ByVal value As Integer)
                If CObj(_stocktakeUnit4ReadOnly) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stocktakeUnit4ReadOnly.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stocktakeUnit4ReadOnly) Is Nothing Then
                    _stocktakeUnit4ReadOnly = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StocktakeUnit4ReadOnly")
                End If
            End Set
        End Property

        ''' <summary>
        ''' TransactionStockCountLocationID and TransactionStockCountLocationDetailID are
        ''' independent Long columns with the same MinValue fallback; setting one leaves the other
        ''' untouched.
        ''' </summary>
        Public Overridable Property TransactionStockCountLocationID() As Long
            Get
                Return _transactionStockCountLocationID
            End Get
            Set(ByVal value As Long)
                If CObj(_transactionStockCountLocationID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _transactionStockCountLocationID.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_transactionStockCountLocationID) Is Nothing Then
                    _transactionStockCountLocationID = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("TransactionStockCountLocationID")
                End If
            End Set
        End Property

        Public Overridable Property SubGroupID() As Long
            Get
                Return _subGroupID
            End Get
            Set(ByVal value As Long)
                If CObj(_subGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _subGroupID.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_subGroupID) Is Nothing Then
                    _subGroupID = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("SubGroupID")
                End If
            End Set
        End Property

        Public Overridable Property StockTakeGroupID() As Long
            Get
                Return _stockTakeGroupID
            End Get
            Set(ByVal value As Long)
                If CObj(_stockTakeGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stockTakeGroupID.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stockTakeGroupID) Is Nothing Then
                    _stockTakeGroupID = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockTakeGroupID")
                End If
            End Set
        End Property

        Public Overridable Property TravelPath() As Integer
            Get
                Return _travelPath
            End Get
            Set(ByVal value As Integer)
                If CObj(_travelPath) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _travelPath.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_travelPath) Is Nothing Then
                    _travelPath = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("TravelPath")
                End If
            End Set
        End Property

        ''' <summary>
        ''' AutoStockCount is the only Boolean column; its fallback and its Empty value are both
        ''' False, so a fallback and an explicit False cannot be told apart.
        ''' </summary>
        Public Overridable Property AutoStockCount() As Boolean
            Get
                Return _autoStockCount
            End Get
            Set(ByVal value As Boolean)
                If CObj(_autoStockCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _autoStockCount.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_autoStockCount) Is Nothing Then
                    _autoStockCount = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("AutoStockCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Variance is converted between units along with the stock figures, while VarianceValue,
        ''' StockOnHandValue and AbsValue are left untouched by the conversions.
        ''' </summary>
        Public Overridable Property Variance() As Double
            Get
                Return _variance
            End Get
            Set(ByVal value As Double)
                If CObj(_variance) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _variance.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_variance) Is Nothing Then
                    _variance = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("Variance")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VarianceValue, StockOnHandValue and AbsValue hold whatever the row supplied; none is
        ''' recalculated here when Variance or StockOnHand change, so editing a quantity leaves
        ''' these figures as loaded.
        ''' </summary>
        Public Overridable Property VarianceValue() As Double
            Get
                Return _varianceValue
            End Get
            Set(ByVal value As Double)
                If CObj(_varianceValue) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _varianceValue.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_varianceValue) Is Nothing Then
                    _varianceValue = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("VarianceValue")
                End If
            End Set
        End Property

        Public Overridable Property StockOnHandValue() As Double
            Get
                Return _stockOnHandValue
            End Get
            Set(ByVal value As Double)
                If CObj(_stockOnHandValue) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _stockOnHandValue.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_stockOnHandValue) Is Nothing Then
                    _stockOnHandValue = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("StockOnHandValue")
                End If
            End Set
        End Property

        Public Overridable Property AbsValue() As Double
            Get
                Return _absValue
            End Get
            Set(ByVal value As Double)
                If CObj(_absValue) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    Not CObj(value) Is Nothing AndAlso Not _absValue.Equals(value) OrElse _
                    CObj(value) Is Nothing AndAlso Not CObj(_absValue) Is Nothing Then
                    _absValue = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("AbsValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' PurchaseUnit and ReportingUnit are the labels DisplayUnit returns when UnitsToDisplay
        ''' selects them; clearing either to Nothing or "" makes CanBeConverted False for that
        ''' choice and DisplayUnit fall back to InventoryUnit.
        ''' </summary>
        Public Overridable Property PurchaseUnit() As String
            Get
                Return _purchaseUnit
            End Get
            Set(ByVal value As String)
                If _purchaseUnit Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _purchaseUnit.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _purchaseUnit Is Nothing Then
                    _purchaseUnit = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("PurchaseUnit")
                End If
            End Set
        End Property

        Public Overridable Property ReportingUnit() As String
            Get
                Return _reportingUnit
            End Get
            Set(ByVal value As String)
                If _reportingUnit Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _reportingUnit.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _reportingUnit Is Nothing Then
                    _reportingUnit = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("ReportingUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' VendorNumber is kept as a String, so codes with leading zeros stay intact; it plays no
        ''' part in unit handling.
        ''' </summary>
        Public Overridable Property VendorNumber() As String
            Get
                Return _vendorNumber
            End Get
            Set(ByVal value As String)
                If _vendorNumber Is Nothing AndAlso Not value Is Nothing OrElse _
                    Not value Is Nothing AndAlso Not _vendorNumber.Equals(value) OrElse _
                    value Is Nothing AndAlso Not _vendorNumber Is Nothing Then
                    _vendorNumber = value
                    _items = Nothing 'need to clear out cache so get clean every time
                    OnPropertyChanged("VendorNumber")
                End If
            End Set
        End Property

        'Properties - End

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Writes each field directly instead of calling the setters, so no OnPropertyChanged is
        ''' raised and _items stays Nothing until Items is first read; arguments follow the same
        ''' column order as the fields.
        ''' </summary>
        Public Sub New( _
            ByVal sameAS As String, _
            ByVal transactionStockCountLocationDetailID As Long, _
            ByVal stockTakeGroup As String, _
            ByVal sortOrder As Integer, _
            ByVal entityID As Long, _
            ByVal locationID As Long, _
            ByVal itemID As Long, _
            ByVal itemCode As String, _
            ByVal description As String, _
            ByVal inventoryUnit As String, _
            ByVal stockTakeUnit1 As String, _
            ByVal stockTakeUnit2 As String, _
            ByVal stockTakeUnit4 As String, _
            ByVal stockOnHand As Double, _
            ByVal stockOnHand1 As Double, _
            ByVal stockOnHand2 As Double, _
            ByVal stockOnHand3 As Double, _
            ByVal stockOnHand4 As Double, _
            ByVal apply As Integer, _
            ByVal readyToApply As Integer, _
            ByVal readyToChange As Integer, _
            ByVal stocktakeUnit1ReadOnly As Integer, _
            ByVal stocktakeUnit2ReadOnly As Integer, _
            ByVal stocktakeUnit3ReadOnly As Integer, _
            ByVal stocktakeUnit4ReadOnly As Integer, _
            ByVal transactionStockCountLocationID As Long, _
            ByVal subGroupID As Long, _
            ByVal stockTakeGroupID As Long, _
            ByVal travelPath As Integer, _
            ByVal autoStockCount As Boolean, _
            ByVal variance As Double, _
            ByVal varianceValue As Double, _
            ByVal stockOnHandValue As Double, _
            ByVal absValue As Double, _
            ByVal purchaseUnit As String, _
            ByVal reportingUnit As String, _
            ByVal vendorNumber As String)

            ' Values are stored exactly as given, Nothing strings included; this path substitutes
            ' no MinValue or String.Empty.
            _sameAS = sameAS
            _transactionStockCountLocationDetailID = transactionStockCountLocationDetailID
            _stockTakeGroup = stockTakeGroup
            _sortOrder = sortOrder
            _entityID = entityID
            _locationID = locationID
            _itemID = itemID
            _itemCode = itemCode
            _description = description
            _inventoryUnit = inventoryUnit
            _stockTakeUnit1 = stockTakeUnit1
            _stockTakeUnit2 = stockTakeUnit2
            _stockTakeUnit4 = stockTakeUnit4
            _stockOnHand = stockOnHand
            _stockOnHand1 = stockOnHand1
            _stockOnHand2 = stockOnHand2
            _stockOnHand3 = stockOnHand3
            _stockOnHand4 = stockOnHand4
            _apply = apply
            _readyToApply = readyToApply
            _readyToChange = readyToChange
            _stocktakeUnit1ReadOnly = stocktakeUnit1ReadOnly
            _stocktakeUnit2ReadOnly = stocktakeUnit2ReadOnly
            _stocktakeUnit3ReadOnly = stocktakeUnit3ReadOnly
            _stocktakeUnit4ReadOnly = stocktakeUnit4ReadOnly
            _transactionStockCountLocationID = transactionStockCountLocationID
            _subGroupID = subGroupID
            _stockTakeGroupID = stockTakeGroupID
            _travelPath = travelPath
            _autoStockCount = autoStockCount
            _variance = variance
            _varianceValue = varianceValue
            _stockOnHandValue = stockOnHandValue
            _absValue = absValue
            _purchaseUnit = purchaseUnit
            _reportingUnit = reportingUnit
            _vendorNumber = vendorNumber
        End Sub

        ''' <summary>
        ''' Closes the reader once this one row is read, so a caller looping over several rows of
        ''' one reader must use the two-argument overload with closeAfterRead False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the current row and never calls Read, so the caller must already have
        ''' positioned the reader on the row to load.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' String columns get Nothing as the fallback here, while the dictionary constructor
            ' uses String.Empty. CanBeConverted treats both alike, but code that tests Is Nothing
            ' or calls a method on the string will see a difference.
            _sameAS = DataHelper.TryGetValueFromReader(Of String)(reader, "SameAS", Nothing)
            _transactionStockCountLocationDetailID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionStockCountLocationDetailID", Long.MinValue)
            _stockTakeGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeGroup", Nothing)
            _sortOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SortOrder", Integer.MinValue)
            _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
            _locationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "LocationID", Long.MinValue)
            _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
            _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
            _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
            _stockTakeUnit1 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit1", Nothing)
            _stockTakeUnit2 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit2", Nothing)
            _stockTakeUnit4 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeUnit4", Nothing)
            ' Stock quantities fall back to Double.MinValue, which is a real number, so summing or
            ' averaging a fallback figure gives an enormous negative result rather than failing.
            _stockOnHand = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand", Double.MinValue)
            _stockOnHand1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand1", Double.MinValue)
            _stockOnHand2 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand2", Double.MinValue)
            _stockOnHand3 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand3", Double.MinValue)
            _stockOnHand4 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand4", Double.MinValue)
            _apply = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Apply", Integer.MinValue)
            _readyToApply = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ReadyToApply", Integer.MinValue)
            _readyToChange = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ReadyToChange", Integer.MinValue)
            _stocktakeUnit1ReadOnly = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StocktakeUnit1ReadOnly", Integer.MinValue)
            _stocktakeUnit2ReadOnly = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StocktakeUnit2ReadOnly", Integer.MinValue)
            _stocktakeUnit3ReadOnly = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StocktakeUnit3ReadOnly", Integer.MinValue)
            _stocktakeUnit4ReadOnly = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StocktakeUnit4ReadOnly", Integer.MinValue)
            _transactionStockCountLocationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionStockCountLocationID", Long.MinValue)
            _subGroupID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SubGroupID", Long.MinValue)
            _stockTakeGroupID = DataHelper.TryGetValueFromReader(Of Long)(reader, "StockTakeGroupID", Long.MinValue)
            _travelPath = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TravelPath", Integer.MinValue)
            ' AutoStockCount falls back to False on this path, the same as on the dictionary path
            ' and in Empty.
            _autoStockCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AutoStockCount", False)
            ' The four value columns fall back to 0 instead of MinValue, matching their field
            ' initialisers and Empty, so they can be totalled without a marker check.
            _variance = DataHelper.TryGetValueFromReader(Of Double)(reader, "Variance", 0)
            _varianceValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "VarianceValue", 0)
            _stockOnHandValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHandValue", 0)
            _absValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "AbsValue", 0)
            _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
            _reportingUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "ReportingUnit", Nothing)
            _vendorNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorNumber", Nothing)
            ' Closing comes only after every column has been read, since reading from a closed
            ' IDataReader fails.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same names as the reader path and as the keys Items produces, with the same
        ''' numeric and Boolean fallbacks as the reader constructor.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' String columns use String.Empty as the fallback on this path instead of Nothing.
            _sameAS = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SameAS", String.Empty)
            _transactionStockCountLocationDetailID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionStockCountLocationDetailID", Long.MinValue)
            _stockTakeGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeGroup", String.Empty)
            _sortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
            _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
            _locationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LocationID", Long.MinValue)
            _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
            _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
            _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
            _stockTakeUnit1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit1", String.Empty)
            _stockTakeUnit2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit2", String.Empty)
            _stockTakeUnit4 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeUnit4", String.Empty)
            _stockOnHand = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand", Double.MinValue)
            _stockOnHand1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand1", Double.MinValue)
            _stockOnHand2 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand2", Double.MinValue)
            _stockOnHand3 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand3", Double.MinValue)
            _stockOnHand4 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand4", Double.MinValue)
            _apply = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Apply", Integer.MinValue)
            _readyToApply = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ReadyToApply", Integer.MinValue)
            _readyToChange = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ReadyToChange", Integer.MinValue)
            _stocktakeUnit1ReadOnly = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StocktakeUnit1ReadOnly", Integer.MinValue)
            _stocktakeUnit2ReadOnly = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StocktakeUnit2ReadOnly", Integer.MinValue)
            _stocktakeUnit3ReadOnly = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StocktakeUnit3ReadOnly", Integer.MinValue)
            _stocktakeUnit4ReadOnly = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StocktakeUnit4ReadOnly", Integer.MinValue)
            _transactionStockCountLocationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionStockCountLocationID", Long.MinValue)
            _subGroupID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SubGroupID", Long.MinValue)
            _stockTakeGroupID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "StockTakeGroupID", Long.MinValue)
            _travelPath = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TravelPath", Integer.MinValue)
            _autoStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoStockCount", False)
            _variance = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Variance", 0)
            _varianceValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VarianceValue", 0)
            _stockOnHandValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHandValue", 0)
            _absValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AbsValue", 0)
            _purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
            _reportingUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportingUnit", String.Empty)
            _vendorNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorNumber", String.Empty)
        End Sub

        ''' <summary>
        ''' XmlIgnore keeps this dictionary out of XML serialization; the public read-write
        ''' properties already carry the same values.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The cache is rebuilt on first use or after a setter has cleared it; repeated
                ' reads with no changes in between return the same Dictionary instance.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Keys follow the column order and must stay unique, because Dictionary.Add
                    ' throws ArgumentException on a duplicate key. Example: read Items, set
                    ' ItemCode from "A1" to "B2", and the earlier dictionary still holds "A1"
                    ' while the next Items read holds "B2".
                    _items.Add("SameAS", _sameAS)
                    _items.Add("TransactionStockCountLocationDetailID", _transactionStockCountLocationDetailID)
                    _items.Add("StockTakeGroup", _stockTakeGroup)
                    _items.Add("SortOrder", _sortOrder)
                    _items.Add("EntityID", _entityID)
                    _items.Add("LocationID", _locationID)
                    _items.Add("ItemID", _itemID)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Description", _description)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("StockTakeUnit1", _stockTakeUnit1)
                    _items.Add("StockTakeUnit2", _stockTakeUnit2)
                    _items.Add("StockTakeUnit4", _stockTakeUnit4)
                    _items.Add("StockOnHand", _stockOnHand)
                    _items.Add("StockOnHand1", _stockOnHand1)
                    _items.Add("StockOnHand2", _stockOnHand2)
                    _items.Add("StockOnHand3", _stockOnHand3)
                    _items.Add("StockOnHand4", _stockOnHand4)
                    _items.Add("Apply", _apply)
                    _items.Add("ReadyToApply", _readyToApply)
                    _items.Add("ReadyToChange", _readyToChange)
                    _items.Add("StocktakeUnit1ReadOnly", _stocktakeUnit1ReadOnly)
                    _items.Add("StocktakeUnit2ReadOnly", _stocktakeUnit2ReadOnly)
                    _items.Add("StocktakeUnit3ReadOnly", _stocktakeUnit3ReadOnly)
                    _items.Add("StocktakeUnit4ReadOnly", _stocktakeUnit4ReadOnly)
                    _items.Add("TransactionStockCountLocationID", _transactionStockCountLocationID)
                    _items.Add("SubGroupID", _subGroupID)
                    _items.Add("StockTakeGroupID", _stockTakeGroupID)
                    _items.Add("TravelPath", _travelPath)
                    _items.Add("AutoStockCount", _autoStockCount)
                    _items.Add("Variance", _variance)
                    _items.Add("VarianceValue", _varianceValue)
                    _items.Add("StockOnHandValue", _stockOnHandValue)
                    _items.Add("AbsValue", _absValue)
                    _items.Add("PurchaseUnit", _purchaseUnit)
                    _items.Add("ReportingUnit", _reportingUnit)
                    _items.Add("VendorNumber", _vendorNumber)
                End If
                ' Callers receive the cached instance itself, so entries they add or remove
                ' persist in later Items reads until a setter clears the cache.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Shared placeholder item, built once and returned by every call.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As StockCountLocationItem
            Get
                ' The first call builds the instance; later calls go straight to the return.
                If _empty Is Nothing Then
                    ' Built through the property setters rather than the full constructor, so each
                    ' assignment that differs from the field default raises OnPropertyChanged on
                    ' this new instance and clears its cache.
                    Dim emptyInstance As New StockCountLocationItem()
                    With emptyInstance
                        ' Strings become String.Empty, the numeric columns take the same MinValue
                        ' markers the loaders use, the four value columns 0 and AutoStockCount
                        ' False.
                        .SameAS = String.Empty
                        .TransactionStockCountLocationDetailID = Long.MinValue
                        .StockTakeGroup = String.Empty
                        .SortOrder = Integer.MinValue
                        .EntityID = Long.MinValue
                        .LocationID = Long.MinValue
                        .ItemID = Long.MinValue
                        .ItemCode = String.Empty
                        .Description = String.Empty
                        .InventoryUnit = String.Empty
                        .StockTakeUnit1 = String.Empty
                        .StockTakeUnit2 = String.Empty
                        .StockTakeUnit4 = String.Empty
                        .StockOnHand = Double.MinValue
                        .StockOnHand1 = Double.MinValue
                        .StockOnHand2 = Double.MinValue
                        .StockOnHand3 = Double.MinValue
                        .StockOnHand4 = Double.MinValue
                        .Apply = Integer.MinValue
                        .ReadyToApply = Integer.MinValue
                        .ReadyToChange = Integer.MinValue
                        .StocktakeUnit1ReadOnly = Integer.MinValue
                        .StocktakeUnit2ReadOnly = Integer.MinValue
                        .StocktakeUnit3ReadOnly = Integer.MinValue
                        .StocktakeUnit4ReadOnly = Integer.MinValue
                        .TransactionStockCountLocationID = Long.MinValue
                        .SubGroupID = Long.MinValue
                        .StockTakeGroupID = Long.MinValue
                        .TravelPath = Integer.MinValue
                        .AutoStockCount = False
                        ' These 0 assignments, and AutoStockCount False, match the values the
                        ' fields already hold, so those setters store nothing and raise no event.
                        .Variance = 0
                        .VarianceValue = 0
                        .StockOnHandValue = 0
                        .AbsValue = 0
                        .PurchaseUnit = String.Empty
                        .ReportingUnit = String.Empty
                        .VendorNumber = String.Empty
                    End With
                    ' The shared field is assigned only after every property is set, so within
                    ' this flow it never refers to a partly filled instance.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call by looking up every public property by name through
        ''' reflection, in the same column order as the fields and Items.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            ' GetProperty with a bare name returns Nothing when no public property has that name,
            ' and that Nothing would still be added, so each string must track its property's name
            ' exactly.
            Dim t As Type = GetType(StockCountLocationItem)
            pic.Add(t.GetProperty("SameAS"))
            pic.Add(t.GetProperty("TransactionStockCountLocationDetailID"))
            pic.Add(t.GetProperty("StockTakeGroup"))
            pic.Add(t.GetProperty("SortOrder"))
            pic.Add(t.GetProperty("EntityID"))
            pic.Add(t.GetProperty("LocationID"))
            pic.Add(t.GetProperty("ItemID"))
            pic.Add(t.GetProperty("ItemCode"))
            pic.Add(t.GetProperty("Description"))
            pic.Add(t.GetProperty("InventoryUnit"))
            pic.Add(t.GetProperty("StockTakeUnit1"))
            pic.Add(t.GetProperty("StockTakeUnit2"))
            pic.Add(t.GetProperty("StockTakeUnit4"))
            pic.Add(t.GetProperty("StockOnHand"))
            pic.Add(t.GetProperty("StockOnHand1"))
            pic.Add(t.GetProperty("StockOnHand2"))
            pic.Add(t.GetProperty("StockOnHand3"))
            pic.Add(t.GetProperty("StockOnHand4"))
            pic.Add(t.GetProperty("Apply"))
            pic.Add(t.GetProperty("ReadyToApply"))
            pic.Add(t.GetProperty("ReadyToChange"))
            pic.Add(t.GetProperty("StocktakeUnit1ReadOnly"))
            pic.Add(t.GetProperty("StocktakeUnit2ReadOnly"))
            pic.Add(t.GetProperty("StocktakeUnit3ReadOnly"))
            pic.Add(t.GetProperty("StocktakeUnit4ReadOnly"))
            pic.Add(t.GetProperty("TransactionStockCountLocationID"))
            pic.Add(t.GetProperty("SubGroupID"))
            pic.Add(t.GetProperty("StockTakeGroupID"))
            pic.Add(t.GetProperty("TravelPath"))
            pic.Add(t.GetProperty("AutoStockCount"))
            pic.Add(t.GetProperty("Variance"))
            pic.Add(t.GetProperty("VarianceValue"))
            pic.Add(t.GetProperty("StockOnHandValue"))
            pic.Add(t.GetProperty("AbsValue"))
            pic.Add(t.GetProperty("PurchaseUnit"))
            pic.Add(t.GetProperty("ReportingUnit"))
            pic.Add(t.GetProperty("VendorNumber"))

            ' The collection is handed to the caller and no reference to it is kept here.
            Return pic
        End Function

        'Added for back compatibility for the generator
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns exactly what PropertyInformation builds, a fresh collection on every call.
            Return PropertyInformation()
        End Function

    End Class 'StockCountLocationItem
End Namespace
