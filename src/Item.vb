Option Strict On
Option Explicit On

Imports Brinofen.Common.Domain
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Data
Imports Brinofen.Common.Data

''' <summary>
''' Serializable means every instance field is part of binary serialization, including the
''' cached Items dictionary and the ItemGroup and ItemSubGroup references.
''' </summary>
<Serializable()> _
Public Class Item
    Inherits EntityBase

#Region " Fields "
    ''' <summary>
    ''' Nothing in the shown code reads or writes this field. ExpiryDays and ExpiryHours compute
    ''' their values from ExpiryTime on every read instead.
    ''' </summary>
    Private _expiryDays As Int32
    Private _expiryHours As Int32

    ''' <summary>
    ''' Hidden from debugger variable views so each value appears once, under its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Int64
    ''' <summary>
    ''' The item code comes from the import record's Name on the import path. When the value is
    ''' absent, the row and reader constructors leave it Nothing, while the dictionary constructor
    ''' and Empty make it String.Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    ''' <summary>
    ''' DescriptionWithItemCode puts this text after the code. That makes it the only text field
    ''' here that feeds a derived property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    ''' <summary>
    ''' This field is independent of _description. DescriptionWithItemCode ignores it, and no shown
    ''' code falls back to it when Description is empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description2 As String
    ''' <summary>
    ''' Barcode and OuterBarcode are separate fields with separate keys. Setting one never changes
    ''' the other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _barcode As String
    ''' <summary>
    ''' The row, reader and dictionary loaders fall back to Int64.MinValue here. The import path
    ''' copies GroupID from the record, and the parameterless constructor leaves it 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _groupID As Int64
    ''' <summary>
    ''' This field follows the common Int64 rule. A missing ItemKitID loads as Int64.MinValue, while
    ''' the parameterless and import constructors leave it 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemKitID As Int64
    ''' <summary>
    ''' Supplier is held apart from _lastVendor. The two have different keys and are set
    ''' independently, so one can change while the other keeps an older name.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplier As String
    ''' <summary>
    ''' Decimal fields loaded without a value hold Decimal.MinValue. Test for it before
    ''' arithmetic: multiplying it by more than 1, or subtracting a positive amount, throws
    ''' OverflowException.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitPrice As Decimal
    ''' <summary>
    ''' The underscore in Brand_Make is part of the name used for the property, the column, the
    ''' Items key and PropertyInformation. All four have to match for loading and reflection to find
    ''' it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brand_Make As String
    ''' <summary>
    ''' Flavour_Model follows the same naming as Brand_Make. Its string is repeated in every
    ''' constructor, in Items and in PropertyInformation.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _flavour_Model As String
    ''' <summary>
    ''' As with the other free-text fields, a missing value is Nothing from a row or reader and
    ''' String.Empty from a dictionary.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSize As String
    ''' <summary>
    ''' The explicit Nothing is the same as the default for a String. This is one of the unit fields
    ''' that stay Nothing, not String.Empty, in all three loaders and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String = Nothing
    ''' <summary>
    ''' This ID is separate from _classCode. One is an Int64 key and the other a text code, and
    ''' setting either leaves the other unchanged.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemClassID As Int64
    ''' <summary>
    ''' The sales unit is one of the unit fields that remain Nothing when absent, whichever loader
    ''' builds the item.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnit As String = Nothing
    ''' <summary>
    ''' The import path copies this from the record's InventoryUnit, so an import-built item can
    ''' have it set while the other units stay Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String = Nothing
    ''' <summary>
    ''' This cost is kept apart from _averageCost and _lastCost. All three take Decimal.MinValue
    ''' when loaded without a value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Decimal
    ''' <summary>
    ''' This is one of only two Int32 flags whose initializer and every loader fallback are 0. An
    ''' item missing the value therefore reads as 0, not as the MinValue marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockTake As Int32 = 0
    ''' <summary>
    ''' Int32 flags loaded without a value hold Int32.MinValue, not 0. A test for = 1 reads that
    ''' as off, while a test for &lt;&gt; 0 reads it as on.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockTakeAnalysis As Int32
    ''' <summary>
    ''' A missing value here loads as Int32.MinValue, unlike _performStockTake. Code comparing the
    ''' two flags side by side has to allow for that.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performSalesAnalysis As Int32
    ''' <summary>
    ''' The marker is Int64.MinValue in all three loaders, in the import constructor and in Empty. A
    ''' parameterless item starts at 0 instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSalesCategoryID As Int64
    ''' <summary>
    ''' The sub-category ID is treated like _itemSalesCategoryID: it is reset to the marker by the
    ''' import constructor and Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subCategoryID As Int64
    ''' <summary>
    ''' The base unit is one of the unit strings that stay Nothing when absent in every loader.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _baseUnit As String = Nothing
    ''' <summary>
    ''' This Int32 flag is distinct from the Boolean _includeInForecast. Each has its own key, and
    ''' changing one never updates the other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performForecast As Int32
    ''' <summary>
    ''' The forecast unit stays Nothing when absent in every loader and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forecastUnit As String = Nothing
    ''' <summary>
    ''' This is the only text field with a non-Nothing initializer. A parameterless Item therefore
    ''' starts with ClassCode "IV" while every other string is Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _classCode As String = "IV"
    ''' <summary>
    ''' There is no initializer, so the parameterless constructor leaves this Nothing. The
    ''' dictionary constructor and Empty give String.Empty, and the import constructor gives
    ''' "Regular".
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemType As String
    ''' <summary>
    ''' Like _performStockTake, this falls back to 0 everywhere. Its setter accepts any Int32, so
    ''' values other than 0 and 1 are stored as given.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxableFlag As Int32 = 0
    ''' <summary>
    ''' This field and _trackSales are two different Int32 fields with different keys,
    ''' TrackSalesFlag and TrackSales. Each setter notifies only its own name.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _trackSalesFlag As Int32
    ''' <summary>
    ''' A missing value loads as Decimal.MinValue here, so the rule on _salesUnitPrice about testing
    ''' before arithmetic applies to this field as well.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averageCost As Decimal
    ''' <summary>
    ''' The last cost is set independently of _averageCost. No shown code derives one from the
    ''' other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastCost As Decimal
    ''' <summary>
    ''' The date keeps whatever Kind it was loaded or set with. The setter's tick-only comparison
    ''' means the first Kind stored tends to stay.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastSalesDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastSalesReturnDate As Date
    ''' <summary>
    ''' The spelling LastPurcahseDate appears identically in the property, the column names, the
    ''' Items key and PropertyInformation. Loading and reflection rely on that exact match.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPurcahseDate As Date
    ''' <summary>
    ''' LastPurchaseRetrunDate is used with the same spelling everywhere it appears. A change to the
    ''' spelling in only one place breaks the match between column, key and property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPurchaseRetrunDate As Date
    ''' <summary>
    ''' The last vendor falls back to String.Empty from a dictionary and to Nothing from a row or
    ''' reader.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastVendor As String
    ''' <summary>
    ''' The manufacturer ID is reset to Int64.MinValue by the import constructor, even though its
    ''' declaration starts at 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _manufacturerID As Int64
    ''' <summary>
    ''' The import path writes 1 or 0 here from the record's Order value. A loaded item missing the
    ''' column gets Int32.MinValue instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _easyOrderFlag As Int32
    ''' <summary>
    ''' The royalty group ID follows the Int64 marker rule in every loader and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemRoyaltyGroupID As Int64
    ''' <summary>
    ''' CopyImportValues and the import constructor both assign this field. The constructor's later
    ''' assignment is the one that remains.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subGroupID As Int64

    'MX-1951 : BOM Pricing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit1 As String = Nothing
    ''' <summary>
    ''' StocktakeUnit2 behaves like StocktakeUnit1. It stays Nothing when absent and is stored as
    ''' text with an ordinal comparison.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit2 As String = Nothing
    ''' <summary>
    ''' The units are named 1, 2 and 4, and each name is repeated by hand in the constructors, in
    ''' Items and in PropertyInformation.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit4 As String = Nothing
    ''' <summary>
    ''' This field has its own TrackSales key and is never synchronised with _trackSalesFlag.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _trackSales As Int32
    ''' <summary>
    ''' The rebate is held as an Int32, not as a Boolean or an amount, and a missing value loads as
    ''' Int32.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rebate As Int32
    ''' <summary>
    ''' The stocktake group ID is reset to Int64.MinValue by the import constructor and by Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeGroupID As Int64
    ''' <summary>
    ''' The yield class ID is independent of _yieldUnitID and _yieldQty. Nothing here validates them
    ''' together.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yieldClassID As Int64
    ''' <summary>
    ''' This is an Int32 flag, while the similar _includeInForecast is Boolean. The two need
    ''' different tests: &lt;&gt; 0 or = 1 for this field, a plain Boolean for the other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _includeInYield As Int32
    ''' <summary>
    ''' When loaded without a value this holds DATETIME_NULL. Its partner _lastPriceChangeUpdatedBy
    ''' is text and falls back to Nothing or String.Empty instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPriceChange As Date
    ''' <summary>
    ''' No shown code sets this together with _lastPriceChange. Each has its own setter and
    ''' notification.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPriceChangeUpdatedBy As String
    ''' <summary>
    ''' CountType is an Int64, unlike the Int32 flags around it, and a missing value loads as
    ''' Int64.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countType As Int64
    ''' <summary>
    ''' OtherID falls back to String.Empty in the dictionary constructor and in Empty, and to
    ''' Nothing in the row and reader constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherID As String
    ''' <summary>
    ''' The update method is held as free text and compared ordinally, so "Auto" and "auto" count as
    ''' different values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUpdateMethod As String
    ''' <summary>
    ''' OrderClassID is an Int32 ID, not Int64. The import constructor still resets it to
    ''' Int32.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderClassID As Int32
    ''' <summary>
    ''' Byte.MinValue is 0, so for this field the 0 fallback and the MinValue marker are the same
    ''' value. An unset MultiOrder cannot be told apart from a real 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _multiOrder As Byte
    ''' <summary>
    ''' ExpiryDays and ExpiryHours divide this value by 24. A value of 24 gives 1 day and 0 hours,
    ''' and 23 gives 0 days and 23 hours.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expiryTime As Int32
    ''' <summary>
    ''' A missing order category loads as Int32.MinValue, and the import constructor sets the same
    ''' marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderCategoryID As Int32
    ''' <summary>
    ''' The initializer False matches every loader fallback and the import constructor, so a Boolean
    ''' field has no separate unset state.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _localOrderItem As Boolean = False
    ''' <summary>
    ''' This is the Boolean counterpart next to the Int32 _performForecast. Both are stored and
    ''' notified separately.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _includeInForecast As Boolean = False
    ''' <summary>
    ''' A missing department ID loads as Int32.MinValue. The import constructor sets that marker
    ''' explicitly.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchasesItemDeptID As Int32
    ''' <summary>
    ''' This numeric ID sits alongside the text field _brand_Make. Setting one never changes the
    ''' other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brandID As Int32
    ''' <summary>
    ''' Each numeric field's not-set marker is the MinValue of its own type. The Int16 unit IDs
    ''' use -32768, the Int32 IDs -2147483648, and the Int64 IDs Int64.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preparationUnitID As Int16
    ''' <summary>
    ''' The preparation group ID follows the Int64 marker rule, including the explicit reset in the
    ''' import constructor.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preparationGroupID As Int64
    ''' <summary>
    ''' The thaw group ID is a separate Int64 from _preparationGroupID, with its own key and marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preparationThawGroupID As Int64
    ''' <summary>
    ''' The production unit ID is an Int16 like _preparationUnitID. The import constructor does not
    ''' reset it, so an import-built item holds 0 here rather than -32768.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _productionUnitID As Int16
    ''' <summary>
    ''' This Boolean falls back to False in every loader, so false and absent look the same.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _genericItem As Boolean
    ''' <summary>
    ''' The replacement flag is stored on its own, and no shown code links it to _genericItem.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _replacementItem As Boolean
    ''' <summary>
    ''' The outer barcode is String.Empty when absent from a dictionary, and Nothing from a row or
    ''' reader.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _outerBarcode As String
    ''' <summary>
    ''' The initializer matches every fallback, so this Boolean starts and loads as False unless a
    ''' value is present.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zeroLineOnDeliveryFlag As Boolean = False
    ''' <summary>
    ''' Starts at 1, the same value every constructor and Empty fall back to.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bOMQty As Double = 1
    ''' <summary>
    ''' Nullable, so an unset status is having no value rather than a MinValue marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pLStatus As Integer?
    ''' <summary>
    ''' The yield unit ID uses the Int16 marker -32768, while the yield quantity next to it uses
    ''' Double.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yieldUnitID As Int16
    ''' <summary>
    ''' YieldQty loaded without a value holds Double.MinValue. Double arithmetic does not throw,
    ''' so doubling it quietly gives negative infinity.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yieldQty As Double
    ''' <summary>
    ''' A missing low variance loads as Decimal.MinValue. Nothing here checks it against
    ''' _highVariance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lowVariance As Decimal
    ''' <summary>
    ''' The high variance has the same Decimal.MinValue fallback as _lowVariance and is set
    ''' separately.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _highVariance As Decimal
    ''' <summary>
    ''' This Boolean falls back to False everywhere, with no unset marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _uPTDepletionItem As Boolean
    ''' <summary>
    ''' The stockroom flag is a Boolean with a False fallback in every loader and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pullFromStockroom As Boolean
    ''' <summary>
    ''' The ingredient type ID uses the Int32 marker when absent, and the import constructor leaves
    ''' it 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ingredientTypeID As Int32

    ''' <summary>
    ''' The setter compares hashes ordinally and with case, so the same hash written in different
    ''' letter case counts as a change.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bOMImportHash As String = Nothing
    ''' <summary>
    ''' The comment text stays Nothing when absent from any loader, including the dictionary
    ''' constructor.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newItemComment As String = Nothing

    ''' <summary>
    ''' Cache behind Items. Every setter sets it to Nothing on a real change, and the next read
    ''' of Items rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Enumerations "
    ''' <summary>
    ''' ItemType itself is held as text. The import constructor writes "Regular", which matches
    ''' the name of the member below.
    ''' </summary>
    Public Enum InventoryItemType
        ''' <summary>
        ''' The import constructor writes the text "Regular", so matching ItemType to this member
        ''' works by name, not by the number 0.
        ''' </summary>
        Regular = 0
        ''' <summary>
        ''' ItemType is stored as text, so an item whose ItemType is "Bom" relates to this member by
        ''' name only.
        ''' </summary>
        Bom = 1
    End Enum

    ''' <summary>
    ''' Both members have explicit values, so reordering them leaves Sales at 0 and Production at 1.
    ''' </summary>
    Public Enum BOMType
        Sales = 0
        Production = 1
    End Enum

    ''' <summary>
    ''' Members after Inventory take the next values: Packaging is 1 and Wages is 2. Inserting a
    ''' member shifts the ones after it and changes what any stored number means.
    ''' </summary>
    Public Enum Classification
        Inventory = 0
        ''' <summary>
        ''' Packaging takes the value 1 from its position after Inventory.
        ''' </summary>
        Packaging
        Wages
    End Enum
#End Region

#Region " Convenience Properties "
    ''' <summary>
    ''' Splits ExpiryTime on a base of 24. An ExpiryTime of 50 gives 2 here and 2 from
    ''' ExpiryHours. Reads go through the Overridable ExpiryTime property, so an override of it
    ''' changes this result too.
    ''' </summary>
    Public Overridable ReadOnly Property ExpiryDays() As Int32
        Get
            ' Int32.MinValue marks an unset time and is passed through unchanged instead of
            ' being divided.
            If Me.ExpiryTime = Int32.MinValue Then
                Return Int32.MinValue
            End If
            ' "/" divides as Double, and CInt rounds to the nearest whole number with halves
            ' going to even, so Floor is what truncates. 84 / 24 = 3.5 would become 4 under
            ' CInt alone, but Floor gives 3.
            Return CInt(Math.Floor(Me.ExpiryTime / 24))
        End Get
    End Property

    ''' <summary>
    ''' This property uses the same marker check as ExpiryDays, so both pass Int32.MinValue through
    ''' unchanged together.
    ''' </summary>
    Public Overridable ReadOnly Property ExpiryHours() As Int32
        Get
            If Me.ExpiryTime = Int32.MinValue Then
                ' Without this early return, Int32.MinValue Mod 24 would yield a small negative
                ' number instead of the marker.
                Return Int32.MinValue
            End If
            ' Mod gives the remaining hours: 84 Mod 24 = 12. With ExpiryDays 3, the two
            ' recombine to 3 * 24 + 12 = 84.
            Return Me.ExpiryTime Mod 24
        End Get
    End Property

    ''' <summary>
    ''' The code and the description are read through their Overridable properties, so an override
    ''' of either changes this text too.
    ''' </summary>
    Public Overridable ReadOnly Property DescriptionWithItemCode() As String
        Get
            ' & treats Nothing as an empty string. "A100" and "Flour" give "A100 Flour", a
            ' missing code gives " Flour", and with neither set the result is a single space.
            Return Me.ItemCode & " " & Me.Description
        End Get
    End Property

    ''' <summary>
    ''' Writes the fields directly instead of going through the setters. No change is raised,
    ''' and a dictionary Items has already built is not rebuilt, so calling this on a loaded
    ''' item leaves Items showing the earlier values.
    ''' </summary>
    Public Overridable Sub CopyImportValues(ByVal importRec As CustomIDMappedItemImport)
        ' Every assignment in this block writes a field directly. None of them goes through the
        ' matching property or its Overridable setter.
        With importRec
            ' The ID is taken from the record as it stands. An import-built item keeps whatever
            ' ItemID the record carries, including 0.
            _itemID = .ItemID
            ' The import record's Name is stored as the item code.
            _itemCode = .Name
            ' The description is copied as given, so a Nothing description on the record leaves
            ' the field Nothing.
            _description = .Description
            ' GroupID is copied here, and the import constructor does not overwrite it. It is one
            ' of the few IDs an import-built item keeps from the record.
            _groupID = .GroupID
            _subGroupID = .SubGroupID
            ' These flags are held as Int32: True becomes 1, anything else 0.
            _performStockTake = If(.StockCount = True, 1, 0)
            _easyOrderFlag = If(.Order = True, 1, 0)
            ' InventoryUnit is the only unit field the import path fills. The purchase, sales,
            ' base and forecast units stay Nothing.
            _inventoryUnit = .InventoryUnit
        End With
    End Sub

    Private _entityItems As IEnumerable(Of EntityItem)
#End Region

#Region " Associations "
    ''' <summary>
    ''' The property returns the stored reference, or Nothing if nothing has been assigned. A caller
    ''' that enumerates it has to handle Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property EntityItems() As IEnumerable(Of EntityItem)
        Get
            Return _entityItems
        End Get
    End Property

    ''' <summary>
    ''' This object reference is held alongside _groupID but compared to nothing. The field can
    ''' point to any group, whatever GroupID holds.
    ''' </summary>
    Private _itemGroup As BusinessObjects.ItemGroup
    ''' <summary>
    ''' Not part of Items or PropertyInformation, and setting it raises no change and does not
    ''' touch GroupID. The two are kept in step only by the caller.
    ''' </summary>
    Public Overridable Property ItemGroup() As BusinessObjects.ItemGroup
        Get
            Return _itemGroup
        End Get
        Set(ByVal value As BusinessObjects.ItemGroup)
            ' The reference is stored without an equality test, so assigning the same or a
            ' different group behaves the same way.
            _itemGroup = value
        End Set
    End Property

    ''' <summary>
    ''' This field pairs with _subGroupID in the same loose way that _itemGroup pairs with _groupID.
    ''' </summary>
    Private _itemSubGroup As BusinessObjects.ItemSubGroup
    ''' <summary>
    ''' The property is a plain pass-through like ItemGroup: no notification, no cache clearing, and
    ''' SubGroupID is left as it is.
    ''' </summary>
    Public Overridable Property ItemSubGroup() As BusinessObjects.ItemSubGroup
        Get
            Return _itemSubGroup
        End Get
        Set(ByVal value As BusinessObjects.ItemSubGroup)
            ' Assigning here leaves _items intact, because this reference is not one of the Items
            ' entries.
            _itemSubGroup = value
        End Set
    End Property

#End Region

#Region " Getters and Setters "
    ''' <summary>
    ''' Int64.MinValue in this property means the item was loaded with no ID. Empty sets the same
    ''' value.
    ''' </summary>
    Public Overridable Property ItemID() As Int64
        Get
            Return _itemID
        End Get
        Set(ByVal value As Int64)
            ' ItemID is a value type, and boxing a value type through CObj never gives
            ' Nothing. Both Nothing tests here are therefore always False, and the condition
            ' comes down to Not _itemID.Equals(value). The same holds for every numeric, Date,
            ' Boolean and Byte setter below.
            If (CObj(_itemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing)) Then
                _itemID = value
                ' Dropping the cache makes the next read of Items rebuild it from the fields.
                ' This happens before OnPropertyChanged is called, so a read of Items made from
                ' inside that call gets the new value.
                _items = Nothing
                ' The literal "ItemID" has to match the property name. A renamed property needs
                ' this string changed by hand, since nothing checks it at compile time.
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCode supplies the first part of DescriptionWithItemCode, so changing it changes that
    ''' derived text.
    ''' </summary>
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this reads: old is Nothing and new is not,
            ' or new is not Nothing and differs from old, or new is Nothing and old is not.
            ' The first clause short-circuits, so Equals is never called on a Nothing field.
            ' String.Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a
            ' change, and so does Nothing to String.Empty.
            If (_itemCode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _itemCode.Equals(value) OrElse (value Is Nothing AndAlso Not _itemCode Is Nothing)) Then
                _itemCode = value
                _items = Nothing
                ' Only "ItemCode" is named here. DescriptionWithItemCode also changes, but no
                ' separate notification is raised for it.
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Description supplies the second part of DescriptionWithItemCode.
    ''' </summary>
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _description.Equals(value) OrElse (value Is Nothing AndAlso Not _description Is Nothing)) Then
                _description = value
                _items = Nothing
                ' As with ItemCode, no notification names DescriptionWithItemCode when the
                ' description changes.
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Description2 is stored apart from Description and does not affect DescriptionWithItemCode.
    ''' </summary>
    Public Overridable Property Description2() As String
        Get
            Return _description2
        End Get
        Set(ByVal value As String)
            If (_description2 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _description2.Equals(value) OrElse (value Is Nothing AndAlso Not _description2 Is Nothing)) Then
                _description2 = value
                _items = Nothing
                OnPropertyChanged("Description2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Barcode and OuterBarcode are set and notified separately.
    ''' </summary>
    Public Overridable Property Barcode() As String
        Get
            Return _barcode
        End Get
        Set(ByVal value As String)
            If (_barcode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _barcode.Equals(value) OrElse (value Is Nothing AndAlso Not _barcode Is Nothing)) Then
                _barcode = value
                _items = Nothing
                OnPropertyChanged("Barcode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing the ID here leaves an assigned ItemGroup object as it was. After GroupID goes from
    ''' 5 to 6, ItemGroup can still be the group for 5.
    ''' </summary>
    Public Overridable Property GroupID() As Int64
        Get
            Return _groupID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_groupID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _groupID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_groupID) Is Nothing)) Then
                _groupID = value
                _items = Nothing
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A missing kit ID reads Int64.MinValue after loading, so a test for 0 does not detect it.
    ''' </summary>
    Public Overridable Property ItemKitID() As Int64
        Get
            Return _itemKitID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_itemKitID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemKitID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemKitID) Is Nothing)) Then
                _itemKitID = value
                _items = Nothing
                OnPropertyChanged("ItemKitID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The supplier is set independently of LastVendor.
    ''' </summary>
    Public Overridable Property Supplier() As String
        Get
            Return _supplier
        End Get
        Set(ByVal value As String)
            If (_supplier Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _supplier.Equals(value) OrElse (value Is Nothing AndAlso Not _supplier Is Nothing)) Then
                _supplier = value
                _items = Nothing
                OnPropertyChanged("Supplier")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Decimal.MinValue marks the price as unset in the same way the loaders do.
    ''' </summary>
    Public Overridable Property SalesUnitPrice() As Decimal
        Get
            Return _salesUnitPrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares the numeric value and ignores scale. Assigning 1.00
            ' while 1.0 is held raises no change, and the field keeps 1.0.
            If (CObj(_salesUnitPrice) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _salesUnitPrice.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_salesUnitPrice) Is Nothing)) Then
                _salesUnitPrice = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The underscore is part of the property name that the notification, the Items key and
    ''' PropertyInformation all repeat.
    ''' </summary>
    Public Overridable Property Brand_Make() As String
        Get
            Return _brand_Make
        End Get
        Set(ByVal value As String)
            If (_brand_Make Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _brand_Make.Equals(value) OrElse (value Is Nothing AndAlso Not _brand_Make Is Nothing)) Then
                _brand_Make = value
                _items = Nothing
                OnPropertyChanged("Brand_Make")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Flavour_Model is spelled identically in the notification string, the Items key and the
    ''' reflection lookup.
    ''' </summary>
    Public Overridable Property Flavour_Model() As String
        Get
            Return _flavour_Model
        End Get
        Set(ByVal value As String)
            If (_flavour_Model Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _flavour_Model.Equals(value) OrElse (value Is Nothing AndAlso Not _flavour_Model Is Nothing)) Then
                _flavour_Model = value
                _items = Nothing
                OnPropertyChanged("Flavour_Model")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemSize is free text, and its setter compares values ordinally and with case.
    ''' </summary>
    Public Overridable Property ItemSize() As String
        Get
            Return _itemSize
        End Get
        Set(ByVal value As String)
            If (_itemSize Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _itemSize.Equals(value) OrElse (value Is Nothing AndAlso Not _itemSize Is Nothing)) Then
                _itemSize = value
                _items = Nothing
                OnPropertyChanged("ItemSize")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseUnit is one of the unit properties that Empty leaves Nothing rather than
    ''' String.Empty.
    ''' </summary>
    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal value As String)
            If (_purchaseUnit Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _purchaseUnit.Equals(value) OrElse (value Is Nothing AndAlso Not _purchaseUnit Is Nothing)) Then
                _purchaseUnit = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemClassID is a numeric key unrelated to the ClassCode text. Setting either leaves the
    ''' other untouched.
    ''' </summary>
    Public Overridable Property ItemClassID() As Int64
        Get
            Return _itemClassID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_itemClassID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemClassID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemClassID) Is Nothing)) Then
                _itemClassID = value
                _items = Nothing
                OnPropertyChanged("ItemClassID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Empty and every loader leave SalesUnit Nothing when it has no value.
    ''' </summary>
    Public Overridable Property SalesUnit() As String
        Get
            Return _salesUnit
        End Get
        Set(ByVal value As String)
            If (_salesUnit Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _salesUnit.Equals(value) OrElse (value Is Nothing AndAlso Not _salesUnit Is Nothing)) Then
                _salesUnit = value
                _items = Nothing
                OnPropertyChanged("SalesUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The import path fills InventoryUnit through the field, so it raises no change when set that
    ''' way.
    ''' </summary>
    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            If (_inventoryUnit Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse (value Is Nothing AndAlso Not _inventoryUnit Is Nothing)) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The unit cost is stored on its own, and AverageCost and LastCost are not recalculated when
    ''' it changes.
    ''' </summary>
    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_inventoryUnitCost) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _inventoryUnitCost.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_inventoryUnitCost) Is Nothing)) Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The import path writes only 0 or 1 here, but the setter accepts any Int32. For example, 2 is
    ''' stored and raises a change.
    ''' </summary>
    Public Overridable Property PerformStockTake() As Int32
        Get
            Return _performStockTake
        End Get
        Set(ByVal value As Int32)
            ' Moving from 0 to Int32.MinValue counts as a change, because Equals compares the two
            ' integers exactly.
            If (CObj(_performStockTake) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _performStockTake.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_performStockTake) Is Nothing)) Then
                _performStockTake = value
                _items = Nothing
                OnPropertyChanged("PerformStockTake")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A loaded item missing this column reads Int32.MinValue, so a test for = 1 sees it as off.
    ''' </summary>
    Public Overridable Property PerformStockTakeAnalysis() As Int32
        Get
            Return _performStockTakeAnalysis
        End Get
        Set(ByVal value As Int32)
            If (CObj(_performStockTakeAnalysis) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _performStockTakeAnalysis.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_performStockTakeAnalysis) Is Nothing)) Then
                _performStockTakeAnalysis = value
                _items = Nothing
                OnPropertyChanged("PerformStockTakeAnalysis")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This flag has the same Int32.MinValue fallback as PerformStockTakeAnalysis.
    ''' </summary>
    Public Overridable Property PerformSalesAnalysis() As Int32
        Get
            Return _performSalesAnalysis
        End Get
        Set(ByVal value As Int32)
            If (CObj(_performSalesAnalysis) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _performSalesAnalysis.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_performSalesAnalysis) Is Nothing)) Then
                _performSalesAnalysis = value
                _items = Nothing
                OnPropertyChanged("PerformSalesAnalysis")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The sales category ID reads the Int64 marker after an import or Empty, not 0.
    ''' </summary>
    Public Overridable Property ItemSalesCategoryID() As Int64
        Get
            Return _itemSalesCategoryID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_itemSalesCategoryID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemSalesCategoryID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemSalesCategoryID) Is Nothing)) Then
                _itemSalesCategoryID = value
                _items = Nothing
                OnPropertyChanged("ItemSalesCategoryID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The sub-category ID is set independently of ItemSalesCategoryID. No shown code keeps the two
    ''' consistent.
    ''' </summary>
    Public Overridable Property SubCategoryID() As Int64
        Get
            Return _subCategoryID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_subCategoryID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _subCategoryID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_subCategoryID) Is Nothing)) Then
                _subCategoryID = value
                _items = Nothing
                OnPropertyChanged("SubCategoryID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' BaseUnit is compared ordinally, so "KG" and "kg" count as different units.
    ''' </summary>
    Public Overridable Property BaseUnit() As String
        Get
            Return _baseUnit
        End Get
        Set(ByVal value As String)
            If (_baseUnit Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _baseUnit.Equals(value) OrElse (value Is Nothing AndAlso Not _baseUnit Is Nothing)) Then
                _baseUnit = value
                _items = Nothing
                OnPropertyChanged("BaseUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PerformForecast is an Int32 flag, while IncludeInForecast is a Boolean. Each setter notifies
    ''' only its own name.
    ''' </summary>
    Public Overridable Property PerformForecast() As Int32
        Get
            Return _performForecast
        End Get
        Set(ByVal value As Int32)
            If (CObj(_performForecast) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _performForecast.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_performForecast) Is Nothing)) Then
                _performForecast = value
                _items = Nothing
                OnPropertyChanged("PerformForecast")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The forecast unit stays Nothing in Empty and whenever a loader finds no value.
    ''' </summary>
    Public Overridable Property ForecastUnit() As String
        Get
            Return _forecastUnit
        End Get
        Set(ByVal value As String)
            If (_forecastUnit Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _forecastUnit.Equals(value) OrElse (value Is Nothing AndAlso Not _forecastUnit Is Nothing)) Then
                _forecastUnit = value
                _items = Nothing
                OnPropertyChanged("ForecastUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A parameterless item already holds "IV", so Empty's assignment of "IV" here raises no
    ''' change. Assigning Nothing is accepted and raises one.
    ''' </summary>
    Public Overridable Property ClassCode() As String
        Get
            Return _classCode
        End Get
        Set(ByVal value As String)
            If (_classCode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _classCode.Equals(value) OrElse (value Is Nothing AndAlso Not _classCode Is Nothing)) Then
                _classCode = value
                _items = Nothing
                OnPropertyChanged("ClassCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The import constructor sets "Regular" directly in the field, and Empty sets String.Empty
    ''' through this setter.
    ''' </summary>
    Public Overridable Property ItemType() As String
        Get
            Return _itemType
        End Get
        Set(ByVal value As String)
            If (_itemType Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _itemType.Equals(value) OrElse (value Is Nothing AndAlso Not _itemType Is Nothing)) Then
                _itemType = value
                _items = Nothing
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A missing value loads as 0, so an unset TaxableFlag cannot be told apart from an explicit 0.
    ''' </summary>
    Public Overridable Property TaxableFlag() As Int32
        Get
            Return _taxableFlag
        End Get
        Set(ByVal value As Int32)
            If (CObj(_taxableFlag) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _taxableFlag.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_taxableFlag) Is Nothing)) Then
                _taxableFlag = value
                _items = Nothing
                OnPropertyChanged("TaxableFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TrackSalesFlag and TrackSales are two separate properties. Setting one raises a change only
    ''' for its own name.
    ''' </summary>
    Public Overridable Property TrackSalesFlag() As Int32
        Get
            Return _trackSalesFlag
        End Get
        Set(ByVal value As Int32)
            If (CObj(_trackSalesFlag) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _trackSalesFlag.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_trackSalesFlag) Is Nothing)) Then
                _trackSalesFlag = value
                _items = Nothing
                OnPropertyChanged("TrackSalesFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A missing value loads as Decimal.MinValue, so the overflow rule on SalesUnitPrice applies
    ''' here too.
    ''' </summary>
    Public Overridable Property AverageCost() As Decimal
        Get
            Return _averageCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_averageCost) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _averageCost.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_averageCost) Is Nothing)) Then
                _averageCost = value
                _items = Nothing
                OnPropertyChanged("AverageCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastCost follows the same Decimal.MinValue marker rule as AverageCost.
    ''' </summary>
    Public Overridable Property LastCost() As Decimal
        Get
            Return _lastCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_lastCost) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lastCost.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastCost) Is Nothing)) Then
                _lastCost = value
                _items = Nothing
                OnPropertyChanged("LastCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' After loading without a value the date holds DATETIME_NULL. After the parameterless
    ''' constructor it holds Date's default.
    ''' </summary>
    Public Overridable Property LastSalesDate() As Date
        Get
            Return _lastSalesDate
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals compares ticks only. A value that differs just in Kind is not
            ' treated as a change, and the old Kind is kept.
            If (CObj(_lastSalesDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lastSalesDate.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastSalesDate) Is Nothing)) Then
                _lastSalesDate = value
                _items = Nothing
                OnPropertyChanged("LastSalesDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The return date follows the same DATETIME_NULL fallback as LastSalesDate in all three
    ''' loaders.
    ''' </summary>
    Public Overridable Property LastSalesReturnDate() As Date
        Get
            Return _lastSalesReturnDate
        End Get
        Set(ByVal value As Date)
            If (CObj(_lastSalesReturnDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lastSalesReturnDate.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastSalesReturnDate) Is Nothing)) Then
                _lastSalesReturnDate = value
                _items = Nothing
                OnPropertyChanged("LastSalesReturnDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The notification string, the Items key and the reflection name all use this exact spelling.
    ''' </summary>
    Public Overridable Property LastPurcahseDate() As Date
        Get
            Return _lastPurcahseDate
        End Get
        Set(ByVal value As Date)
            If (CObj(_lastPurcahseDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lastPurcahseDate.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastPurcahseDate) Is Nothing)) Then
                _lastPurcahseDate = value
                _items = Nothing
                OnPropertyChanged("LastPurcahseDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The spelling here is repeated by hand in every constructor, in Items and in
    ''' PropertyInformation.
    ''' </summary>
    Public Overridable Property LastPurchaseRetrunDate() As Date
        Get
            Return _lastPurchaseRetrunDate
        End Get
        Set(ByVal value As Date)
            If (CObj(_lastPurchaseRetrunDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lastPurchaseRetrunDate.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastPurchaseRetrunDate) Is Nothing)) Then
                _lastPurchaseRetrunDate = value
                _items = Nothing
                OnPropertyChanged("LastPurchaseRetrunDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An absent vendor is String.Empty from a dictionary or Empty, and Nothing from a row or
    ''' reader.
    ''' </summary>
    Public Overridable Property LastVendor() As String
        Get
            Return _lastVendor
        End Get
        Set(ByVal value As String)
            If (_lastVendor Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _lastVendor.Equals(value) OrElse (value Is Nothing AndAlso Not _lastVendor Is Nothing)) Then
                _lastVendor = value
                _items = Nothing
                OnPropertyChanged("LastVendor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The import constructor writes Int64.MinValue straight into the field, so no change is raised
    ''' for this property on that path.
    ''' </summary>
    Public Overridable Property ManufacturerID() As Int64
        Get
            Return _manufacturerID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_manufacturerID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _manufacturerID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_manufacturerID) Is Nothing)) Then
                _manufacturerID = value
                _items = Nothing
                OnPropertyChanged("ManufacturerID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The import path stores 1 or 0 here from the record's Order value. A loader with no value
    ''' gives Int32.MinValue.
    ''' </summary>
    Public Overridable Property EasyOrderFlag() As Int32
        Get
            Return _easyOrderFlag
        End Get
        Set(ByVal value As Int32)
            If (CObj(_easyOrderFlag) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _easyOrderFlag.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_easyOrderFlag) Is Nothing)) Then
                _easyOrderFlag = value
                _items = Nothing
                OnPropertyChanged("EasyOrderFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The royalty group ID follows the Int64 marker rule.
    ''' </summary>
    Public Overridable Property ItemRoyaltyGroupID() As Int64
        Get
            Return _itemRoyaltyGroupID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_itemRoyaltyGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _itemRoyaltyGroupID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemRoyaltyGroupID) Is Nothing)) Then
                _itemRoyaltyGroupID = value
                _items = Nothing
                OnPropertyChanged("ItemRoyaltyGroupID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The import path assigns this field twice, and the second write, Int64.MinValue, is what this
    ''' getter returns.
    ''' </summary>
    Public Overridable Property SubGroupID() As Int64
        Get
            Return _subGroupID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_subGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _subGroupID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_subGroupID) Is Nothing)) Then
                _subGroupID = value
                _items = Nothing
                OnPropertyChanged("SubGroupID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stocktake units are plain strings compared ordinally. Nothing checks them against one
    ''' another.
    ''' </summary>
    Public Overridable Property StocktakeUnit1() As String
        Get
            Return _stocktakeUnit1
        End Get
        Set(ByVal value As String)
            If (_stocktakeUnit1 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _stocktakeUnit1.Equals(value) OrElse (value Is Nothing AndAlso Not _stocktakeUnit1 Is Nothing)) Then
                _stocktakeUnit1 = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit1")
            End If
        End Set
    End Property

    ''' <summary>
    ''' StocktakeUnit2 stays Nothing when absent in every loader.
    ''' </summary>
    Public Overridable Property StocktakeUnit2() As String
        Get
            Return _stocktakeUnit2
        End Get
        Set(ByVal value As String)
            If (_stocktakeUnit2 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _stocktakeUnit2.Equals(value) OrElse (value Is Nothing AndAlso Not _stocktakeUnit2 Is Nothing)) Then
                _stocktakeUnit2 = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' StocktakeUnit4 follows the same rules as the other two stocktake units.
    ''' </summary>
    Public Overridable Property StocktakeUnit4() As String
        Get
            Return _stocktakeUnit4
        End Get
        Set(ByVal value As String)
            If (_stocktakeUnit4 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _stocktakeUnit4.Equals(value) OrElse (value Is Nothing AndAlso Not _stocktakeUnit4 Is Nothing)) Then
                _stocktakeUnit4 = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit4")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TrackSales is an Int32 and has its own key, separate from TrackSalesFlag.
    ''' </summary>
    Public Overridable Property TrackSales() As Int32
        Get
            Return _trackSales
        End Get
        Set(ByVal value As Int32)
            If (CObj(_trackSales) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _trackSales.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_trackSales) Is Nothing)) Then
                _trackSales = value
                _items = Nothing
                OnPropertyChanged("TrackSales")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebate is an Int32 flag whose fallback is Int32.MinValue, so a test for &lt;&gt; 0 reads an
    ''' unset value as on.
    ''' </summary>
    Public Overridable Property Rebate() As Int32
        Get
            Return _rebate
        End Get
        Set(ByVal value As Int32)
            If (CObj(_rebate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _rebate.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_rebate) Is Nothing)) Then
                _rebate = value
                _items = Nothing
                OnPropertyChanged("Rebate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stocktake group ID takes the Int64 marker from the import constructor and from Empty.
    ''' </summary>
    Public Overridable Property StocktakeGroupID() As Int64
        Get
            Return _stocktakeGroupID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_stocktakeGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _stocktakeGroupID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_stocktakeGroupID) Is Nothing)) Then
                _stocktakeGroupID = value
                _items = Nothing
                OnPropertyChanged("StocktakeGroupID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The yield class ID is not checked against YieldUnitID or YieldQty.
    ''' </summary>
    Public Overridable Property YieldClassID() As Int64
        Get
            Return _yieldClassID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_yieldClassID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _yieldClassID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_yieldClassID) Is Nothing)) Then
                _yieldClassID = value
                _items = Nothing
                OnPropertyChanged("YieldClassID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IncludeInYield is Int32, not Boolean, so callers test it numerically.
    ''' </summary>
    Public Overridable Property IncludeInYield() As Int32
        Get
            Return _includeInYield
        End Get
        Set(ByVal value As Int32)
            If (CObj(_includeInYield) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _includeInYield.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_includeInYield) Is Nothing)) Then
                _includeInYield = value
                _items = Nothing
                OnPropertyChanged("IncludeInYield")
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastPriceChange is not updated when SalesUnitPrice changes. Each has its own setter.
    ''' </summary>
    Public Overridable Property LastPriceChange() As Date
        Get
            Return _lastPriceChange
        End Get
        Set(ByVal value As Date)
            If (CObj(_lastPriceChange) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lastPriceChange.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lastPriceChange) Is Nothing)) Then
                _lastPriceChange = value
                _items = Nothing
                OnPropertyChanged("LastPriceChange")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name of whoever made the update is set separately from the date LastPriceChange.
    ''' </summary>
    Public Overridable Property LastPriceChangeUpdatedBy() As String
        Get
            Return _lastPriceChangeUpdatedBy
        End Get
        Set(ByVal value As String)
            If (_lastPriceChangeUpdatedBy Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _lastPriceChangeUpdatedBy.Equals(value) OrElse (value Is Nothing AndAlso Not _lastPriceChangeUpdatedBy Is Nothing)) Then
                _lastPriceChangeUpdatedBy = value
                _items = Nothing
                OnPropertyChanged("LastPriceChangeUpdatedBy")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CountType is stored as an Int64 with the Int64.MinValue fallback.
    ''' </summary>
    Public Overridable Property CountType() As Int64
        Get
            Return _countType
        End Get
        Set(ByVal value As Int64)
            If (CObj(_countType) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _countType.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_countType) Is Nothing)) Then
                _countType = value
                _items = Nothing
                OnPropertyChanged("CountType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' OtherID is String.Empty when a dictionary or Empty supplies no value, and Nothing from a row
    ''' or reader.
    ''' </summary>
    Public Overridable Property OtherID() As String
        Get
            Return _otherID
        End Get
        Set(ByVal value As String)
            If (_otherID Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _otherID.Equals(value) OrElse (value Is Nothing AndAlso Not _otherID Is Nothing)) Then
                _otherID = value
                _items = Nothing
                OnPropertyChanged("OtherID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The method is held as text. Any string, including Nothing, is accepted and compared
    ''' ordinally.
    ''' </summary>
    Public Overridable Property InventoryUpdateMethod() As String
        Get
            Return _inventoryUpdateMethod
        End Get
        Set(ByVal value As String)
            If (_inventoryUpdateMethod Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _inventoryUpdateMethod.Equals(value) OrElse (value Is Nothing AndAlso Not _inventoryUpdateMethod Is Nothing)) Then
                _inventoryUpdateMethod = value
                _items = Nothing
                OnPropertyChanged("InventoryUpdateMethod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The order class ID is an Int32, and the import constructor writes Int32.MinValue directly
    ''' into its field.
    ''' </summary>
    Public Overridable Property OrderClassID() As Int32
        Get
            Return _orderClassID
        End Get
        Set(ByVal value As Int32)
            If (CObj(_orderClassID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _orderClassID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_orderClassID) Is Nothing)) Then
                _orderClassID = value
                _items = Nothing
                OnPropertyChanged("OrderClassID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Under Option Strict a caller holding an Integer must convert it with CByte, which throws
    ''' OverflowException for 256 or -1 before this setter runs.
    ''' </summary>
    Public Overridable Property MultiOrder() As Byte
        Get
            Return _multiOrder
        End Get
        Set(ByVal value As Byte)
            If (CObj(_multiOrder) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _multiOrder.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_multiOrder) Is Nothing)) Then
                _multiOrder = value
                _items = Nothing
                OnPropertyChanged("MultiOrder")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter notifies only "ExpiryTime". ExpiryDays and ExpiryHours change with it, but no
    ''' notification names them.
    ''' </summary>
    Public Overridable Property ExpiryTime() As Int32
        Get
            Return _expiryTime
        End Get
        Set(ByVal value As Int32)
            If (CObj(_expiryTime) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _expiryTime.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_expiryTime) Is Nothing)) Then
                _expiryTime = value
                _items = Nothing
                OnPropertyChanged("ExpiryTime")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The order category ID uses the Int32 marker when loaded without a value.
    ''' </summary>
    Public Overridable Property OrderCategoryID() As Int32
        Get
            Return _orderCategoryID
        End Get
        Set(ByVal value As Int32)
            If (CObj(_orderCategoryID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _orderCategoryID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_orderCategoryID) Is Nothing)) Then
                _orderCategoryID = value
                _items = Nothing
                OnPropertyChanged("OrderCategoryID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Boolean has only two states, so this setter raises a change exactly when the value flips.
    ''' </summary>
    Public Overridable Property LocalOrderItem() As Boolean
        Get
            Return _localOrderItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_localOrderItem) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _localOrderItem.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_localOrderItem) Is Nothing)) Then
                _localOrderItem = value
                _items = Nothing
                OnPropertyChanged("LocalOrderItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IncludeInForecast changes independently of the Int32 PerformForecast.
    ''' </summary>
    Public Overridable Property IncludeInForecast() As Boolean
        Get
            Return _includeInForecast
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_includeInForecast) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _includeInForecast.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_includeInForecast) Is Nothing)) Then
                _includeInForecast = value
                _items = Nothing
                OnPropertyChanged("IncludeInForecast")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The department ID is an Int32 whose unset marker is -2147483648.
    ''' </summary>
    Public Overridable Property PurchasesItemDeptID() As Int32
        Get
            Return _purchasesItemDeptID
        End Get
        Set(ByVal value As Int32)
            If (CObj(_purchasesItemDeptID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _purchasesItemDeptID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_purchasesItemDeptID) Is Nothing)) Then
                _purchasesItemDeptID = value
                _items = Nothing
                OnPropertyChanged("PurchasesItemDeptID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' BrandID is an Int32 while most IDs here are Int64, so it cannot hold values beyond Int32's
    ''' range.
    ''' </summary>
    Public Overridable Property BrandID() As Int32
        Get
            Return _brandID
        End Get
        Set(ByVal value As Int32)
            If (CObj(_brandID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _brandID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_brandID) Is Nothing)) Then
                _brandID = value
                _items = Nothing
                OnPropertyChanged("BrandID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Under Option Strict a caller with an Int32 must use CShort, which throws for 40000 because
    ''' Int16 stops at 32767.
    ''' </summary>
    Public Overridable Property PreparationUnitID() As Int16
        Get
            Return _preparationUnitID
        End Get
        Set(ByVal value As Int16)
            If (CObj(_preparationUnitID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _preparationUnitID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_preparationUnitID) Is Nothing)) Then
                _preparationUnitID = value
                _items = Nothing
                OnPropertyChanged("PreparationUnitID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The preparation group ID follows the Int64 marker rule.
    ''' </summary>
    Public Overridable Property PreparationGroupID() As Int64
        Get
            Return _preparationGroupID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_preparationGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _preparationGroupID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_preparationGroupID) Is Nothing)) Then
                _preparationGroupID = value
                _items = Nothing
                OnPropertyChanged("PreparationGroupID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The thaw group ID is separate from PreparationGroupID and notified on its own.
    ''' </summary>
    Public Overridable Property PreparationThawGroupID() As Int64
        Get
            Return _preparationThawGroupID
        End Get
        Set(ByVal value As Int64)
            If (CObj(_preparationThawGroupID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _preparationThawGroupID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_preparationThawGroupID) Is Nothing)) Then
                _preparationThawGroupID = value
                _items = Nothing
                OnPropertyChanged("PreparationThawGroupID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The import constructor leaves this Int16 at 0 rather than at the -32768 marker.
    ''' </summary>
    Public Overridable Property ProductionUnitID() As Int16
        Get
            Return _productionUnitID
        End Get
        Set(ByVal value As Int16)
            If (CObj(_productionUnitID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _productionUnitID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_productionUnitID) Is Nothing)) Then
                _productionUnitID = value
                _items = Nothing
                OnPropertyChanged("ProductionUnitID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A missing value loads as False, so false and absent cannot be told apart.
    ''' </summary>
    Public Overridable Property GenericItem() As Boolean
        Get
            Return _genericItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_genericItem) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _genericItem.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_genericItem) Is Nothing)) Then
                _genericItem = value
                _items = Nothing
                OnPropertyChanged("GenericItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReplacementItem is set independently of GenericItem.
    ''' </summary>
    Public Overridable Property ReplacementItem() As Boolean
        Get
            Return _replacementItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_replacementItem) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _replacementItem.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_replacementItem) Is Nothing)) Then
                _replacementItem = value
                _items = Nothing
                OnPropertyChanged("ReplacementItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' OuterBarcode is compared ordinally, so values differing only in case count as different.
    ''' </summary>
    Public Overridable Property OuterBarcode() As String
        Get
            Return _outerBarcode
        End Get
        Set(ByVal value As String)
            If (_outerBarcode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _outerBarcode.Equals(value) OrElse (value Is Nothing AndAlso Not _outerBarcode Is Nothing)) Then
                _outerBarcode = value
                _items = Nothing
                OnPropertyChanged("OuterBarcode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This Boolean uses the same False fallback as the other flags.
    ''' </summary>
    Public Overridable Property ZeroLineOnDeliveryFlag() As Boolean
        Get
            Return _zeroLineOnDeliveryFlag
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_zeroLineOnDeliveryFlag) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _zeroLineOnDeliveryFlag.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_zeroLineOnDeliveryFlag) Is Nothing)) Then
                _zeroLineOnDeliveryFlag = value
                _items = Nothing
                OnPropertyChanged("ZeroLineOnDeliveryFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no MinValue marker for this quantity. A missing value reads as 1, so 1 cannot
    ''' distinguish unset from explicit.
    ''' </summary>
    Public Overridable Property BOMQty() As Double
        Get
            Return _bOMQty
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, unlike =, so assigning NaN twice
            ' raises one change. It also treats 0.0 and -0.0 as equal, so switching between
            ' them raises none.
            If (CObj(_bOMQty) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _bOMQty.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_bOMQty) Is Nothing)) Then
                _bOMQty = value
                _items = Nothing
                OnPropertyChanged("BOMQty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other numeric properties, the unset state here is Nothing. Test HasValue rather
    ''' than comparing with a marker.
    ''' </summary>
    Public Overridable Property PLStatus() As Integer?
        Get
            Return _pLStatus
        End Get
        Set(ByVal value As Integer?)
            ' Integer.Equals(Object) receives the new value boxed, and an Integer? with no
            ' value boxes to Nothing, so clearing a set status counts as a change. Nothing to
            ' 5 raises a change, 5 to 5 does not, 5 to Nothing does, and Nothing to Nothing
            ' does not.
            If (Not _pLStatus.HasValue AndAlso value.HasValue) OrElse (_pLStatus.HasValue AndAlso Not _pLStatus.Value.Equals(value)) Then
                ' Assigning the Nullable keeps HasValue, so a cleared status stays cleared.
                _pLStatus = Value
                _items = Nothing
                OnPropertyChanged("PLStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' YieldUnitID uses -32768 for unset, while YieldQty uses Double.MinValue.
    ''' </summary>
    Public Overridable Property YieldUnitID() As Int16
        Get
            Return _yieldUnitID
        End Get
        Set(ByVal value As Int16)
            If (CObj(_yieldUnitID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _yieldUnitID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_yieldUnitID) Is Nothing)) Then
                _yieldUnitID = value
                _items = Nothing
                OnPropertyChanged("YieldUnitID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double.Equals compares exactly, so 0.1 + 0.2 assigned over 0.3 counts as a change.
    ''' </summary>
    Public Overridable Property YieldQty() As Double
        Get
            Return _yieldQty
        End Get
        Set(ByVal value As Double)
            If (CObj(_yieldQty) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _yieldQty.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_yieldQty) Is Nothing)) Then
                _yieldQty = value
                _items = Nothing
                OnPropertyChanged("YieldQty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing here requires LowVariance to be at or below HighVariance. Each is stored as given.
    ''' </summary>
    Public Overridable Property LowVariance() As Decimal
        Get
            Return _lowVariance
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_lowVariance) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _lowVariance.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lowVariance) Is Nothing)) Then
                _lowVariance = value
                _items = Nothing
                OnPropertyChanged("LowVariance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' HighVariance has the same Decimal.MinValue fallback as LowVariance.
    ''' </summary>
    Public Overridable Property HighVariance() As Decimal
        Get
            Return _highVariance
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_highVariance) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _highVariance.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_highVariance) Is Nothing)) Then
                _highVariance = value
                _items = Nothing
                OnPropertyChanged("HighVariance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This flag falls back to False in every loader.
    ''' </summary>
    Public Overridable Property UPTDepletionItem() As Boolean
        Get
            Return _uPTDepletionItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_uPTDepletionItem) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _uPTDepletionItem.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_uPTDepletionItem) Is Nothing)) Then
                _uPTDepletionItem = value
                _items = Nothing
                OnPropertyChanged("UPTDepletionItem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PullFromStockroom is a plain Boolean with no unset state.
    ''' </summary>
    Public Overridable Property PullFromStockroom() As Boolean
        Get
            Return _pullFromStockroom
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_pullFromStockroom) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _pullFromStockroom.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pullFromStockroom) Is Nothing)) Then
                _pullFromStockroom = value
                _items = Nothing
                OnPropertyChanged("PullFromStockroom")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ingredient type ID uses the Int32 marker from loaders and Empty, and stays 0 after the
    ''' import constructor.
    ''' </summary>
    Public Overridable Property IngredientTypeID() As Int32
        Get
            Return _ingredientTypeID
        End Get
        Set(ByVal value As Int32)
            If (CObj(_ingredientTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _ingredientTypeID.Equals(value) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_ingredientTypeID) Is Nothing)) Then
                _ingredientTypeID = value
                _items = Nothing
                OnPropertyChanged("IngredientTypeID")
            End If
        End Set
    End Property

    ''' <summary>
    '''  Gets or sets the BOM import hash that is used to save BOM imports and check to see if the source
    '''  has change.  This field is KEY to the BOM import routine.
    ''' </summary>
    Public Overridable Property BOMImportHash() As String
        Get
            Return _bOMImportHash
        End Get
        Set(ByVal value As String)
            ' String.Equals compares ordinally and with case, so a hash that differs only in
            ' letter case is treated as a new hash.
            If (_bOMImportHash Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _bOMImportHash.Equals(value) OrElse (value Is Nothing AndAlso Not _bOMImportHash Is Nothing)) Then
                _bOMImportHash = value
                _items = Nothing
                OnPropertyChanged("BOMImportHash")
            End If
        End Set
    End Property

    ''' <summary>
    ''' NewItemComment stays Nothing when absent in every loader and in Empty.
    ''' </summary>
    Public Overridable Property NewItemComment() As String
        Get
            Return _newItemComment
        End Get
        Set(ByVal value As String)
            If (_newItemComment Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _newItemComment.Equals(value) OrElse (value Is Nothing AndAlso Not _newItemComment Is Nothing)) Then
                _newItemComment = value
                _items = Nothing
                OnPropertyChanged("NewItemComment")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Builds an item from an import record and writes fields directly, so no change is raised.
    ''' Fields that neither CopyImportValues nor this constructor assign keep their declaration
    ''' values (0, False, Nothing, Date's default, or the field initializers). They do not get
    ''' the MinValue and DATETIME_NULL markers that the row, reader and dictionary constructors
    ''' fall back to.
    ''' </summary>
    Public Sub New(ByVal itemImport As CustomIDMappedItemImport)
        ' The assignments below run after this copy. For a field that both CopyImportValues
        ' and this constructor assign, the value written below is the one kept.
        CopyImportValues(itemImport)

        ' This is the same value as the field initializer, so on a fresh instance the write
        ' changes nothing.
        _localOrderItem = False
        ' The row and reader loaders leave ItemType Nothing when absent and the dictionary loader
        ' leaves String.Empty, but this path always yields "Regular".
        _itemType = "Regular"
        ' The initializer already holds "IV", so this write leaves ClassCode as it was.
        _classCode = "IV"
        ' The IDs from here on get MinValue markers, while fields not listed keep declaration
        ' values. For example, ExpiryTime stays 0, so ExpiryDays reads 0 rather than
        ' Int32.MinValue.
        _orderClassID = Int32.MinValue
        _itemClassID = Int64.MinValue
        _itemSalesCategoryID = Int64.MinValue
        _subCategoryID = Int64.MinValue
        _manufacturerID = Int64.MinValue
        _itemRoyaltyGroupID = Int64.MinValue
        _subGroupID = Int64.MinValue
        _stocktakeGroupID = Int64.MinValue
        _yieldClassID = Int64.MinValue
        ' Int16.MinValue is already an Int16, so no conversion is needed for this field.
        _preparationUnitID = Int16.MinValue
        _preparationGroupID = Int64.MinValue
        _preparationThawGroupID = Int64.MinValue
        _purchasesItemDeptID = Int32.MinValue
        _brandID = Int32.MinValue
        ' Flags such as PerformStockTakeAnalysis and TrackSalesFlag are not listed. They stay 0
        ' where a loaded item would hold Int32.MinValue, so a test for <> 0 treats the two kinds
        ' of item differently.
        _orderCategoryID = Int32.MinValue
    End Sub

    ''' <summary>
    ''' Leaves every field at its declaration value: 0, False, Nothing, Date's default, or the
    ''' initializers such as ClassCode "IV" and BOMQty 1.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Values are assigned by position. Neighbouring parameters share types, such as the four
    ''' Dates together and the runs of Int64 IDs, so a misordered call still compiles. Named
    ''' arguments guard against that.
    ''' </summary>
    Public Sub New( _
              ByVal itemID As Int64, _
              ByVal itemCode As String, _
              ByVal description As String, _
              ByVal description2 As String, _
              ByVal barcode As String, _
              ByVal groupID As Int64, _
              ByVal itemKitID As Int64, _
              ByVal supplier As String, _
              ByVal salesUnitPrice As Decimal, _
              ByVal brand_Make As String, _
              ByVal flavour_Model As String, _
              ByVal itemSize As String, _
              ByVal purchaseUnit As String, _
              ByVal itemClassID As Int64, _
              ByVal salesUnit As String, _
              ByVal inventoryUnit As String, _
              ByVal inventoryUnitCost As Decimal, _
              ByVal performStockTake As Int32, _
              ByVal performStockTakeAnalysis As Int32, _
              ByVal performSalesAnalysis As Int32, _
              ByVal itemSalesCategoryID As Int64, _
              ByVal subCategoryID As Int64, _
              ByVal baseUnit As String, _
              ByVal performForecast As Int32, _
              ByVal forecastUnit As String, _
              ByVal classCode As String, _
              ByVal itemType As String, _
              ByVal taxableFlag As Int32, _
              ByVal trackSalesFlag As Int32, _
              ByVal averageCost As Decimal, _
              ByVal lastCost As Decimal, _
              ByVal lastSalesDate As Date, _
              ByVal lastSalesReturnDate As Date, _
              ByVal lastPurcahseDate As Date, _
              ByVal lastPurchaseRetrunDate As Date, _
              ByVal lastVendor As String, _
              ByVal manufacturerID As Int64, _
              ByVal easyOrderFlag As Int32, _
              ByVal itemRoyaltyGroupID As Int64, _
              ByVal subGroupID As Int64, _
              ByVal stocktakeUnit1 As String, _
              ByVal stocktakeUnit2 As String, _
              ByVal stocktakeUnit4 As String, _
              ByVal trackSales As Int32, _
              ByVal rebate As Int32, _
              ByVal stocktakeGroupID As Int64, _
              ByVal yieldClassID As Int64, _
              ByVal includeInYield As Int32, _
              ByVal lastPriceChange As Date, _
              ByVal lastPriceChangeUpdatedBy As String, _
              ByVal countType As Int64, _
              ByVal otherID As String, _
              ByVal inventoryUpdateMethod As String, _
              ByVal orderClassID As Int32, _
              ByVal multiOrder As Byte, _
              ByVal expiryTime As Int32, _
              ByVal orderCategoryID As Int32, _
              ByVal localOrderItem As Boolean, _
              ByVal includeInForecast As Boolean, _
              ByVal purchasesItemDeptID As Int32, _
              ByVal brandID As Int32, _
              ByVal preparationUnitID As Int16, _
              ByVal preparationGroupID As Int64, _
              ByVal preparationThawGroupID As Int64, _
              ByVal productionUnitID As Int16, _
              ByVal genericItem As Boolean, _
              ByVal replacementItem As Boolean, _
              ByVal outerBarcode As String, _
              ByVal zeroLineOnDeliveryFlag As Boolean, _
              ByVal bOMQty As Double, _
              ByVal pLStatus As Integer?, _
              ByVal yieldUnitID As Int16, _
              ByVal yieldQty As Double, _
              ByVal lowVariance As Decimal, _
              ByVal highVariance As Decimal, _
              ByVal uPTDepletionItem As Boolean, _
              ByVal pullFromStockroom As Boolean, _
              ByVal ingredientTypeID As Int32, _
              ByVal bOMImportHash As String, _
              ByVal newItemComment As String)
        ' Stored as given, without change notification. The Items cache is still empty at this
        ' point, so nothing needs clearing.
        _itemID = itemID
        ' A Nothing code is stored as given, because this constructor applies no fallback.
        _itemCode = itemCode
        _description = description
        _description2 = description2
        _barcode = barcode
        _groupID = groupID
        _itemKitID = itemKitID
        _supplier = supplier
        _salesUnitPrice = salesUnitPrice
        _brand_Make = brand_Make
        _flavour_Model = flavour_Model
        _itemSize = itemSize
        _purchaseUnit = purchaseUnit
        _itemClassID = itemClassID
        _salesUnit = salesUnit
        _inventoryUnit = inventoryUnit
        _inventoryUnitCost = inventoryUnitCost
        _performStockTake = performStockTake
        _performStockTakeAnalysis = performStockTakeAnalysis
        _performSalesAnalysis = performSalesAnalysis
        _itemSalesCategoryID = itemSalesCategoryID
        _subCategoryID = subCategoryID
        _baseUnit = baseUnit
        _performForecast = performForecast
        _forecastUnit = forecastUnit
        ' Passing Nothing replaces the "IV" initializer, so a ClassCode of Nothing is possible
        ' only through this path or the setter.
        _classCode = classCode
        ' ItemType is stored exactly as passed, without the "Regular" the import path applies.
        _itemType = itemType
        _taxableFlag = taxableFlag
        _trackSalesFlag = trackSalesFlag
        _averageCost = averageCost
        _lastCost = lastCost
        _lastSalesDate = lastSalesDate
        _lastSalesReturnDate = lastSalesReturnDate
        _lastPurcahseDate = lastPurcahseDate
        _lastPurchaseRetrunDate = lastPurchaseRetrunDate
        _lastVendor = lastVendor
        _manufacturerID = manufacturerID
        _easyOrderFlag = easyOrderFlag
        _itemRoyaltyGroupID = itemRoyaltyGroupID
        _subGroupID = subGroupID
        _stocktakeUnit1 = stocktakeUnit1
        _stocktakeUnit2 = stocktakeUnit2
        _stocktakeUnit4 = stocktakeUnit4
        _trackSales = trackSales
        _rebate = rebate
        _stocktakeGroupID = stocktakeGroupID
        _yieldClassID = yieldClassID
        _includeInYield = includeInYield
        _lastPriceChange = lastPriceChange
        _lastPriceChangeUpdatedBy = lastPriceChangeUpdatedBy
        _countType = countType
        _otherID = otherID
        _inventoryUpdateMethod = inventoryUpdateMethod
        _orderClassID = orderClassID
        ' The byte is passed through unchanged, so 0 here is the same as the other paths' unset
        ' value.
        _multiOrder = multiOrder
        _expiryTime = expiryTime
        _orderCategoryID = orderCategoryID
        _localOrderItem = localOrderItem
        _includeInForecast = includeInForecast
        _purchasesItemDeptID = purchasesItemDeptID
        _brandID = brandID
        _preparationUnitID = preparationUnitID
        _preparationGroupID = preparationGroupID
        _preparationThawGroupID = preparationThawGroupID
        _productionUnitID = productionUnitID
        _genericItem = genericItem
        _replacementItem = replacementItem
        _outerBarcode = outerBarcode
        _zeroLineOnDeliveryFlag = zeroLineOnDeliveryFlag
        ' Passing 0 replaces the initializer of 1, and no other constructor produces 0 unless the
        ' source data holds 0.
        _bOMQty = bOMQty
        ' A Nullable argument with no value leaves the status unset, matching the other
        ' constructors.
        _pLStatus = pLStatus
        _yieldUnitID = yieldUnitID
        _yieldQty = yieldQty
        _lowVariance = lowVariance
        _highVariance = highVariance
        _uPTDepletionItem = uPTDepletionItem
        _pullFromStockroom = pullFromStockroom
        _ingredientTypeID = ingredientTypeID
        _bOMImportHash = bOMImportHash
        _newItemComment = newItemComment
    End Sub

    ''' <summary>
    ''' Fields are written directly, so loading raises no change notifications. Each field falls
    ''' back to the third argument when DataHelper supplies no value.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        ' The type argument is inferred from the fallback: Int64.MinValue makes the call return an
        ' Int64 that matches the field.
        _itemID = _
            DataHelper.TryGetValueFromRow(row, "ItemID", Int64.MinValue)
        ' CType gives the Nothing fallback the type String, so the call's type argument is
        ' inferred as String.
        _itemCode = _
            DataHelper.TryGetValueFromRow(row, "ItemCode", CType(Nothing, String))
        _description = _
            DataHelper.TryGetValueFromRow(row, "Description", CType(Nothing, String))
        _description2 = _
            DataHelper.TryGetValueFromRow(row, "Description2", CType(Nothing, String))
        _barcode = _
            DataHelper.TryGetValueFromRow(row, "Barcode", CType(Nothing, String))
        _groupID = _
            DataHelper.TryGetValueFromRow(row, "GroupID", Int64.MinValue)
        _itemKitID = _
            DataHelper.TryGetValueFromRow(row, "ItemKitID", Int64.MinValue)
        _supplier = _
            DataHelper.TryGetValueFromRow(row, "Supplier", CType(Nothing, String))
        ' A missing price becomes Decimal.MinValue, the marker described on _salesUnitPrice.
        _salesUnitPrice = _
            DataHelper.TryGetValueFromRow(row, "SalesUnitPrice", Decimal.MinValue)
        _brand_Make = _
            DataHelper.TryGetValueFromRow(row, "Brand_Make", CType(Nothing, String))
        _flavour_Model = _
            DataHelper.TryGetValueFromRow(row, "Flavour_Model", CType(Nothing, String))
        _itemSize = _
            DataHelper.TryGetValueFromRow(row, "ItemSize", CType(Nothing, String))
        _purchaseUnit = _
            DataHelper.TryGetValueFromRow(row, "PurchaseUnit", CType(Nothing, String))
        _itemClassID = _
            DataHelper.TryGetValueFromRow(row, "ItemClassID", Int64.MinValue)
        _salesUnit = _
            DataHelper.TryGetValueFromRow(row, "SalesUnit", CType(Nothing, String))
        _inventoryUnit = _
            DataHelper.TryGetValueFromRow(row, "InventoryUnit", CType(Nothing, String))
        _inventoryUnitCost = _
            DataHelper.TryGetValueFromRow(row, "InventoryUnitCost", Decimal.MinValue)
        ' PerformStockTake falls back to 0 rather than Int32.MinValue, matching its field
        ' initializer; TaxableFlag does the same below.
        _performStockTake = _
            DataHelper.TryGetValueFromRow(row, "PerformStockTake", 0)
        _performStockTakeAnalysis = _
            DataHelper.TryGetValueFromRow(row, "PerformStockTakeAnalysis", Int32.MinValue)
        _performSalesAnalysis = _
            DataHelper.TryGetValueFromRow(row, "PerformSalesAnalysis", Int32.MinValue)
        _itemSalesCategoryID = _
            DataHelper.TryGetValueFromRow(row, "ItemSalesCategoryID", Int64.MinValue)
        _subCategoryID = _
            DataHelper.TryGetValueFromRow(row, "SubCategoryID", Int64.MinValue)
        _baseUnit = _
            DataHelper.TryGetValueFromRow(row, "BaseUnit", CType(Nothing, String))
        _performForecast = _
            DataHelper.TryGetValueFromRow(row, "PerformForecast", Int32.MinValue)
        _forecastUnit = _
            DataHelper.TryGetValueFromRow(row, "ForecastUnit", CType(Nothing, String))
        ' "IV" is the fallback in every constructor, in Empty and in the field initializer.
        ' Changing it in only one place makes these disagree.
        _classCode = _
            DataHelper.TryGetValueFromRow(row, "ClassCode", "IV")
        _itemType = _
            DataHelper.TryGetValueFromRow(row, "ItemType", CType(Nothing, String))
        _taxableFlag = _
            DataHelper.TryGetValueFromRow(row, "TaxableFlag", 0)
        ' Unlike TaxableFlag just above, a missing TrackSalesFlag becomes Int32.MinValue.
        _trackSalesFlag = _
            DataHelper.TryGetValueFromRow(row, "TrackSalesFlag", Int32.MinValue)
        _averageCost = _
            DataHelper.TryGetValueFromRow(row, "AverageCost", Decimal.MinValue)
        _lastCost = _
            DataHelper.TryGetValueFromRow(row, "LastCost", Decimal.MinValue)
        ' Dates loaded without a value hold DATETIME_NULL. Dates the parameterless or import
        ' constructor never assigns hold Date's default instead.
        _lastSalesDate = _
            DataHelper.TryGetValueFromRow(row, "LastSalesDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastSalesReturnDate = _
            DataHelper.TryGetValueFromRow(row, "LastSalesReturnDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastPurcahseDate = _
            DataHelper.TryGetValueFromRow(row, "LastPurcahseDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastPurchaseRetrunDate = _
            DataHelper.TryGetValueFromRow(row, "LastPurchaseRetrunDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastVendor = _
            DataHelper.TryGetValueFromRow(row, "LastVendor", CType(Nothing, String))
        _manufacturerID = _
            DataHelper.TryGetValueFromRow(row, "ManufacturerID", Int64.MinValue)
        ' A missing EasyOrderFlag column gives Int32.MinValue, while the import path gives 0 or 1.
        _easyOrderFlag = _
            DataHelper.TryGetValueFromRow(row, "EasyOrderFlag", Int32.MinValue)
        _itemRoyaltyGroupID = _
            DataHelper.TryGetValueFromRow(row, "ItemRoyaltyGroupID", Int64.MinValue)
        _subGroupID = _
            DataHelper.TryGetValueFromRow(row, "SubGroupID", Int64.MinValue)
        _stocktakeUnit1 = _
            DataHelper.TryGetValueFromRow(row, "StocktakeUnit1", CType(Nothing, String))
        _stocktakeUnit2 = _
            DataHelper.TryGetValueFromRow(row, "StocktakeUnit2", CType(Nothing, String))
        _stocktakeUnit4 = _
            DataHelper.TryGetValueFromRow(row, "StocktakeUnit4", CType(Nothing, String))
        _trackSales = _
            DataHelper.TryGetValueFromRow(row, "TrackSales", Int32.MinValue)
        _rebate = _
            DataHelper.TryGetValueFromRow(row, "Rebate", Int32.MinValue)
        _stocktakeGroupID = _
            DataHelper.TryGetValueFromRow(row, "StocktakeGroupID", Int64.MinValue)
        _yieldClassID = _
            DataHelper.TryGetValueFromRow(row, "YieldClassID", Int64.MinValue)
        _includeInYield = _
            DataHelper.TryGetValueFromRow(row, "IncludeInYield", Int32.MinValue)
        _lastPriceChange = _
            DataHelper.TryGetValueFromRow(row, "LastPriceChange", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastPriceChangeUpdatedBy = _
            DataHelper.TryGetValueFromRow(row, "LastPriceChangeUpdatedBy", CType(Nothing, String))
        _countType = _
            DataHelper.TryGetValueFromRow(row, "CountType", Int64.MinValue)
        _otherID = _
            DataHelper.TryGetValueFromRow(row, "OtherID", CType(Nothing, String))
        _inventoryUpdateMethod = _
            DataHelper.TryGetValueFromRow(row, "InventoryUpdateMethod", CType(Nothing, String))
        _orderClassID = _
            DataHelper.TryGetValueFromRow(row, "OrderClassID", Int32.MinValue)
        ' The literal 0 is an Integer. Without the Byte cast, the type argument would be
        ' inferred as Integer, and Option Strict On would reject assigning the result to the
        ' Byte field.
        _multiOrder = _
            DataHelper.TryGetValueFromRow(row, "MultiOrder", CType(0, Byte))
        _expiryTime = _
            DataHelper.TryGetValueFromRow(row, "ExpiryTime", Int32.MinValue)
        _orderCategoryID = _
            DataHelper.TryGetValueFromRow(row, "OrderCategoryID", Int32.MinValue)
        _localOrderItem = _
            DataHelper.TryGetValueFromRow(row, "LocalOrderItem", False)
        _includeInForecast = _
            DataHelper.TryGetValueFromRow(row, "IncludeInForecast", False)
        _purchasesItemDeptID = _
            DataHelper.TryGetValueFromRow(row, "PurchasesItemDeptID", Int32.MinValue)
        _brandID = _
            DataHelper.TryGetValueFromRow(row, "BrandID", Int32.MinValue)
        ' The Int16 fallback makes the type argument Int16. With an Integer fallback, Option
        ' Strict would reject assigning the result to this field.
        _preparationUnitID = _
            DataHelper.TryGetValueFromRow(row, "PreparationUnitID", CType(Int16.MinValue, Int16))
        _preparationGroupID = _
            DataHelper.TryGetValueFromRow(row, "PreparationGroupID", Int64.MinValue)
        _preparationThawGroupID = _
            DataHelper.TryGetValueFromRow(row, "PreparationThawGroupID", Int64.MinValue)
        _productionUnitID = _
            DataHelper.TryGetValueFromRow(row, "ProductionUnitID", CType(Int16.MinValue, Int16))
        _genericItem = _
            DataHelper.TryGetValueFromRow(row, "GenericItem", False)
        _replacementItem = _
            DataHelper.TryGetValueFromRow(row, "ReplacementItem", False)
        _outerBarcode = _
            DataHelper.TryGetValueFromRow(row, "OuterBarcode", CType(Nothing, String))
        _zeroLineOnDeliveryFlag = _
            DataHelper.TryGetValueFromRow(row, "ZeroLineOnDeliveryFlag", False)
        ' 1.0R is a Double literal matching the field. A missing quantity falls back to 1, as
        ' in the field initializer and Empty, not to a MinValue marker.
        _bOMQty = _
            DataHelper.TryGetValueFromRow(row, "BOMQty", 1.0R)
        ' Nothing carries no type of its own, so the type argument is given explicitly. The
        ' fallback leaves the status with no value.
        _pLStatus = _
            DataHelper.TryGetValueFromRow(Of Integer?)(row, "PLStatus", Nothing)
        _yieldUnitID = _
            DataHelper.TryGetValueFromRow(row, "YieldUnitID", CType(Int16.MinValue, Int16))
        ' Double.MinValue is the most negative finite Double, not the smallest positive one, so
        ' this marker is far below zero.
        _yieldQty = _
            DataHelper.TryGetValueFromRow(row, "YieldQty", Double.MinValue)
        _lowVariance = _
            DataHelper.TryGetValueFromRow(row, "LowVariance", Decimal.MinValue)
        _highVariance = _
            DataHelper.TryGetValueFromRow(row, "HighVariance", Decimal.MinValue)
        _uPTDepletionItem = _
            DataHelper.TryGetValueFromRow(row, "UPTDepletionItem", False)
        _pullFromStockroom = _
            DataHelper.TryGetValueFromRow(row, "PullFromStockroom", False)
        _ingredientTypeID = _
            DataHelper.TryGetValueFromRow(row, "IngredientTypeID", Int32.MinValue)
        _bOMImportHash = _
            DataHelper.TryGetValueFromRow(row, "BOMImportHash", CType(Nothing, String))
        _newItemComment = _
            DataHelper.TryGetValueFromRow(row, "NewItemComment", CType(Nothing, String))
    End Sub

    ''' <summary>
    ''' Closes the reader once this item is read. A caller looping over rows with Read must use
    ''' the overload below with closeAfterRead False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Chaining keeps all field reading in the two-argument constructor, so this overload only
        ' decides whether the reader is closed.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is on now; it never calls Read, so the caller must have
    ''' advanced the reader first. Each field falls back to the third argument given to
    ''' DataHelper.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The column names match the row constructor one for one, so a field added to one loader
        ' needs the same name in the other and in Items.
        _itemID = _
            DataHelper.TryGetValueFromReader(reader, "ItemID", Int64.MinValue)
        _itemCode = _
            DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _description = _
            DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _description2 = _
            DataHelper.TryGetValueFromReader(reader, "Description2", CType(Nothing, String))
        _barcode = _
            DataHelper.TryGetValueFromReader(reader, "Barcode", CType(Nothing, String))
        _groupID = _
            DataHelper.TryGetValueFromReader(reader, "GroupID", Int64.MinValue)
        _itemKitID = _
            DataHelper.TryGetValueFromReader(reader, "ItemKitID", Int64.MinValue)
        _supplier = _
            DataHelper.TryGetValueFromReader(reader, "Supplier", CType(Nothing, String))
        _salesUnitPrice = _
            DataHelper.TryGetValueFromReader(reader, "SalesUnitPrice", Decimal.MinValue)
        _brand_Make = _
            DataHelper.TryGetValueFromReader(reader, "Brand_Make", CType(Nothing, String))
        _flavour_Model = _
            DataHelper.TryGetValueFromReader(reader, "Flavour_Model", CType(Nothing, String))
        _itemSize = _
            DataHelper.TryGetValueFromReader(reader, "ItemSize", CType(Nothing, String))
        _purchaseUnit = _
            DataHelper.TryGetValueFromReader(reader, "PurchaseUnit", CType(Nothing, String))
        _itemClassID = _
            DataHelper.TryGetValueFromReader(reader, "ItemClassID", Int64.MinValue)
        _salesUnit = _
            DataHelper.TryGetValueFromReader(reader, "SalesUnit", CType(Nothing, String))
        _inventoryUnit = _
            DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
        _inventoryUnitCost = _
            DataHelper.TryGetValueFromReader(reader, "InventoryUnitCost", Decimal.MinValue)
        _performStockTake = _
            DataHelper.TryGetValueFromReader(reader, "PerformStockTake", 0)
        _performStockTakeAnalysis = _
            DataHelper.TryGetValueFromReader(reader, "PerformStockTakeAnalysis", Int32.MinValue)
        _performSalesAnalysis = _
            DataHelper.TryGetValueFromReader(reader, "PerformSalesAnalysis", Int32.MinValue)
        _itemSalesCategoryID = _
            DataHelper.TryGetValueFromReader(reader, "ItemSalesCategoryID", Int64.MinValue)
        _subCategoryID = _
            DataHelper.TryGetValueFromReader(reader, "SubCategoryID", Int64.MinValue)
        _baseUnit = _
            DataHelper.TryGetValueFromReader(reader, "BaseUnit", CType(Nothing, String))
        _performForecast = _
            DataHelper.TryGetValueFromReader(reader, "PerformForecast", Int32.MinValue)
        _forecastUnit = _
            DataHelper.TryGetValueFromReader(reader, "ForecastUnit", CType(Nothing, String))
        ' As in the row constructor, a missing class code becomes "IV" here.
        _classCode = _
            DataHelper.TryGetValueFromReader(reader, "ClassCode", "IV")
        _itemType = _
            DataHelper.TryGetValueFromReader(reader, "ItemType", CType(Nothing, String))
        _taxableFlag = _
            DataHelper.TryGetValueFromReader(reader, "TaxableFlag", 0)
        _trackSalesFlag = _
            DataHelper.TryGetValueFromReader(reader, "TrackSalesFlag", Int32.MinValue)
        _averageCost = _
            DataHelper.TryGetValueFromReader(reader, "AverageCost", Decimal.MinValue)
        _lastCost = _
            DataHelper.TryGetValueFromReader(reader, "LastCost", Decimal.MinValue)
        _lastSalesDate = _
            DataHelper.TryGetValueFromReader(reader, "LastSalesDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastSalesReturnDate = _
            DataHelper.TryGetValueFromReader(reader, "LastSalesReturnDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastPurcahseDate = _
            DataHelper.TryGetValueFromReader(reader, "LastPurcahseDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastPurchaseRetrunDate = _
            DataHelper.TryGetValueFromReader(reader, "LastPurchaseRetrunDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastVendor = _
            DataHelper.TryGetValueFromReader(reader, "LastVendor", CType(Nothing, String))
        _manufacturerID = _
            DataHelper.TryGetValueFromReader(reader, "ManufacturerID", Int64.MinValue)
        _easyOrderFlag = _
            DataHelper.TryGetValueFromReader(reader, "EasyOrderFlag", Int32.MinValue)
        _itemRoyaltyGroupID = _
            DataHelper.TryGetValueFromReader(reader, "ItemRoyaltyGroupID", Int64.MinValue)
        _subGroupID = _
            DataHelper.TryGetValueFromReader(reader, "SubGroupID", Int64.MinValue)
        _stocktakeUnit1 = _
            DataHelper.TryGetValueFromReader(reader, "StocktakeUnit1", CType(Nothing, String))
        _stocktakeUnit2 = _
            DataHelper.TryGetValueFromReader(reader, "StocktakeUnit2", CType(Nothing, String))
        _stocktakeUnit4 = _
            DataHelper.TryGetValueFromReader(reader, "StocktakeUnit4", CType(Nothing, String))
        _trackSales = _
            DataHelper.TryGetValueFromReader(reader, "TrackSales", Int32.MinValue)
        _rebate = _
            DataHelper.TryGetValueFromReader(reader, "Rebate", Int32.MinValue)
        _stocktakeGroupID = _
            DataHelper.TryGetValueFromReader(reader, "StocktakeGroupID", Int64.MinValue)
        _yieldClassID = _
            DataHelper.TryGetValueFromReader(reader, "YieldClassID", Int64.MinValue)
        _includeInYield = _
            DataHelper.TryGetValueFromReader(reader, "IncludeInYield", Int32.MinValue)
        _lastPriceChange = _
            DataHelper.TryGetValueFromReader(reader, "LastPriceChange", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastPriceChangeUpdatedBy = _
            DataHelper.TryGetValueFromReader(reader, "LastPriceChangeUpdatedBy", CType(Nothing, String))
        _countType = _
            DataHelper.TryGetValueFromReader(reader, "CountType", Int64.MinValue)
        _otherID = _
            DataHelper.TryGetValueFromReader(reader, "OtherID", CType(Nothing, String))
        _inventoryUpdateMethod = _
            DataHelper.TryGetValueFromReader(reader, "InventoryUpdateMethod", CType(Nothing, String))
        _orderClassID = _
            DataHelper.TryGetValueFromReader(reader, "OrderClassID", Int32.MinValue)
        ' A Byte fallback is needed for the same reason as in the row constructor, with the reader
        ' variant of the helper.
        _multiOrder = _
            DataHelper.TryGetValueFromReader(reader, "MultiOrder", CType(0, Byte))
        _expiryTime = _
            DataHelper.TryGetValueFromReader(reader, "ExpiryTime", Int32.MinValue)
        _orderCategoryID = _
            DataHelper.TryGetValueFromReader(reader, "OrderCategoryID", Int32.MinValue)
        _localOrderItem = _
            DataHelper.TryGetValueFromReader(reader, "LocalOrderItem", False)
        _includeInForecast = _
            DataHelper.TryGetValueFromReader(reader, "IncludeInForecast", False)
        _purchasesItemDeptID = _
            DataHelper.TryGetValueFromReader(reader, "PurchasesItemDeptID", Int32.MinValue)
        _brandID = _
            DataHelper.TryGetValueFromReader(reader, "BrandID", Int32.MinValue)
        _preparationUnitID = _
            DataHelper.TryGetValueFromReader(reader, "PreparationUnitID", CType(Int16.MinValue, Int16))
        _preparationGroupID = _
            DataHelper.TryGetValueFromReader(reader, "PreparationGroupID", Int64.MinValue)
        _preparationThawGroupID = _
            DataHelper.TryGetValueFromReader(reader, "PreparationThawGroupID", Int64.MinValue)
        _productionUnitID = _
            DataHelper.TryGetValueFromReader(reader, "ProductionUnitID", CType(Int16.MinValue, Int16))
        _genericItem = _
            DataHelper.TryGetValueFromReader(reader, "GenericItem", False)
        _replacementItem = _
            DataHelper.TryGetValueFromReader(reader, "ReplacementItem", False)
        _outerBarcode = _
            DataHelper.TryGetValueFromReader(reader, "OuterBarcode", CType(Nothing, String))
        _zeroLineOnDeliveryFlag = _
            DataHelper.TryGetValueFromReader(reader, "ZeroLineOnDeliveryFlag", False)
        _bOMQty = _
            DataHelper.TryGetValueFromReader(reader, "BOMQty", 1.0R)
        ' An explicit Integer? type argument lets Nothing stand for no status.
        _pLStatus = _
            DataHelper.TryGetValueFromReader(Of Integer?)(reader, "PLStatus", Nothing)
        _yieldUnitID = _
            DataHelper.TryGetValueFromReader(reader, "YieldUnitID", CType(Int16.MinValue, Int16))
        _yieldQty = _
            DataHelper.TryGetValueFromReader(reader, "YieldQty", Double.MinValue)
        _lowVariance = _
            DataHelper.TryGetValueFromReader(reader, "LowVariance", Decimal.MinValue)
        _highVariance = _
            DataHelper.TryGetValueFromReader(reader, "HighVariance", Decimal.MinValue)
        _uPTDepletionItem = _
            DataHelper.TryGetValueFromReader(reader, "UPTDepletionItem", False)
        _pullFromStockroom = _
            DataHelper.TryGetValueFromReader(reader, "PullFromStockroom", False)
        _ingredientTypeID = _
            DataHelper.TryGetValueFromReader(reader, "IngredientTypeID", Int32.MinValue)
        _bOMImportHash = _
            DataHelper.TryGetValueFromReader(reader, "BOMImportHash", CType(Nothing, String))
        _newItemComment = _
            DataHelper.TryGetValueFromReader(reader, "NewItemComment", CType(Nothing, String))

        ' The close is reached only after every field is read. If a read throws, it is skipped
        ' and the reader is left for the caller to close.
        If closeAfterRead Then
            ' Close ends the reader, so any later Read by the caller fails. Looping callers pass
            ' False here.
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' When a key is absent, most text fields fall back to String.Empty here, where the row and
    ''' reader constructors fall back to Nothing. The unit fields, BOMImportHash and
    ''' NewItemComment fall back to Nothing in all three. Code that tests for Nothing will
    ''' therefore see a dictionary-built item differently. Empty uses these same fallbacks.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The dictionary helper takes the same column names as the row and reader loaders, so one
        ' set of keys fits all three.
        _itemID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
        _itemCode = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = _
            DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _description2 = _
            DataHelper.TryGetValueFromDictionary(dictionary, "Description2", String.Empty)
        _barcode = _
            DataHelper.TryGetValueFromDictionary(dictionary, "Barcode", String.Empty)
        _groupID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "GroupID", Int64.MinValue)
        _itemKitID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ItemKitID", Int64.MinValue)
        _supplier = _
            DataHelper.TryGetValueFromDictionary(dictionary, "Supplier", String.Empty)
        _salesUnitPrice = _
            DataHelper.TryGetValueFromDictionary(dictionary, "SalesUnitPrice", Decimal.MinValue)
        _brand_Make = _
            DataHelper.TryGetValueFromDictionary(dictionary, "Brand_Make", String.Empty)
        _flavour_Model = _
            DataHelper.TryGetValueFromDictionary(dictionary, "Flavour_Model", String.Empty)
        _itemSize = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ItemSize", String.Empty)
        ' PurchaseUnit falls back to Nothing, while ItemCode above falls back to String.Empty. An
        ' item built from an empty dictionary therefore has "" for the code but Nothing for this
        ' unit.
        _purchaseUnit = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseUnit", CType(Nothing, String))
        _itemClassID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ItemClassID", Int64.MinValue)
        _salesUnit = _
            DataHelper.TryGetValueFromDictionary(dictionary, "SalesUnit", CType(Nothing, String))
        _inventoryUnit = _
            DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", CType(Nothing, String))
        _inventoryUnitCost = _
            DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitCost", Decimal.MinValue)
        _performStockTake = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PerformStockTake", 0)
        _performStockTakeAnalysis = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PerformStockTakeAnalysis", Int32.MinValue)
        _performSalesAnalysis = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PerformSalesAnalysis", Int32.MinValue)
        _itemSalesCategoryID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ItemSalesCategoryID", Int64.MinValue)
        _subCategoryID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "SubCategoryID", Int64.MinValue)
        _baseUnit = _
            DataHelper.TryGetValueFromDictionary(dictionary, "BaseUnit", CType(Nothing, String))
        _performForecast = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PerformForecast", Int32.MinValue)
        _forecastUnit = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ForecastUnit", CType(Nothing, String))
        _classCode = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ClassCode", "IV")
        ' ItemType becomes String.Empty here, Nothing from a row or reader, and "Regular" from an
        ' import. That gives three different results for an absent value.
        _itemType = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ItemType", String.Empty)
        _taxableFlag = _
            DataHelper.TryGetValueFromDictionary(dictionary, "TaxableFlag", 0)
        _trackSalesFlag = _
            DataHelper.TryGetValueFromDictionary(dictionary, "TrackSalesFlag", Int32.MinValue)
        _averageCost = _
            DataHelper.TryGetValueFromDictionary(dictionary, "AverageCost", Decimal.MinValue)
        _lastCost = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LastCost", Decimal.MinValue)
        _lastSalesDate = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LastSalesDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastSalesReturnDate = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LastSalesReturnDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastPurcahseDate = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LastPurcahseDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastPurchaseRetrunDate = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LastPurchaseRetrunDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _lastVendor = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LastVendor", String.Empty)
        _manufacturerID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ManufacturerID", Int64.MinValue)
        _easyOrderFlag = _
            DataHelper.TryGetValueFromDictionary(dictionary, "EasyOrderFlag", Int32.MinValue)
        _itemRoyaltyGroupID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ItemRoyaltyGroupID", Int64.MinValue)
        _subGroupID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "SubGroupID", Int64.MinValue)
        _stocktakeUnit1 = _
            DataHelper.TryGetValueFromDictionary(dictionary, "StocktakeUnit1", CType(Nothing, String))
        _stocktakeUnit2 = _
            DataHelper.TryGetValueFromDictionary(dictionary, "StocktakeUnit2", CType(Nothing, String))
        _stocktakeUnit4 = _
            DataHelper.TryGetValueFromDictionary(dictionary, "StocktakeUnit4", CType(Nothing, String))
        _trackSales = _
            DataHelper.TryGetValueFromDictionary(dictionary, "TrackSales", Int32.MinValue)
        _rebate = _
            DataHelper.TryGetValueFromDictionary(dictionary, "Rebate", Int32.MinValue)
        _stocktakeGroupID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "StocktakeGroupID", Int64.MinValue)
        _yieldClassID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "YieldClassID", Int64.MinValue)
        _includeInYield = _
            DataHelper.TryGetValueFromDictionary(dictionary, "IncludeInYield", Int32.MinValue)
        _lastPriceChange = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LastPriceChange", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        ' The updater name becomes String.Empty, while LastPriceChange beside it becomes
        ' DATETIME_NULL.
        _lastPriceChangeUpdatedBy = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LastPriceChangeUpdatedBy", String.Empty)
        _countType = _
            DataHelper.TryGetValueFromDictionary(dictionary, "CountType", Int64.MinValue)
        _otherID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "OtherID", String.Empty)
        _inventoryUpdateMethod = _
            DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUpdateMethod", String.Empty)
        _orderClassID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "OrderClassID", Int32.MinValue)
        _multiOrder = _
            DataHelper.TryGetValueFromDictionary(dictionary, "MultiOrder", CType(0, Byte))
        _expiryTime = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ExpiryTime", Int32.MinValue)
        _orderCategoryID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "OrderCategoryID", Int32.MinValue)
        _localOrderItem = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LocalOrderItem", False)
        _includeInForecast = _
            DataHelper.TryGetValueFromDictionary(dictionary, "IncludeInForecast", False)
        _purchasesItemDeptID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PurchasesItemDeptID", Int32.MinValue)
        _brandID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "BrandID", Int32.MinValue)
        _preparationUnitID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PreparationUnitID", CType(Int16.MinValue, Int16))
        _preparationGroupID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PreparationGroupID", Int64.MinValue)
        _preparationThawGroupID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PreparationThawGroupID", Int64.MinValue)
        _productionUnitID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ProductionUnitID", CType(Int16.MinValue, Int16))
        _genericItem = _
            DataHelper.TryGetValueFromDictionary(dictionary, "GenericItem", False)
        _replacementItem = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ReplacementItem", False)
        _outerBarcode = _
            DataHelper.TryGetValueFromDictionary(dictionary, "OuterBarcode", String.Empty)
        _zeroLineOnDeliveryFlag = _
            DataHelper.TryGetValueFromDictionary(dictionary, "ZeroLineOnDeliveryFlag", False)
        _bOMQty = _
            DataHelper.TryGetValueFromDictionary(dictionary, "BOMQty", 1.0R)
        ' The explicit type argument keeps the Nothing fallback as an Integer? with no value.
        _pLStatus = _
            DataHelper.TryGetValueFromDictionary(Of Integer?)(dictionary, "PLStatus", Nothing)
        _yieldUnitID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "YieldUnitID", CType(Int16.MinValue, Int16))
        _yieldQty = _
            DataHelper.TryGetValueFromDictionary(dictionary, "YieldQty", Double.MinValue)
        _lowVariance = _
            DataHelper.TryGetValueFromDictionary(dictionary, "LowVariance", Decimal.MinValue)
        _highVariance = _
            DataHelper.TryGetValueFromDictionary(dictionary, "HighVariance", Decimal.MinValue)
        _uPTDepletionItem = _
            DataHelper.TryGetValueFromDictionary(dictionary, "UPTDepletionItem", False)
        _pullFromStockroom = _
            DataHelper.TryGetValueFromDictionary(dictionary, "PullFromStockroom", False)
        _ingredientTypeID = _
            DataHelper.TryGetValueFromDictionary(dictionary, "IngredientTypeID", Int32.MinValue)
        _bOMImportHash = _
            DataHelper.TryGetValueFromDictionary(dictionary, "BOMImportHash", CType(Nothing, String))
        _newItemComment = _
            DataHelper.TryGetValueFromDictionary(dictionary, "NewItemComment", CType(Nothing, String))

    End Sub

    ''' <summary>
    ''' Builds a separate item from another's values. A Nothing source throws
    ''' NullReferenceException on the first read.
    ''' </summary>
    Public Sub New(ByVal source As Item)
        ' Copying goes through the setters, so a change is raised for each value that differs
        ' from the new instance's declaration value. ItemGroup, ItemSubGroup and EntityItems
        ' are not copied.
        Me.ItemID = source.ItemID
        ' A source ItemCode of Nothing matches the new instance's Nothing, so no change is raised.
        ' A source code of "A100" raises one.
        Me.ItemCode = source.ItemCode
        Me.Description = source.Description
        Me.Description2 = source.Description2
        Me.Barcode = source.Barcode
        ' GroupID is copied, but the source's ItemGroup reference is not, so the copy has a
        ' GroupID and a Nothing ItemGroup.
        Me.GroupID = source.GroupID
        Me.ItemKitID = source.ItemKitID
        Me.Supplier = source.Supplier
        Me.SalesUnitPrice = source.SalesUnitPrice
        Me.Brand_Make = source.Brand_Make
        Me.Flavour_Model = source.Flavour_Model
        Me.ItemSize = source.ItemSize
        Me.PurchaseUnit = source.PurchaseUnit
        Me.ItemClassID = source.ItemClassID
        Me.SalesUnit = source.SalesUnit
        Me.InventoryUnit = source.InventoryUnit
        Me.InventoryUnitCost = source.InventoryUnitCost
        ' A source value of 0 equals the initializer, so copying it raises no change, while 1
        ' raises one.
        Me.PerformStockTake = source.PerformStockTake
        Me.PerformStockTakeAnalysis = source.PerformStockTakeAnalysis
        Me.PerformSalesAnalysis = source.PerformSalesAnalysis
        Me.ItemSalesCategoryID = source.ItemSalesCategoryID
        Me.SubCategoryID = source.SubCategoryID
        Me.BaseUnit = source.BaseUnit
        Me.PerformForecast = source.PerformForecast
        Me.ForecastUnit = source.ForecastUnit
        ' A source ClassCode of "IV" matches the initializer and raises no change.
        Me.ClassCode = source.ClassCode
        Me.ItemType = source.ItemType
        Me.TaxableFlag = source.TaxableFlag
        Me.TrackSalesFlag = source.TrackSalesFlag
        Me.AverageCost = source.AverageCost
        Me.LastCost = source.LastCost
        ' A source date equal to Date's default raises no change, while DATETIME_NULL raises one
        ' if it differs from that default.
        Me.LastSalesDate = source.LastSalesDate
        Me.LastSalesReturnDate = source.LastSalesReturnDate
        Me.LastPurcahseDate = source.LastPurcahseDate
        Me.LastPurchaseRetrunDate = source.LastPurchaseRetrunDate
        Me.LastVendor = source.LastVendor
        Me.ManufacturerID = source.ManufacturerID
        Me.EasyOrderFlag = source.EasyOrderFlag
        Me.ItemRoyaltyGroupID = source.ItemRoyaltyGroupID
        Me.SubGroupID = source.SubGroupID
        Me.StocktakeUnit1 = source.StocktakeUnit1
        Me.StocktakeUnit2 = source.StocktakeUnit2
        Me.StocktakeUnit4 = source.StocktakeUnit4
        Me.TrackSales = source.TrackSales
        Me.Rebate = source.Rebate
        Me.StocktakeGroupID = source.StocktakeGroupID
        Me.YieldClassID = source.YieldClassID
        Me.IncludeInYield = source.IncludeInYield
        Me.LastPriceChange = source.LastPriceChange
        Me.LastPriceChangeUpdatedBy = source.LastPriceChangeUpdatedBy
        Me.CountType = source.CountType
        Me.OtherID = source.OtherID
        Me.InventoryUpdateMethod = source.InventoryUpdateMethod
        Me.OrderClassID = source.OrderClassID
        Me.MultiOrder = source.MultiOrder
        ' Setting ExpiryTime through its setter raises a change named only "ExpiryTime", so
        ' listeners see no change for the derived day and hour values.
        Me.ExpiryTime = source.ExpiryTime
        Me.OrderCategoryID = source.OrderCategoryID
        Me.LocalOrderItem = source.LocalOrderItem
        Me.IncludeInForecast = source.IncludeInForecast
        Me.PurchasesItemDeptID = source.PurchasesItemDeptID
        Me.BrandID = source.BrandID
        Me.PreparationUnitID = source.PreparationUnitID
        Me.PreparationGroupID = source.PreparationGroupID
        Me.PreparationThawGroupID = source.PreparationThawGroupID
        Me.ProductionUnitID = source.ProductionUnitID
        Me.GenericItem = source.GenericItem
        Me.ReplacementItem = source.ReplacementItem
        Me.OuterBarcode = source.OuterBarcode
        Me.ZeroLineOnDeliveryFlag = source.ZeroLineOnDeliveryFlag
        ' A source BOMQty of 1 matches the initializer, so no change is raised.
        Me.BOMQty = source.BOMQty
        ' Copying an unset status onto the new instance's unset status raises no change.
        Me.PLStatus = source.PLStatus
        Me.YieldUnitID = source.YieldUnitID
        Me.YieldQty = source.YieldQty
        Me.LowVariance = source.LowVariance
        Me.HighVariance = source.HighVariance
        Me.UPTDepletionItem = source.UPTDepletionItem
        Me.PullFromStockroom = source.PullFromStockroom
        Me.IngredientTypeID = source.IngredientTypeID
        Me.BOMImportHash = source.BOMImportHash
        ' After the last setter the copy's _items is Nothing, so its first Items read builds a
        ' fresh dictionary from the copied fields.
        Me.NewItemComment = source.NewItemComment

    End Sub

#End Region

#Region " ToDictionary "
    ''' <summary>
    ''' XmlIgnore keeps this out of XML serialization; XmlSerializer does not support
    ''' Dictionary(Of String, Object).
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on first read after construction or after any setter has cleared it.
            If _items Is Nothing Then
                ' The default comparer for String keys is ordinal and case-sensitive, so a lookup
                ' of "itemid" finds nothing while "ItemID" does.
                _items = New Dictionary(Of String, Object)

                ' Keys must stay unique, because Dictionary.Add throws ArgumentException on a
                ' repeated key. Value-type fields are boxed at this point, so the entries are
                ' a snapshot. MinValue and DATETIME_NULL markers go in as they are; nothing
                ' here turns them into Nothing. Keys match the property names and the column
                ' names used by the constructors.
                Me._items.Add("ItemID", Me._itemID)
                ' The code field is added as it stands, so an unset code appears as Nothing or
                ' String.Empty depending on which constructor built the item.
                Me._items.Add("ItemCode", Me._itemCode)
                Me._items.Add("Description", Me._description)
                Me._items.Add("Description2", Me._description2)
                Me._items.Add("Barcode", Me._barcode)
                Me._items.Add("GroupID", Me._groupID)
                Me._items.Add("ItemKitID", Me._itemKitID)
                Me._items.Add("Supplier", Me._supplier)
                Me._items.Add("SalesUnitPrice", Me._salesUnitPrice)
                Me._items.Add("Brand_Make", Me._brand_Make)
                Me._items.Add("Flavour_Model", Me._flavour_Model)
                Me._items.Add("ItemSize", Me._itemSize)
                Me._items.Add("PurchaseUnit", Me._purchaseUnit)
                Me._items.Add("ItemClassID", Me._itemClassID)
                Me._items.Add("SalesUnit", Me._salesUnit)
                Me._items.Add("InventoryUnit", Me._inventoryUnit)
                Me._items.Add("InventoryUnitCost", Me._inventoryUnitCost)
                ' Int32 fields are boxed as Integer, so a caller reading them back with DirectCast
                ' needs Integer.
                Me._items.Add("PerformStockTake", Me._performStockTake)
                Me._items.Add("PerformStockTakeAnalysis", Me._performStockTakeAnalysis)
                Me._items.Add("PerformSalesAnalysis", Me._performSalesAnalysis)
                Me._items.Add("ItemSalesCategoryID", Me._itemSalesCategoryID)
                Me._items.Add("SubCategoryID", Me._subCategoryID)
                Me._items.Add("BaseUnit", Me._baseUnit)
                Me._items.Add("PerformForecast", Me._performForecast)
                Me._items.Add("ForecastUnit", Me._forecastUnit)
                Me._items.Add("ClassCode", Me._classCode)
                Me._items.Add("ItemType", Me._itemType)
                Me._items.Add("TaxableFlag", Me._taxableFlag)
                Me._items.Add("TrackSalesFlag", Me._trackSalesFlag)
                Me._items.Add("AverageCost", Me._averageCost)
                Me._items.Add("LastCost", Me._lastCost)
                ' Dates go in as boxed DateTime values, including DATETIME_NULL for loaded items
                ' without a date.
                Me._items.Add("LastSalesDate", Me._lastSalesDate)
                Me._items.Add("LastSalesReturnDate", Me._lastSalesReturnDate)
                Me._items.Add("LastPurcahseDate", Me._lastPurcahseDate)
                Me._items.Add("LastPurchaseRetrunDate", Me._lastPurchaseRetrunDate)
                Me._items.Add("LastVendor", Me._lastVendor)
                Me._items.Add("ManufacturerID", Me._manufacturerID)
                Me._items.Add("EasyOrderFlag", Me._easyOrderFlag)
                Me._items.Add("ItemRoyaltyGroupID", Me._itemRoyaltyGroupID)
                Me._items.Add("SubGroupID", Me._subGroupID)
                Me._items.Add("StocktakeUnit1", Me._stocktakeUnit1)
                Me._items.Add("StocktakeUnit2", Me._stocktakeUnit2)
                Me._items.Add("StocktakeUnit4", Me._stocktakeUnit4)
                Me._items.Add("TrackSales", Me._trackSales)
                Me._items.Add("Rebate", Me._rebate)
                Me._items.Add("StocktakeGroupID", Me._stocktakeGroupID)
                Me._items.Add("YieldClassID", Me._yieldClassID)
                Me._items.Add("IncludeInYield", Me._includeInYield)
                Me._items.Add("LastPriceChange", Me._lastPriceChange)
                Me._items.Add("LastPriceChangeUpdatedBy", Me._lastPriceChangeUpdatedBy)
                Me._items.Add("CountType", Me._countType)
                Me._items.Add("OtherID", Me._otherID)
                Me._items.Add("InventoryUpdateMethod", Me._inventoryUpdateMethod)
                Me._items.Add("OrderClassID", Me._orderClassID)
                ' MultiOrder is boxed as a Byte, so DirectCast of this entry to Integer throws
                ' InvalidCastException. CInt converts it instead.
                Me._items.Add("MultiOrder", Me._multiOrder)
                Me._items.Add("ExpiryTime", Me._expiryTime)
                Me._items.Add("OrderCategoryID", Me._orderCategoryID)
                Me._items.Add("LocalOrderItem", Me._localOrderItem)
                Me._items.Add("IncludeInForecast", Me._includeInForecast)
                Me._items.Add("PurchasesItemDeptID", Me._purchasesItemDeptID)
                Me._items.Add("BrandID", Me._brandID)
                ' This entry is a boxed Int16, and DirectCast to Integer throws for it just as it
                ' does for MultiOrder.
                Me._items.Add("PreparationUnitID", Me._preparationUnitID)
                Me._items.Add("PreparationGroupID", Me._preparationGroupID)
                Me._items.Add("PreparationThawGroupID", Me._preparationThawGroupID)
                Me._items.Add("ProductionUnitID", Me._productionUnitID)
                Me._items.Add("GenericItem", Me._genericItem)
                Me._items.Add("ReplacementItem", Me._replacementItem)
                Me._items.Add("OuterBarcode", Me._outerBarcode)
                Me._items.Add("ZeroLineOnDeliveryFlag", Me._zeroLineOnDeliveryFlag)
                ' BOMQty goes in as a boxed Double, 1 when it was never loaded.
                Me._items.Add("BOMQty", Me._bOMQty)
                ' Boxing an Integer? that has no value gives Nothing. This entry is therefore
                ' Nothing when the status is unset and a boxed Integer otherwise, never a
                ' boxed Nullable.
                Me._items.Add("PLStatus", Me._pLStatus)
                Me._items.Add("YieldUnitID", Me._yieldUnitID)
                ' YieldQty goes in as a boxed Double, Double.MinValue when it was loaded without a
                ' value.
                Me._items.Add("YieldQty", Me._yieldQty)
                Me._items.Add("LowVariance", Me._lowVariance)
                Me._items.Add("HighVariance", Me._highVariance)
                Me._items.Add("UPTDepletionItem", Me._uPTDepletionItem)
                Me._items.Add("PullFromStockroom", Me._pullFromStockroom)
                Me._items.Add("IngredientTypeID", Me._ingredientTypeID)
                Me._items.Add("BOMImportHash", Me._bOMImportHash)
                ' This is the last key. Every property from the Getters and Setters region has
                ' exactly one entry, while ItemGroup, ItemSubGroup and EntityItems have none.
                Me._items.Add("NewItemComment", Me._newItemComment)

            End If
            ' Returns the cached dictionary itself. Edits a caller makes to it remain until
            ' the next property change rebuilds it, and they never reach the fields.
            Return _items
        End Get
    End Property

#End Region

#Region " Static Methods "
    ''' <summary>
    ''' This field is Shared, so one Empty instance serves every caller in the process.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As Item
    ''' <summary>
    ''' Its values are the ones the dictionary constructor produces from a dictionary with no
    ''' matching keys. It is set through the setters, starting from the parameterless
    ''' constructor's values.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As Item
        Get
            ' Built on first read and returned as the same shared instance afterwards. A
            ' property changed on it is seen by every later caller of Empty.
            If _empty Is Nothing Then
                ' The instance starts with the parameterless constructor's values, so each setter
                ' below raises a change only where its value differs from the declaration.
                Dim emptyInstance As New Item()
                With emptyInstance
                    ' Int64.MinValue differs from the starting 0, so this setter raises a change
                    ' and clears _items on an instance no caller holds yet.
                    .ItemID = Int64.MinValue
                    ' Moving from Nothing to String.Empty counts as a change under the ordinal
                    ' string test.
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .Description2 = String.Empty
                    .Barcode = String.Empty
                    .GroupID = Int64.MinValue
                    .ItemKitID = Int64.MinValue
                    .Supplier = String.Empty
                    .SalesUnitPrice = Decimal.MinValue
                    .Brand_Make = String.Empty
                    .Flavour_Model = String.Empty
                    .ItemSize = String.Empty
                    ' PurchaseUnit is already Nothing, so this assignment changes nothing and
                    ' raises nothing.
                    .PurchaseUnit = Nothing
                    .ItemClassID = Int64.MinValue
                    .SalesUnit = Nothing
                    .InventoryUnit = Nothing
                    .InventoryUnitCost = Decimal.MinValue
                    ' PerformStockTake already starts at 0, so this setter does nothing.
                    .PerformStockTake = 0
                    .PerformStockTakeAnalysis = Int32.MinValue
                    .PerformSalesAnalysis = Int32.MinValue
                    .ItemSalesCategoryID = Int64.MinValue
                    .SubCategoryID = Int64.MinValue
                    .BaseUnit = Nothing
                    .PerformForecast = Int32.MinValue
                    .ForecastUnit = Nothing
                    ' ClassCode already holds "IV", so no change is raised.
                    .ClassCode = "IV"
                    .ItemType = String.Empty
                    .TaxableFlag = 0
                    .TrackSalesFlag = Int32.MinValue
                    .AverageCost = Decimal.MinValue
                    .LastCost = Decimal.MinValue
                    .LastSalesDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .LastSalesReturnDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .LastPurcahseDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .LastPurchaseRetrunDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .LastVendor = String.Empty
                    .ManufacturerID = Int64.MinValue
                    .EasyOrderFlag = Int32.MinValue
                    .ItemRoyaltyGroupID = Int64.MinValue
                    .SubGroupID = Int64.MinValue
                    .StocktakeUnit1 = Nothing
                    .StocktakeUnit2 = Nothing
                    .StocktakeUnit4 = Nothing
                    .TrackSales = Int32.MinValue
                    .Rebate = Int32.MinValue
                    .StocktakeGroupID = Int64.MinValue
                    .YieldClassID = Int64.MinValue
                    .IncludeInYield = Int32.MinValue
                    .LastPriceChange = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .LastPriceChangeUpdatedBy = String.Empty
                    .CountType = Int64.MinValue
                    .OtherID = String.Empty
                    .InventoryUpdateMethod = String.Empty
                    .OrderClassID = Int32.MinValue
                    ' The constant 0 fits in a Byte, so Option Strict allows this narrowing
                    ' without a cast.
                    .MultiOrder = 0
                    .ExpiryTime = Int32.MinValue
                    .OrderCategoryID = Int32.MinValue
                    .LocalOrderItem = False
                    .IncludeInForecast = False
                    .PurchasesItemDeptID = Int32.MinValue
                    .BrandID = Int32.MinValue
                    ' Int16.MinValue is assigned as an Int16, giving -32768.
                    .PreparationUnitID = Int16.MinValue
                    .PreparationGroupID = Int64.MinValue
                    .PreparationThawGroupID = Int64.MinValue
                    .ProductionUnitID = Int16.MinValue
                    .GenericItem = False
                    .ReplacementItem = False
                    .OuterBarcode = String.Empty
                    .ZeroLineOnDeliveryFlag = False
                    ' The Integer 1 widens to Double 1.0, which equals the initializer, so nothing
                    ' changes.
                    .BOMQty = 1
                    ' Nothing converts to an Integer? with no value, which equals the unset start,
                    ' so nothing changes.
                    .PLStatus = Nothing
                    .YieldUnitID = Int16.MinValue
                    .YieldQty = Double.MinValue
                    .LowVariance = Decimal.MinValue
                    .HighVariance = Decimal.MinValue
                    .UPTDepletionItem = False
                    .PullFromStockroom = False
                    .IngredientTypeID = Int32.MinValue
                    .BOMImportHash = Nothing
                    .NewItemComment = Nothing
                End With
                ' _empty is assigned only after every property is set. If a setter throws, _empty
                ' stays Nothing and the next read of Empty starts again.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection by reflection on every call, in the same order as the fields in
    ''' the constructors and Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' A new collection is built on each call, so a caller can change the returned collection
        ' without affecting later calls.
        Dim _info As New RENVATEC.Utilities.PropertyInfoCollection
        ' GetType(Item) is fixed, so a derived class that calls this still gets Item's properties
        ' by these names.
        With GetType(Item)

            ' Type.GetProperty returns Nothing for a name with no matching public property. A
            ' property renamed without updating its string here adds Nothing instead of
            ' failing to compile.
            _info.Add(.GetProperty("ItemID"))
            ' Each name has to match a public property of Item exactly, including case, because
            ' GetProperty without binding flags matches case-sensitively.
            _info.Add(.GetProperty("ItemCode"))
            _info.Add(.GetProperty("Description"))
            _info.Add(.GetProperty("Description2"))
            _info.Add(.GetProperty("Barcode"))
            _info.Add(.GetProperty("GroupID"))
            _info.Add(.GetProperty("ItemKitID"))
            _info.Add(.GetProperty("Supplier"))
            _info.Add(.GetProperty("SalesUnitPrice"))
            _info.Add(.GetProperty("Brand_Make"))
            _info.Add(.GetProperty("Flavour_Model"))
            _info.Add(.GetProperty("ItemSize"))
            _info.Add(.GetProperty("PurchaseUnit"))
            _info.Add(.GetProperty("ItemClassID"))
            _info.Add(.GetProperty("SalesUnit"))
            _info.Add(.GetProperty("InventoryUnit"))
            _info.Add(.GetProperty("InventoryUnitCost"))
            _info.Add(.GetProperty("PerformStockTake"))
            _info.Add(.GetProperty("PerformStockTakeAnalysis"))
            _info.Add(.GetProperty("PerformSalesAnalysis"))
            _info.Add(.GetProperty("ItemSalesCategoryID"))
            _info.Add(.GetProperty("SubCategoryID"))
            _info.Add(.GetProperty("BaseUnit"))
            _info.Add(.GetProperty("PerformForecast"))
            _info.Add(.GetProperty("ForecastUnit"))
            _info.Add(.GetProperty("ClassCode"))
            _info.Add(.GetProperty("ItemType"))
            _info.Add(.GetProperty("TaxableFlag"))
            _info.Add(.GetProperty("TrackSalesFlag"))
            _info.Add(.GetProperty("AverageCost"))
            _info.Add(.GetProperty("LastCost"))
            _info.Add(.GetProperty("LastSalesDate"))
            _info.Add(.GetProperty("LastSalesReturnDate"))
            ' The spelling LastPurcahseDate here has to match the property's name for the lookup
            ' to succeed.
            _info.Add(.GetProperty("LastPurcahseDate"))
            ' LastPurchaseRetrunDate is looked up under the same spelling that the property
            ' declares.
            _info.Add(.GetProperty("LastPurchaseRetrunDate"))
            _info.Add(.GetProperty("LastVendor"))
            _info.Add(.GetProperty("ManufacturerID"))
            _info.Add(.GetProperty("EasyOrderFlag"))
            _info.Add(.GetProperty("ItemRoyaltyGroupID"))
            _info.Add(.GetProperty("SubGroupID"))
            _info.Add(.GetProperty("StocktakeUnit1"))
            _info.Add(.GetProperty("StocktakeUnit2"))
            _info.Add(.GetProperty("StocktakeUnit4"))
            _info.Add(.GetProperty("TrackSales"))
            _info.Add(.GetProperty("Rebate"))
            _info.Add(.GetProperty("StocktakeGroupID"))
            _info.Add(.GetProperty("YieldClassID"))
            _info.Add(.GetProperty("IncludeInYield"))
            _info.Add(.GetProperty("LastPriceChange"))
            _info.Add(.GetProperty("LastPriceChangeUpdatedBy"))
            _info.Add(.GetProperty("CountType"))
            _info.Add(.GetProperty("OtherID"))
            _info.Add(.GetProperty("InventoryUpdateMethod"))
            _info.Add(.GetProperty("OrderClassID"))
            ' The PropertyType found for MultiOrder is Byte, which matches the boxed type in
            ' Items.
            _info.Add(.GetProperty("MultiOrder"))
            _info.Add(.GetProperty("ExpiryTime"))
            _info.Add(.GetProperty("OrderCategoryID"))
            _info.Add(.GetProperty("LocalOrderItem"))
            _info.Add(.GetProperty("IncludeInForecast"))
            _info.Add(.GetProperty("PurchasesItemDeptID"))
            _info.Add(.GetProperty("BrandID"))
            _info.Add(.GetProperty("PreparationUnitID"))
            _info.Add(.GetProperty("PreparationGroupID"))
            _info.Add(.GetProperty("PreparationThawGroupID"))
            _info.Add(.GetProperty("ProductionUnitID"))
            _info.Add(.GetProperty("GenericItem"))
            _info.Add(.GetProperty("ReplacementItem"))
            _info.Add(.GetProperty("OuterBarcode"))
            _info.Add(.GetProperty("ZeroLineOnDeliveryFlag"))
            _info.Add(.GetProperty("BOMQty"))
            ' The PropertyType found for PLStatus is Nullable(Of Integer), although its Items
            ' entry holds a plain boxed Integer or Nothing.
            _info.Add(.GetProperty("PLStatus"))
            _info.Add(.GetProperty("YieldUnitID"))
            _info.Add(.GetProperty("YieldQty"))
            _info.Add(.GetProperty("LowVariance"))
            _info.Add(.GetProperty("HighVariance"))
            _info.Add(.GetProperty("UPTDepletionItem"))
            _info.Add(.GetProperty("PullFromStockroom"))
            _info.Add(.GetProperty("IngredientTypeID"))
            _info.Add(.GetProperty("BOMImportHash"))
            _info.Add(.GetProperty("NewItemComment"))
        End With
        ' The collection has one entry for each name above, in the same order as the Items keys.
        Return _info
    End Function

    ''' <summary>
    ''' The reader constructor uses the property names as column names, so the same list serves
    ''' for readers.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Each call builds a fresh collection through PropertyInformation, so reader callers also
        ' get a separate copy.
        Return Item.PropertyInformation()
    End Function

#End Region

End Class
