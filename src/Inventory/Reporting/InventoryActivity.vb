' Holds one item's stock movement figures for an entity (opening and closing stock, purchases,
' transfers, usage, sales and waste with their cost totals) and derives missing and variance cost
' from them. Instances are filled by a full constructor, from an IDataReader row, from an
' IDictionary, or taken from the shared Empty instance. Each data property stores a new value only
' when it differs from the current one, then drops the cached Items dictionary and raises a change
' notification. Unit handling plugs into UOMConvertibleBase: CanBeConverted and DisplayUnit pick
' the purchase or reporting unit from UnitsToDisplay, and the two Convert overrides rewrite the
' quantities and UnitCost in place through those same setters. Items and PropertyInformation
' expose the same thirty data properties under the same names.
Imports Brinofen.BusinessObjects.Base
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace Inventory.Reporting
    ''' <summary>
    ''' Because the class is Serializable, binary serialization takes every instance field,
    ''' including the _items cache and the two Show flags, while the shared _empty field is not part
    ''' of an instance's serialized state.
    ''' </summary>
    <Serializable()> _
    Public Class InventoryActivity
        Inherits UOMConvertibleBase

#Region " Object Match Methods"

#Region "Show Missing Dollar Column"

        ''' <summary>
        ''' Flag to include the missing $ Column
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <returns>Boolean</returns>
        Public Property ShowMissingDollarAsPercentOfSalesColumn() As Boolean
            Get
                Return _ShowMissingDollarAsPercentOfSalesColumn
            End Get

            Set(ByVal value As Boolean)
                ' The value is stored with no equality check and no change notification, and it is
                ' left out of Items and PropertyInformation, so setting it does not clear the
                ' Items cache.
                _ShowMissingDollarAsPercentOfSalesColumn = value
            End Set
        End Property

        Private _ShowMissingDollarAsPercentOfSalesColumn As Boolean

#End Region

        ''' <summary>
        ''' This is a plain flag like the one above, with no change check and no notification.
        ''' Neither loading constructor nor the full constructor sets it, so it starts False on
        ''' every new instance.
        ''' </summary>
        Public Property ShowMissingDollarColumn() As Boolean
            Get
                Return _ShowMissingDollarColumn
            End Get

            Set(ByVal value As Boolean)
                _ShowMissingDollarColumn = value
            End Set
        End Property

        Private _ShowMissingDollarColumn As Boolean

        Private _stockTakeUnit1 As String

        ''' <summary>
        ''' Only the stored cost totals are used here, and neither Convert override touches them, so
        ''' the result is the same whether the quantities are in display or base units.
        ''' </summary>
        Public ReadOnly Property MissingCost() As Decimal
            Get
                ' Sales and waste are taken off usage. With UsedCost 120, SoldCost 90 and
                ' WasteCost 10 this returns 20, the same as MissingCostValue.
                Return Me.UsedCost - Me.SoldCost - Me.WasteCost
            End Get
        End Property

        ''' <summary>
        ''' Waste is taken off VarianceCost instead of repeating the full formula, so any change to
        ''' how VarianceCost is computed also changes this result.
        ''' </summary>
        Public ReadOnly Property MissingCostValue() As Decimal
            Get
                ' Expands to UsedCost - SoldCost - WasteCost. Example: UsedCost 120, SoldCost 90
                ' and WasteCost 10 give VarianceCost 30 and MissingCostValue 20, as MissingCost does.
                Return Me.VarianceCost - Me.WasteCost
            End Get
        End Property

        ''' <summary>
        ''' Only stored costs are used. With UsedCost 80 and SoldCost 95 the result is -15, because
        ''' nothing clamps a negative variance.
        ''' </summary>
        Public ReadOnly Property VarianceCost() As Decimal
            Get
                Return Me.UsedCost - Me.SoldCost
            End Get
        End Property

        ''' <summary>
        ''' Unlike MissingCost, this prices the quantity shortfall at UnitCost instead of using the
        ''' stored cost totals: UnitCost 2.50 with Used 50, Sold 40 and Waste 6 gives 2.50 * 4 = 10.
        ''' Sold and Waste are Double, so the subtraction and product run in Double and are
        ''' converted to Decimal on return. With a nonzero UnitCost, a Sold or Waste of
        ''' Double.MinValue makes that product too large for Decimal, and the conversion throws
        ''' OverflowException.
        ''' </summary>
        Public ReadOnly Property MissingCostCFA() As Decimal
            Get
                Return Me.UnitCost * (Me.Used - Me.Sold - Me.Waste)
            End Get
        End Property

#End Region

#Region " UOMConvertibleBase Methods "

        ''' <summary>
        ''' The base unit is whatever InventoryUnit holds when this is read. Nothing caches it, so
        ''' changing InventoryUnit changes BaseUnit for every later conversion.
        ''' </summary>
        Public Overrides ReadOnly Property BaseUnit() As String
            Get
                Return InventoryUnit
            End Get
        End Property

        ''' <summary>
        ''' Refer to the user permission for "Units to Display" 
        ''' </summary>
        Public Overrides ReadOnly Property DisplayUnit() As String
            Get
                ' The Select is reached only when CanBeConverted passes, which already needs both
                ' InventoryUnit and the target unit to hold text. For example, code 3 with
                ' ReportingUnit "case" returns "case", but the same code with an empty
                ' ReportingUnit fails the check and returns InventoryUnit.
                If (CanBeConverted()) Then
                    Select Case UnitsToDisplay
                        Case 1 'Purchase Units
                            Return PurchaseUnit
                        Case 3 'Production Units
                            Return ReportingUnit
                        ' Code 0 cannot reach this branch, because CanBeConverted returns False
                        ' for it.
                        Case 0 'Inventory (base) units as default
                    End Select
                End If
                ' This is the fallback for a failed conversion check and for every code other than
                ' 1 and 3, so the display unit is Nothing or empty whenever InventoryUnit is.
                Return InventoryUnit
            End Get
        End Property

        ''' <summary>
        ''' Conversion is allowed only when both the base unit and the target unit chosen by
        ''' UnitsToDisplay are non-null and non-empty. Example: code 1 with InventoryUnit "each" and
        ''' PurchaseUnit "case" gives True, while the same code with PurchaseUnit Nothing gives
        ''' False and values stay in InventoryUnit.
        ''' </summary>
        Public Overrides Function CanBeConverted() As Boolean
            Dim converted As Boolean
            Select Case UnitsToDisplay
                Case 1 'Purchase Units
                    ' AndAlso short-circuits, so PurchaseUnit is checked only once InventoryUnit
                    ' is known to hold text.
                    converted = (Not String.IsNullOrEmpty(InventoryUnit)) AndAlso _
                              (Not String.IsNullOrEmpty(PurchaseUnit))
                Case 3 'Production Units
                    converted = (Not String.IsNullOrEmpty(InventoryUnit)) _
                          AndAlso (Not String.IsNullOrEmpty(ReportingUnit))
                Case 0 'Inventory (base) units as default
                    converted = False
                ' Unrecognised codes, such as 2 or a negative number, are handled exactly like
                ' code 0.
                Case Else 'Inventory (base) units as default
                    converted = False
            End Select
            Return converted
        End Function

        ''' <summary>
        ''' Convert the class property values from the display unit to the base unit
        ''' </summary>
        Protected Overrides Sub ConvertValuesToBaseUnits()
            ' Each quantity is read, converted and written back through its property setter. Any
            ' value that changes therefore clears the Items cache and raises its change
            ' notification. UsedCost, SoldCost, WasteCost, NetSales and the two purchase-return
            ' figures are not touched.
            Me.OpeningStock = Me.ConvertQuantityToBaseUnits(Me.OpeningStock)
            Me.Purchase = ConvertQuantityToBaseUnits(Me.Purchase)
            Me.TransferIn = ConvertQuantityToBaseUnits(Me.TransferIn)
            Me.TransferOut = ConvertQuantityToBaseUnits(Me.TransferOut)
            Me.ClosingStock = ConvertQuantityToBaseUnits(Me.ClosingStock)
            Me.Used = ConvertQuantityToBaseUnits(Me.Used)
            Me.Sold = ConvertQuantityToBaseUnits(Me.Sold)
            Me.Waste = ConvertQuantityToBaseUnits(Me.Waste)
            ' UnitCost is a price per unit, so it goes through the cost conversion routine rather
            ' than the quantity one used for the eight figures above.
            Me.UnitCost = ConvertCostToBaseUnits(Me.UnitCost)
        End Sub

        ''' <summary>
        ''' Convert the the class property values to the display unit
        ''' </summary>
        Protected Overrides Sub ConvertValuesToDisplayUnits()
            ' This mirrors ConvertValuesToBaseUnits over the same nine values and the same
            ' setters. The values are rewritten in place, so after it runs the instance holds
            ' display-unit figures until the base conversion runs.
            Me.OpeningStock = Me.ConvertQuantityToDisplayUnits(Me.OpeningStock)
            Me.Purchase = ConvertQuantityToDisplayUnits(Me.Purchase)
            Me.TransferIn = ConvertQuantityToDisplayUnits(Me.TransferIn)
            Me.TransferOut = ConvertQuantityToDisplayUnits(Me.TransferOut)
            Me.ClosingStock = ConvertQuantityToDisplayUnits(Me.ClosingStock)
            Me.Used = ConvertQuantityToDisplayUnits(Me.Used)
            Me.Sold = ConvertQuantityToDisplayUnits(Me.Sold)
            Me.Waste = ConvertQuantityToDisplayUnits(Me.Waste)
            Me.UnitCost = ConvertCostToDisplayUnits(Me.UnitCost)
        End Sub

#End Region
#Region " Public Properties"

        ''' <summary>
        ''' EntityID and the other numeric and Boolean properties share one setter shape. The value
        ''' is stored only when it differs from the current one, and only then is _items cleared and
        ''' the change raised.
        ''' </summary>
        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                ' For a value type, Nothing here means 0 (or False), so the three tests reduce to
                ' "the new value differs". Trace: current 7, new 0 passes all three and is stored;
                ' current 0, new 0 fails the first test; current 7, new 7 fails the second, so no
                ' event fires.
                If _
                    Not (_entityID = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _entityID.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _entityID = Nothing)) _
                    Then
                    Me._entityID = value
                    ' Dropping the cached dictionary makes the next Items read rebuild it from the
                    ' fields, so that read reflects this value.
                    _items = Nothing
                    ' The notification fires after the field and the cache are updated, so a
                    ' handler that reads the property or Items sees the new value.
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' String properties use a separate shape. A change is null to value, value to
                ' null, or an Equals mismatch between two non-null strings. String.Equals compares
                ' ordinally and case-sensitively, so "Kg" replacing "kg" counts as a change, and
                ' so does Nothing replacing String.Empty.
                If _
                    (_entity Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _entity.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) _
                    Then
                    Me._entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        Public Overridable Property ItemID() As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                If _
                    Not (_itemID = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _itemID.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _itemID = Nothing)) _
                    Then
                    Me._itemID = value
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' UnitCost follows the numeric pattern, and both Convert overrides also rewrite it, so a
        ''' unit switch raises its notification whenever the converted price differs.
        ''' </summary>
        Public Overridable Property UnitCost() As Decimal
            Get
                Return _unitCost
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_unitCost = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _unitCost.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _unitCost = Nothing)) _
                    Then
                    Me._unitCost = value
                    _items = Nothing
                    OnPropertyChanged("UnitCost")
                End If
            End Set
        End Property

        Public Overridable Property ItemGroupID() As Long
            Get
                Return _itemGroupID
            End Get
            Set(ByVal value As Long)
                If _
                    Not (_itemGroupID = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _itemGroupID.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _itemGroupID = Nothing)) _
                    Then
                    Me._itemGroupID = value
                    _items = Nothing
                    OnPropertyChanged("ItemGroupID")
                End If
            End Set
        End Property

        Public Overridable Property ItemGroup() As String
            Get
                Return _itemGroup
            End Get
            Set(ByVal value As String)
                If _
                    (_itemGroup Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _itemGroup IsNot Nothing)) _
                    Then
                    Me._itemGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemGroup")
                End If
            End Set
        End Property

        Public Overridable Property ItemCode() As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                If _
                    (_itemCode Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) _
                    Then
                    Me._itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing InventoryUnit changes BaseUnit and can flip CanBeConverted, but it does not
        ''' convert any stored quantity.
        ''' </summary>
        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                If _
                    (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing)) _
                    Then
                    Me._inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ReportingUnit is the target unit for UnitsToDisplay code 3. A Nothing or empty value
        ''' makes CanBeConverted return False for that code.
        ''' </summary>
        Public Overridable Property ReportingUnit() As String
            Get
                Return _reportingUnit
            End Get
            Set(ByVal value As String)
                If _
                    (_reportingUnit Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _reportingUnit.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _reportingUnit IsNot Nothing)) _
                    Then
                    Me._reportingUnit = value
                    _items = Nothing
                    OnPropertyChanged("ReportingUnit")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                If _
                    (_description Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _description.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _description IsNot Nothing)) _
                    Then
                    Me._description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        ''' <summary>
        ''' OpeningStock, Purchase, TransferIn, TransferOut, ClosingStock and Used fall back to 0 in
        ''' both loading constructors. Sold and Waste fall back to Double.MinValue instead.
        ''' </summary>
        Public Overridable Property OpeningStock() As Decimal
            Get
                Return _openingStock
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_openingStock = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _openingStock.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _openingStock = Nothing)) _
                    Then
                    Me._openingStock = value
                    _items = Nothing
                    OnPropertyChanged("OpeningStock")
                End If
            End Set
        End Property

        Public Overridable Property Purchase() As Decimal
            Get
                Return _purchase
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_purchase = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _purchase.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _purchase = Nothing)) _
                    Then
                    Me._purchase = value
                    _items = Nothing
                    OnPropertyChanged("Purchase")
                End If
            End Set
        End Property

        Public Overridable Property TransferIn() As Decimal
            Get
                Return _transferIn
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_transferIn = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _transferIn.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _transferIn = Nothing)) _
                    Then
                    Me._transferIn = value
                    _items = Nothing
                    OnPropertyChanged("TransferIn")
                End If
            End Set
        End Property

        Public Overridable Property TransferOut() As Decimal
            Get
                Return _transferOut
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_transferOut = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _transferOut.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _transferOut = Nothing)) _
                    Then
                    Me._transferOut = value
                    _items = Nothing
                    OnPropertyChanged("TransferOut")
                End If
            End Set
        End Property

        Public Overridable Property ClosingStock() As Decimal
            Get
                Return Me._closingStock
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (Me._closingStock = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso Me._closingStock.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not Me._closingStock = Nothing)) _
                    Then
                    Me._closingStock = value
                    _items = Nothing
                    OnPropertyChanged("ClosingStock")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Used converts together with the other quantities, while UsedCost keeps its loaded value,
        ''' so a unit switch changes the quantity but not the total.
        ''' </summary>
        Public Overridable Property Used() As Decimal
            Get
                Return _used
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_used = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _used.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _used = Nothing)) _
                    Then
                    Me._used = value
                    _items = Nothing
                    OnPropertyChanged("Used")
                End If
            End Set
        End Property

        Public Overridable Property UsedCost() As Decimal
            Get
                Return _usedCost
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_usedCost = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _usedCost.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _usedCost = Nothing)) _
                    Then
                    Me._usedCost = value
                    _items = Nothing
                    OnPropertyChanged("UsedCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sold and Waste are Double while the other quantities are Decimal. The setter's test uses
        ''' Double.Equals, so setting 0.1 + 0.2 over a stored 0.3 counts as a change and goes
        ''' through.
        ''' </summary>
        Public Overridable Property Sold() As Double
            Get
                Return _sold
            End Get
            Set(ByVal value As Double)
                If _
                    Not (_sold = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _sold.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _sold = Nothing)) _
                    Then
                    Me._sold = value
                    _items = Nothing
                    OnPropertyChanged("Sold")
                End If
            End Set
        End Property

        Public Overridable Property SoldCost() As Decimal
            Get
                Return _soldCost
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_soldCost = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _soldCost.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _soldCost = Nothing)) _
                    Then
                    Me._soldCost = value
                    _items = Nothing
                    OnPropertyChanged("SoldCost")
                End If
            End Set
        End Property

        Public Overridable Property Waste() As Double
            Get
                Return _waste
            End Get
            Set(ByVal value As Double)
                If _
                    Not (_waste = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _waste.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _waste = Nothing)) _
                    Then
                    Me._waste = value
                    _items = Nothing
                    OnPropertyChanged("Waste")
                End If
            End Set
        End Property

        Public Overridable Property WasteCost() As Decimal
            Get
                Return _wasteCost
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_wasteCost = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _wasteCost.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _wasteCost = Nothing)) _
                    Then
                    Me._wasteCost = value
                    _items = Nothing
                    OnPropertyChanged("WasteCost")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The lower-case names sortOrder and sortByField are the exact keys used in Items, in
        ''' PropertyInformation, in both loaders and in the notification strings. Reflection lookup
        ''' by name is case-sensitive, so renaming either property means changing every one of those
        ''' strings.
        ''' </summary>
        Public Overridable Property sortOrder() As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                If _
                    Not (_sortOrder = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _sortOrder.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _sortOrder = Nothing)) _
                    Then
                    Me._sortOrder = value
                    _items = Nothing
                    OnPropertyChanged("sortOrder")
                End If
            End Set
        End Property

        Public Overridable Property sortByField() As String
            Get
                Return _sortByField
            End Get
            Set(ByVal value As String)
                If _
                    (_sortByField Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _sortByField.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _sortByField IsNot Nothing)) _
                    Then
                    Me._sortByField = value
                    _items = Nothing
                    OnPropertyChanged("sortByField")
                End If
            End Set
        End Property

        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_netSales = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _netSales.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _netSales = Nothing)) _
                    Then
                    Me._netSales = value
                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

        ''' <summary>
        ''' PurchaseUnit is the target unit for UnitsToDisplay code 1. A Nothing or empty value
        ''' makes CanBeConverted return False for that code.
        ''' </summary>
        Public Overridable Property PurchaseUnit() As String
            Get
                Return _purchaseUnit
            End Get
            Set(ByVal value As String)
                If _
                    (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing)) _
                    Then
                    Me._purchaseUnit = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseUnit")
                End If
            End Set
        End Property

        Public Overridable Property PurchaseReturnsValue() As Decimal
            Get
                Return _purchaseReturnsValue
            End Get
            Set(ByVal value As Decimal)
                If _
                    Not (_purchaseReturnsValue = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _purchaseReturnsValue.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _purchaseReturnsValue = Nothing)) _
                    Then
                    Me._purchaseReturnsValue = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseReturnsValue")
                End If
            End Set
        End Property

        Public Overridable Property PurchaseReturnsCount() As Double
            Get
                Return _purchaseReturnsCount
            End Get
            Set(ByVal value As Double)
                If _
                    Not (_purchaseReturnsCount = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _purchaseReturnsCount.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _purchaseReturnsCount = Nothing)) _
                    Then
                    Me._purchaseReturnsCount = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseReturnsCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' For Booleans, Nothing is False, so the three tests reduce to "the new flag differs from
        ''' the current one". Setting False on a new instance stores nothing and raises nothing.
        ''' </summary>
        Public Overridable Property IncludedInOpeningStockCount() As Boolean
            Get
                Return _includedInOpeningStockCount
            End Get
            Set(ByVal value As Boolean)
                If _
                    Not (_includedInOpeningStockCount = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _includedInOpeningStockCount.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _includedInOpeningStockCount = Nothing)) _
                    Then
                    Me._includedInOpeningStockCount = value
                    _items = Nothing
                    OnPropertyChanged("IncludedInOpeningStockCount")
                End If
            End Set
        End Property

        Public Overridable Property IncludedInClosingStockCount() As Boolean
            Get
                Return _includedInClosingStockCount
            End Get
            Set(ByVal value As Boolean)
                If _
                    Not (_includedInClosingStockCount = Nothing And value = Nothing) _
                            AndAlso Not (Not value = Nothing AndAlso _includedInClosingStockCount.Equals(value)) _
                            AndAlso ((Not value = Nothing) OrElse (Not _includedInClosingStockCount = Nothing)) _
                    Then
                    Me._includedInClosingStockCount = value
                    _items = Nothing
                    OnPropertyChanged("IncludedInClosingStockCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The backing field is the lower-case _subgroup, while the Items key, the notification and
        ''' PropertyInformation all use SubGroup.
        ''' </summary>
        Public Overridable Property SubGroup() As String
            Get
                Return _subgroup
            End Get
            Set(ByVal value As String)
                If _
                    (_subgroup Is Nothing AndAlso value IsNot Nothing) _
                            OrElse ((value IsNot Nothing AndAlso Not _subgroup.Equals(value)) _
                            OrElse (value Is Nothing AndAlso _subgroup IsNot Nothing)) _
                    Then
                    Me._subgroup = value
                    _items = Nothing
                    OnPropertyChanged("SubGroup")
                End If
            End Set
        End Property

#End Region


#Region " Private Fields "

        ''' <summary>
        ''' DebuggerBrowsable Never hides each backing field from debugger variable windows, which
        ''' leaves the public properties as the view of the data.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _unitCost As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemGroupID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _inventoryUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reportingUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String
        ''' <summary>
        ''' The 0D initialisers equal the Decimal default. They run before any constructor body, so
        ''' the full and loading constructors overwrite them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _openingStock As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchase As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferIn As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transferOut As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _closingStock As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _used As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _usedCost As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sold As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _soldCost As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _waste As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _wasteCost As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sortOrder As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sortByField As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netSales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchaseUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchaseReturnsValue As Decimal = 0D
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _purchaseReturnsCount As Double = 0R
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _includedInOpeningStockCount As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _includedInClosingStockCount As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _subgroup As String

#End Region

#Region " Constructors "

        ''' <summary>
        ''' This leaves every field at its initial value: 0 or False for value types and Nothing for
        ''' strings, rather than the MinValue markers used by the loaders and Empty.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Fields are written directly, bypassing the setters, so no change notification fires and
        ''' _items stays unbuilt until Items is first read. Arguments are stored as given with no
        ''' range check, so MinValue markers or negative quantities pass straight through.
        ''' </summary>
        Public Sub New( _
                    ByVal entityID As Long, _
                    ByVal entity As String, _
                    ByVal itemID As Long, _
                    ByVal unitCost As Decimal, _
                    ByVal itemGroupID As Long, _
                    ByVal itemGroup As String, _
                    ByVal itemCode As String, _
                    ByVal inventoryUnit As String, _
                    ByVal reportingUnit As String, _
                    ByVal description As String, _
                    ByVal openingStock As Decimal, _
                    ByVal purchase As Decimal, _
                    ByVal transferIn As Decimal, _
                    ByVal transferOut As Decimal, _
                    ByVal closingStock As Decimal, _
                    ByVal used As Decimal, _
                    ByVal usedCost As Decimal, _
                    ByVal sold As Double, _
                    ByVal soldCost As Decimal, _
                    ByVal waste As Double, _
                    ByVal wasteCost As Decimal, _
                    ByVal sortOrder As Integer, _
                    ByVal sortByField As String, _
                    ByVal netSales As Decimal, _
                    ByVal purchaseUnit As String, _
                    ByVal purchaseReturnsValue As Decimal, _
                    ByVal purchaseReturnsCount As Double, _
                    ByVal includedInOpeningStockCount As Boolean, _
                    ByVal includedInClosingStockCount As Boolean, _
                    ByVal subgroup As String _
                )
            Me._entityID = entityID
            Me._entity = entity
            Me._itemID = itemID
            Me._unitCost = unitCost
            Me._itemGroupID = itemGroupID
            Me._itemGroup = itemGroup
            Me._itemCode = itemCode
            Me._inventoryUnit = inventoryUnit
            Me._reportingUnit = reportingUnit
            Me._description = description
            Me._openingStock = openingStock
            Me._purchase = purchase
            Me._transferIn = transferIn
            Me._transferOut = transferOut
            Me._closingStock = closingStock
            Me._used = used
            Me._usedCost = usedCost
            Me._sold = sold
            Me._soldCost = soldCost
            Me._waste = waste
            Me._wasteCost = wasteCost
            Me._sortOrder = sortOrder
            Me._sortByField = sortByField
            Me._netSales = netSales
            Me._purchaseUnit = purchaseUnit
            Me._purchaseReturnsValue = purchaseReturnsValue
            Me._purchaseReturnsCount = purchaseReturnsCount
            Me._includedInOpeningStockCount = includedInOpeningStockCount
            Me._includedInClosingStockCount = includedInClosingStockCount
            Me._subgroup = subgroup
        End Sub

        ''' <summary>
        ''' This overload closes the reader once the row is read. That suits a single-row result but
        ''' ends any further reads from the same reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Fields are written directly here too, so no notification fires while loading. The
        ''' constructor itself does not advance the reader. With closeAfterRead False, closing the
        ''' reader is left to the caller.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' Each column is fetched by name through DataHelper with a fallback value. IDs,
            ' UnitCost, the cost totals, Sold, Waste, sortOrder and NetSales fall back to their
            ' type's MinValue; strings fall back to Nothing; the remaining quantities, the return
            ' figures and the flags fall back to 0 or False.
            _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", System.Int64.MinValue)

            _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)

            _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", System.Int64.MinValue)

            _unitCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "UnitCost", System.Decimal.MinValue)

            _itemGroupID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemGroupID", System.Int64.MinValue)

            _itemGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemGroup", Nothing)

            _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)

            _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)

            _reportingUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "ReportingUnit", Nothing)

            _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

            ' Nothing passed as a Decimal fallback is 0, so an absent opening stock reads as zero
            ' rather than as a MinValue marker.
            _openingStock = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "OpeningStock", Nothing)

            _purchase = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Purchase", Nothing)

            _transferIn = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferIn", Nothing)

            _transferOut = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TransferOut", Nothing)

            _closingStock = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ClosingStock", Nothing)

            _used = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Used", Nothing)

            _usedCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "UsedCost", System.Decimal.MinValue)

            _sold = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sold", System.Double.MinValue)

            _soldCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SoldCost", System.Decimal.MinValue)

            _waste = DataHelper.TryGetValueFromReader(Of Double)(reader, "Waste", System.Double.MinValue)

            _wasteCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "WasteCost", System.Decimal.MinValue)

            ' sortOrder is read as Int32 to match its Integer property, with Int32.MinValue as the
            ' fallback.
            _sortOrder = DataHelper.TryGetValueFromReader(Of Int32)(reader, "sortOrder", System.Int32.MinValue)

            _sortByField = DataHelper.TryGetValueFromReader(Of String)(reader, "sortByField", Nothing)

            _netSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSales", System.Decimal.MinValue)

            _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)

            _purchaseReturnsValue = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PurchaseReturnsValue", Nothing)

            _purchaseReturnsCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "PurchaseReturnsCount", Nothing)

            ' Nothing passed as a Boolean fallback is False, so an absent flag reads as not
            ' included.
            _includedInOpeningStockCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IncludedInOpeningStockCount", Nothing)

            _includedInClosingStockCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IncludedInClosingStockCount", Nothing)

            _subgroup = DataHelper.TryGetValueFromReader(Of String)(reader, "SubGroup", Nothing)

            ' Closing comes only after every column has been read, so it must remain the last
            ' step.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' This is the same field-by-field load as the reader constructor with the same numeric
        ''' fallbacks, except that strings fall back to String.Empty instead of Nothing. An absent
        ''' Description therefore reads as "" here but as Nothing from a reader, and the string
        ''' setters treat those two as different. No reader is involved, so nothing is closed.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", System.Int64.MinValue)

            _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)

            _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", System.Int64.MinValue)

            _unitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "UnitCost", System.Decimal.MinValue)

            _itemGroupID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemGroupID", System.Int64.MinValue)

            _itemGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemGroup", String.Empty)

            _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)

            _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)

            _reportingUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportingUnit", String.Empty)

            _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)

            _openingStock = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "OpeningStock", Nothing)

            _purchase = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Purchase", Nothing)

            _transferIn = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferIn", Nothing)

            _transferOut = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TransferOut", Nothing)

            _closingStock = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ClosingStock", Nothing)

            _used = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Used", Nothing)

            _usedCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "UsedCost", System.Decimal.MinValue)

            _sold = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sold", System.Double.MinValue)

            _soldCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SoldCost", System.Decimal.MinValue)

            _waste = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Waste", System.Double.MinValue)

            _wasteCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WasteCost", System.Decimal.MinValue)

            _sortOrder = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "sortOrder", System.Int32.MinValue)

            _sortByField = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sortByField", String.Empty)

            _netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", System.Decimal.MinValue)

            _purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)

            _purchaseReturnsValue = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchaseReturnsValue", Nothing)

            _purchaseReturnsCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseReturnsCount", Nothing)

            _includedInOpeningStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludedInOpeningStockCount", Nothing)

            _includedInClosingStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludedInClosingStockCount", Nothing)

            _subgroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SubGroup", String.Empty)

        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML output, so only the settable data
        ''' properties are written there.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The dictionary is built on the first read after creation or after any setter
                ' cleared it. Keys are the property names and values are the boxed field values,
                ' matching the names in PropertyInformation.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Fields are read directly rather than through the properties. Each key is
                    ' added once, and Dictionary.Add would throw ArgumentException if a key were
                    ' repeated.
                    _items.Add("EntityID", Me._entityID)
                    _items.Add("Entity", Me._entity)
                    _items.Add("ItemID", Me._itemID)
                    _items.Add("UnitCost", Me._unitCost)
                    _items.Add("ItemGroupID", Me._itemGroupID)
                    _items.Add("ItemGroup", Me._itemGroup)
                    _items.Add("ItemCode", Me._itemCode)
                    _items.Add("InventoryUnit", Me._inventoryUnit)
                    _items.Add("ReportingUnit", Me._reportingUnit)
                    _items.Add("Description", Me._description)
                    _items.Add("OpeningStock", Me._openingStock)
                    _items.Add("Purchase", Me._purchase)
                    _items.Add("TransferIn", Me._transferIn)
                    _items.Add("TransferOut", Me._transferOut)
                    _items.Add("ClosingStock", Me._closingStock)
                    _items.Add("Used", Me._used)
                    _items.Add("UsedCost", Me._usedCost)
                    _items.Add("Sold", Me._sold)
                    _items.Add("SoldCost", Me._soldCost)
                    _items.Add("Waste", Me._waste)
                    _items.Add("WasteCost", Me._wasteCost)
                    _items.Add("sortOrder", Me._sortOrder)
                    _items.Add("sortByField", Me._sortByField)
                    _items.Add("NetSales", Me._netSales)
                    _items.Add("PurchaseUnit", Me._purchaseUnit)
                    _items.Add("PurchaseReturnsValue", Me._purchaseReturnsValue)
                    _items.Add("PurchaseReturnsCount", Me._purchaseReturnsCount)
                    _items.Add("IncludedInOpeningStockCount", Me._includedInOpeningStockCount)
                    _items.Add("IncludedInClosingStockCount", Me._includedInClosingStockCount)
                    _items.Add("SubGroup", Me._subgroup)
                End If
                ' The same dictionary is returned until a setter clears it. Entries a caller
                ' changes are seen by later readers but are not written back to the fields.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One shared instance is created on first use. Its fields carry the loaders' markers:
        ''' MinValue for IDs and most costs, String.Empty for strings, and 0 or False for the rest.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As InventoryActivity
            Get
                If _empty Is Nothing Then
                    ' The instance is filled through the setters, so each assignment that differs
                    ' from the initial value raises a change notification on this new instance
                    ' before it is stored in _empty.
                    Dim emptyInstance As New InventoryActivity
                    With emptyInstance
                        .EntityID = System.Int64.MinValue
                        .Entity = String.Empty
                        .ItemID = System.Int64.MinValue
                        .UnitCost = System.Decimal.MinValue
                        .ItemGroupID = System.Int64.MinValue
                        .ItemGroup = String.Empty
                        .ItemCode = String.Empty
                        .InventoryUnit = String.Empty
                        .ReportingUnit = String.Empty
                        .Description = String.Empty
                        ' These assignments equal the initial 0 or False, so their setters store
                        ' nothing and raise no event.
                        .OpeningStock = Nothing
                        .Purchase = Nothing
                        .TransferIn = Nothing
                        .TransferOut = Nothing
                        .ClosingStock = Nothing
                        .Used = Nothing
                        .UsedCost = System.Decimal.MinValue
                        ' On this instance UnitCost is Decimal.MinValue while Sold and Waste are
                        ' Double.MinValue, so MissingCostCFA computes an infinite Double and
                        ' throws OverflowException on conversion. MissingCost, with all three cost
                        ' totals at Decimal.MinValue, returns Decimal.MaxValue.
                        .Sold = System.Double.MinValue
                        .SoldCost = System.Decimal.MinValue
                        .Waste = System.Double.MinValue
                        .WasteCost = System.Decimal.MinValue
                        .sortOrder = System.Int32.MinValue
                        .sortByField = String.Empty
                        .NetSales = System.Decimal.MinValue
                        .PurchaseUnit = String.Empty
                        .PurchaseReturnsValue = Nothing
                        .PurchaseReturnsCount = Nothing
                        .IncludedInOpeningStockCount = Nothing
                        .IncludedInClosingStockCount = Nothing
                        .SubGroup = String.Empty
                    End With
                    ' The field is assigned only after the With block finishes. Every later call
                    ' returns this same object, so a change made through it is seen by all
                    ' callers.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' This field is shared across all instances and is not part of any instance's serialized
        ''' state.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As InventoryActivity
        ''' <summary>
        ''' This is the cache behind Items. Nothing means the dictionary must be rebuilt, and every
        ''' data setter resets it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Shared Methods "

        ''' <summary>
        ''' A new collection is built on each call by looking up the thirty data properties by name
        ''' through reflection. The derived cost properties, the two Show flags, BaseUnit and
        ''' DisplayUnit are not included.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfoInst As New PropertyInfoCollection
            Dim activityType As Type = GetType(InventoryActivity)

            ' Type.GetProperty with only a name is case-sensitive and returns Nothing when no
            ' public property matches, so each string here must match its declaration exactly.
            propertyInfoInst.Add(activityType.GetProperty("EntityID"))
            propertyInfoInst.Add(activityType.GetProperty("Entity"))
            propertyInfoInst.Add(activityType.GetProperty("ItemID"))
            propertyInfoInst.Add(activityType.GetProperty("UnitCost"))
            propertyInfoInst.Add(activityType.GetProperty("ItemGroupID"))
            propertyInfoInst.Add(activityType.GetProperty("ItemGroup"))
            propertyInfoInst.Add(activityType.GetProperty("ItemCode"))
            propertyInfoInst.Add(activityType.GetProperty("InventoryUnit"))
            propertyInfoInst.Add(activityType.GetProperty("ReportingUnit"))
            propertyInfoInst.Add(activityType.GetProperty("Description"))
            propertyInfoInst.Add(activityType.GetProperty("OpeningStock"))
            propertyInfoInst.Add(activityType.GetProperty("Purchase"))
            propertyInfoInst.Add(activityType.GetProperty("TransferIn"))
            propertyInfoInst.Add(activityType.GetProperty("TransferOut"))
            propertyInfoInst.Add(activityType.GetProperty("ClosingStock"))
            propertyInfoInst.Add(activityType.GetProperty("Used"))
            propertyInfoInst.Add(activityType.GetProperty("UsedCost"))
            propertyInfoInst.Add(activityType.GetProperty("Sold"))
            propertyInfoInst.Add(activityType.GetProperty("SoldCost"))
            propertyInfoInst.Add(activityType.GetProperty("Waste"))
            propertyInfoInst.Add(activityType.GetProperty("WasteCost"))
            propertyInfoInst.Add(activityType.GetProperty("sortOrder"))
            propertyInfoInst.Add(activityType.GetProperty("sortByField"))
            propertyInfoInst.Add(activityType.GetProperty("NetSales"))
            propertyInfoInst.Add(activityType.GetProperty("PurchaseUnit"))
            propertyInfoInst.Add(activityType.GetProperty("PurchaseReturnsValue"))
            propertyInfoInst.Add(activityType.GetProperty("PurchaseReturnsCount"))
            propertyInfoInst.Add(activityType.GetProperty("IncludedInOpeningStockCount"))
            propertyInfoInst.Add(activityType.GetProperty("IncludedInClosingStockCount"))
            propertyInfoInst.Add(activityType.GetProperty("SubGroup"))

            Return propertyInfoInst
        End Function

        ''' <summary>
        ''' This delegates to PropertyInformation, so each call gets a fresh collection holding the
        ''' same properties in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
