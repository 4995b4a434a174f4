' Holds one item's stock settings and counts for one entity, built from a DataRow, an IDataReader
' or a name-keyed dictionary, and handed back out as a name-keyed dictionary and a reflected
' property list. Constructors write fields directly and raise nothing. Each public setter checks
' for a real change, stores the value, drops the cached Items dictionary and raises
' OnPropertyChanged, so the cache is rebuilt lazily on the next read. Unit handling overrides the
' base class: BaseUnit is the inventory unit, while DisplayUnit and CanBeConverted pick a purchase
' or first stock-take unit from UnitsToDisplay. The two Convert methods rescale the quantity
' fields, the unit cost and, for one safety-stock unit only, the safety stock number through the
' inherited helpers. Absent values are marked with each type's MinValue, False, a shared null-date
' constant, or Nothing or String.Empty for text, depending on the source.
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Reflection
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Marked for runtime serialization. None of the fields is marked NonSerialized, so the cached
''' _items dictionary travels with the rest of the state. UnitsToDisplay, OnPropertyChanged and the
''' Convert…ToBaseUnits and Convert…ToDisplayUnits helpers are used here but not declared in this
''' class.
''' </summary>
<Serializable()> _
Public Class EntityInventoryItem
    Inherits UOMConvertibleBase

#Region " Private variables "

    ''' <summary>
    ''' Unlike every other field, this one is visible in the debugger. No constructor fills it, and
    ''' neither Items nor PropertyInformation includes it. Its setter raises no change event and
    ''' leaves _items alone, so a caller must assign StockTakeUnit1 separately before DisplayUnit or
    ''' CanBeConverted can use it.
    ''' </summary>
    Dim _stockTakeUnit1 As String
    ''' <summary>
    ''' This field and the other value-typed fields below get their type's MinValue when loaded from
    ''' a source that lacks the value, and again in Empty. The attribute hides the raw field from
    ''' the debugger's variable windows, so the matching property is what shows there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _itemID As Long
    ''' <summary>
    ''' Both Convert methods rewrite this cost in place through the cost helpers, not the quantity
    ''' helpers. The stored number therefore depends on which of the two conversions ran last.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _inventoryUnitCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _inUse As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _spotCheck As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _spotCheckCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _dailyCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _weeklyCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _monthlyCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _periodCount As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _waste As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _varianceCheck As Integer
    ''' <summary>
    ''' For the text fields, the row and reader constructors store Nothing when no value is
    ''' obtained, while the dictionary constructor and Empty store String.Empty. Code that tests
    ''' against Nothing sees different results depending on how the object was built.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _description As String
    ''' <summary>
    ''' BaseUnit returns this unit. CanBeConverted requires it to be non-empty in every branch, so
    ''' an empty value here means no conversion is reported and DisplayUnit returns this unit.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _inventoryUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _easyOrderFlag As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _performStockCount As Boolean
    ''' <summary>
    ''' Unit IDs are stored as Short and marked absent with Short.MinValue. Nothing in this class
    ''' links them to the unit-name strings that DisplayUnit uses.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _stocktakeUnit1ID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _stocktakeUnit2ID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _stocktakeUnit4ID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _autoOrderTypeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _uPTAutoCalc As Boolean
    ''' <summary>
    ''' Quantity fields of type Double such as this one are rescaled by both Convert methods and
    ''' default to Double.MinValue when absent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _uPTQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _safetyStockNumber As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _safetyStockAutoCalc As Boolean
    ''' <summary>
    ''' Both Convert methods compare this value with
    ''' EntityItem.EntityItemSafetyStock.InventoryUnits. Only when it matches is SafetyStockNumber
    ''' treated as a quantity and rescaled.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _safetyStockUnit As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _minLevel_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _maxLevel_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _reorderLevel_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _buildToLevel_qty As Double
    ''' <summary>
    ''' fOnHand_Qty is converted with the other quantities. Its lower-case leading letter is part of
    ''' the key, column and property name used throughout.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _fOnHand_Qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _purchaseUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _locked As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _taxableFlag As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _taxCodeID As Short
    ''' <summary>
    ''' When no value is obtained, both tax dates get MxConstants.DATETIME_NULL rather than
    ''' DateTime's default. Empty uses the same constant, so comparisons should test against that
    ''' constant.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _taxEffectiveFrom As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _taxDiscontinueFrom As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _reportingUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _isSuggestedItem As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _itemType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _uPTDepletionItem As Boolean

#End Region


    ''' <summary>
    ''' This is a plain auto-style property with no change check, no event and no cache
    ''' invalidation. It is the only unit source for the StockTakeUnit1 branch of DisplayUnit and
    ''' CanBeConverted.
    ''' </summary>
    Public Property StockTakeUnit1() As String
        Get
            Return _stockTakeUnit1
        End Get
        Set(ByVal value As String)
            _stockTakeUnit1 = value
        End Set
    End Property

    ''' <summary>
    ''' The base unit is always the inventory unit. Quantities converted "to base units" are
    ''' therefore expressed in InventoryUnit.
    ''' </summary>
    Public Overrides ReadOnly Property BaseUnit() As String
        Get
            Return Me.InventoryUnit
        End Get
    End Property

    ''' <summary>
    ''' Picks the unit label to show. Example: with InventoryUnit "kg", PurchaseUnit "case" and
    ''' UnitsToDisplay = PurchaseUnit, CanBeConverted is True and the result is "case". If
    ''' PurchaseUnit were "" the gate fails and the result is "kg".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayUnit() As String
        Get
            ' Checking CanBeConverted first keeps DisplayUnit from ever returning an empty
            ' purchase or stock-take unit. When the chosen unit is Nothing or empty, control falls
            ' through to the inventory unit.
            If Me.CanBeConverted Then
                Select Case UnitsToDisplay
                    Case UOMUnit.PurchaseUnit
                        Return PurchaseUnit
                    Case UOMUnit.StockTakeUnit1
                        Return StockTakeUnit1
                End Select
            End If
            ' Reached when conversion is not possible, or when UnitsToDisplay is any value other
            ' than the two cases above.
            Return Me.InventoryUnit
        End Get
    End Property

    ''' <summary>
    ''' Decides whether conversion is possible from the unit names alone. Both names must be
    ''' non-empty, and IsNullOrEmpty treats Nothing and "" the same. Example: UnitsToDisplay =
    ''' StockTakeUnit1, InventoryUnit "each", StockTakeUnit1 Nothing gives False.
    ''' </summary>
    Public Overrides Function CanBeConverted() As Boolean
        Select Case Me.UnitsToDisplay
            Case UOMUnit.PurchaseUnit
                Return (Not String.IsNullOrEmpty(Me.InventoryUnit)) AndAlso (Not String.IsNullOrEmpty(PurchaseUnit))
            Case UOMUnit.StockTakeUnit1
                Return (Not String.IsNullOrEmpty(Me.InventoryUnit)) AndAlso (Not String.IsNullOrEmpty(StockTakeUnit1))
            ' For any other display choice, only the inventory unit has to be present.
            Case Else
                Return (Not String.IsNullOrEmpty(Me.InventoryUnit))
        End Select

    End Function

    ''' <summary>
    ''' Rescales the stored figures into inventory units. Each assignment goes through the public
    ''' setter, so every value that actually changes clears _items and raises its own
    ''' PropertyChanged, giving up to eight events per call. The fields handled here must stay the
    ''' same set as in ConvertValuesToDisplayUnits, or a value converted one way will never be
    ''' converted back.
    ''' </summary>
    Protected Overrides Sub ConvertValuesToBaseUnits()
        UPTQty = ConvertQuantityToBaseUnits(UPTQty)
        fOnHand_Qty = ConvertQuantityToBaseUnits(fOnHand_Qty)
        BuildToLevel_qty = ConvertQuantityToBaseUnits(BuildToLevel_qty)
        ReorderLevel_qty = ConvertQuantityToBaseUnits(ReorderLevel_qty)
        MinLevel_qty = ConvertQuantityToBaseUnits(MinLevel_qty)
        MaxLevel_qty = ConvertQuantityToBaseUnits(MaxLevel_qty)
        InventoryUnitCost = ConvertCostToBaseUnits(InventoryUnitCost)
        ' With any other SafetyStockUnit value, SafetyStockNumber is left exactly as stored by
        ' both conversions.
        If SafetyStockUnit = EntityItem.EntityItemSafetyStock.InventoryUnits Then
            SafetyStockNumber = ConvertQuantityToBaseUnits(SafetyStockNumber)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of ConvertValuesToBaseUnits: the same fields, the same condition, and the
    ''' display-unit helpers in place of the base-unit helpers. Setters raise events per changed
    ''' value here too.
    ''' </summary>
    Protected Overrides Sub ConvertValuesToDisplayUnits()
        UPTQty = ConvertQuantityToDisplayUnits(UPTQty)
        fOnHand_Qty = ConvertQuantityToDisplayUnits(fOnHand_Qty)
        BuildToLevel_qty = ConvertQuantityToDisplayUnits(BuildToLevel_qty)
        ReorderLevel_qty = ConvertQuantityToDisplayUnits(ReorderLevel_qty)
        MinLevel_qty = ConvertQuantityToDisplayUnits(MinLevel_qty)
        MaxLevel_qty = ConvertQuantityToDisplayUnits(MaxLevel_qty)
        InventoryUnitCost = ConvertCostToDisplayUnits(InventoryUnitCost)
        ' If SafetyStockUnit changes between the two conversions, SafetyStockNumber is rescaled in
        ' one direction only and keeps that scaling.
        If SafetyStockUnit = EntityItem.EntityItemSafetyStock.InventoryUnits Then
            SafetyStockNumber = ConvertQuantityToDisplayUnits(SafetyStockNumber)
        End If
    End Sub

#Region " Public Properties "

    ''' <summary>
    ''' The setters in this region are Overridable, so a derived class can replace them. The
    ''' constructors assign the fields directly and would bypass any such override.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' The value here is boxed by CObj, and a boxed Long is never Nothing, so only the
            ' Equals test decides. Assigning the value already held changes nothing and raises no
            ' event.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                ' Handlers of this event that read Items get the new values, because _items
                ' is cleared before OnPropertyChanged runs. Every setter in this class clears
                ' the cache before raising the event in the same way.
                ' The next read of Items rebuilds the dictionary from the current field
                ' values.
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loaded from the ItemID column or key. Long.MinValue marks it absent.
    ''' </summary>
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal.Equals compares numeric value and ignores scale, so assigning 2.50 over 2.5 counts
    ''' as unchanged and raises no event.
    ''' </summary>
    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing) Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The integer-valued settings from here through VarianceCheck share the same setter shape. An
    ''' equal value is ignored, and a different one clears _items and raises the event named after
    ''' the property.
    ''' </summary>
    Public Overridable Property InUse() As Integer
        Get
            Return _inUse
        End Get
        Set(ByVal value As Integer)
            If (CObj(_inUse) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _inUse.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inUse) IsNot Nothing) Then
                _inUse = value
                _items = Nothing
                OnPropertyChanged("InUse")
            End If
        End Set
    End Property

    Public Overridable Property SpotCheck() As Integer
        Get
            Return _spotCheck
        End Get
        Set(ByVal value As Integer)
            If (CObj(_spotCheck) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _spotCheck.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_spotCheck) IsNot Nothing) Then
                _spotCheck = value
                _items = Nothing
                OnPropertyChanged("SpotCheck")
            End If
        End Set
    End Property

    Public Overridable Property SpotCheckCount() As Integer
        Get
            Return _spotCheckCount
        End Get
        Set(ByVal value As Integer)
            If (CObj(_spotCheckCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _spotCheckCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_spotCheckCount) IsNot Nothing) Then
                _spotCheckCount = value
                _items = Nothing
                OnPropertyChanged("SpotCheckCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue, not zero, marks a count that was not supplied. A real count of 0 stays
    ''' distinguishable from "absent".
    ''' </summary>
    Public Overridable Property DailyCount() As Integer
        Get
            Return _dailyCount
        End Get
        Set(ByVal value As Integer)
            If (CObj(_dailyCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dailyCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dailyCount) IsNot Nothing) Then
                _dailyCount = value
                _items = Nothing
                OnPropertyChanged("DailyCount")
            End If
        End Set
    End Property

    Public Overridable Property WeeklyCount() As Integer
        Get
            Return _weeklyCount
        End Get
        Set(ByVal value As Integer)
            If (CObj(_weeklyCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _weeklyCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_weeklyCount) IsNot Nothing) Then
                _weeklyCount = value
                _items = Nothing
                OnPropertyChanged("WeeklyCount")
            End If
        End Set
    End Property

    Public Overridable Property MonthlyCount() As Integer
        Get
            Return _monthlyCount
        End Get
        Set(ByVal value As Integer)
            If (CObj(_monthlyCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _monthlyCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_monthlyCount) IsNot Nothing) Then
                _monthlyCount = value
                _items = Nothing
                OnPropertyChanged("MonthlyCount")
            End If
        End Set
    End Property

    Public Overridable Property PeriodCount() As Integer
        Get
            Return _periodCount
        End Get
        Set(ByVal value As Integer)
            If (CObj(_periodCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _periodCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_periodCount) IsNot Nothing) Then
                _periodCount = value
                _items = Nothing
                OnPropertyChanged("PeriodCount")
            End If
        End Set
    End Property

    Public Overridable Property Waste() As Integer
        Get
            Return _waste
        End Get
        Set(ByVal value As Integer)
            If (CObj(_waste) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _waste.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_waste) IsNot Nothing) Then
                _waste = value
                _items = Nothing
                OnPropertyChanged("Waste")
            End If
        End Set
    End Property

    Public Overridable Property VarianceCheck() As Integer
        Get
            Return _varianceCheck
        End Get
        Set(ByVal value As Integer)
            If (CObj(_varianceCheck) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _varianceCheck.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_varianceCheck) IsNot Nothing) Then
                _varianceCheck = value
                _items = Nothing
                OnPropertyChanged("VarianceCheck")
            End If
        End Set
    End Property

    ''' <summary>
    ''' String setters test for Nothing before calling Equals. When the field is Nothing, the first
    ''' OrElse clause is true and _itemCode.Equals is never called on a null reference.
    ''' </summary>
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' String.Equals here is ordinal and case-sensitive. "abc" to "ABC" raises a change,
            ' and so do Nothing to "" and "" to Nothing.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing the inventory unit also changes BaseUnit, DisplayUnit and CanBeConverted, but the
    ''' only event raised names InventoryUnit. Listeners on the derived values must react to that
    ''' name.
    ''' </summary>
    Public Overridable Property InventoryUnit() As String
        Get
            Return _inventoryUnit
        End Get
        Set(ByVal value As String)
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Boolean setters compare with Equals like the numeric ones. A False default assigned
    ''' False again raises nothing.
    ''' </summary>
    Public Overridable Property EasyOrderFlag() As Boolean
        Get
            Return _easyOrderFlag
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_easyOrderFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _easyOrderFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_easyOrderFlag) IsNot Nothing) Then
                _easyOrderFlag = value
                _items = Nothing
                OnPropertyChanged("EasyOrderFlag")
            End If
        End Set
    End Property

    Public Overridable Property PerformStockCount() As Boolean
        Get
            Return _performStockCount
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_performStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _performStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_performStockCount) IsNot Nothing) Then
                _performStockCount = value
                _items = Nothing
                OnPropertyChanged("PerformStockCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three stock-take unit IDs are Short. A value outside Short's range cannot be assigned
    ''' without a conversion at the call site.
    ''' </summary>
    Public Overridable Property StocktakeUnit1ID() As Short
        Get
            Return _stocktakeUnit1ID
        End Get
        Set(ByVal value As Short)
            If (CObj(_stocktakeUnit1ID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _stocktakeUnit1ID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_stocktakeUnit1ID) IsNot Nothing) Then
                _stocktakeUnit1ID = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit1ID")
            End If
        End Set
    End Property

    Public Overridable Property StocktakeUnit2ID() As Short
        Get
            Return _stocktakeUnit2ID
        End Get
        Set(ByVal value As Short)
            If (CObj(_stocktakeUnit2ID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _stocktakeUnit2ID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_stocktakeUnit2ID) IsNot Nothing) Then
                _stocktakeUnit2ID = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit2ID")
            End If
        End Set
    End Property

    Public Overridable Property StocktakeUnit4ID() As Short
        Get
            Return _stocktakeUnit4ID
        End Get
        Set(ByVal value As Short)
            If (CObj(_stocktakeUnit4ID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _stocktakeUnit4ID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_stocktakeUnit4ID) IsNot Nothing) Then
                _stocktakeUnit4ID = value
                _items = Nothing
                OnPropertyChanged("StocktakeUnit4ID")
            End If
        End Set
    End Property

    Public Overridable Property AutoOrderTypeID() As Long
        Get
            Return _autoOrderTypeID
        End Get
        Set(ByVal value As Long)
            If (CObj(_autoOrderTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _autoOrderTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_autoOrderTypeID) IsNot Nothing) Then
                _autoOrderTypeID = value
                _items = Nothing
                OnPropertyChanged("AutoOrderTypeID")
            End If
        End Set
    End Property

    Public Overridable Property UPTAutoCalc() As Boolean
        Get
            Return _uPTAutoCalc
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_uPTAutoCalc) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _uPTAutoCalc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_uPTAutoCalc) IsNot Nothing) Then
                _uPTAutoCalc = value
                _items = Nothing
                OnPropertyChanged("UPTAutoCalc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double.Equals treats NaN as equal to NaN, so NaN over NaN raises no event. 0.0 over -0.0
    ''' also counts as unchanged.
    ''' </summary>
    Public Overridable Property UPTQty() As Double
        Get
            Return _uPTQty
        End Get
        Set(ByVal value As Double)
            If (CObj(_uPTQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _uPTQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_uPTQty) IsNot Nothing) Then
                _uPTQty = value
                _items = Nothing
                OnPropertyChanged("UPTQty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Whether ConvertValuesToBaseUnits and ConvertValuesToDisplayUnits rescale this number depends
    ''' on SafetyStockUnit at the time of each call.
    ''' </summary>
    Public Overridable Property SafetyStockNumber() As Double
        Get
            Return _safetyStockNumber
        End Get
        Set(ByVal value As Double)
            If (CObj(_safetyStockNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _safetyStockNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_safetyStockNumber) IsNot Nothing) Then
                _safetyStockNumber = value
                _items = Nothing
                OnPropertyChanged("SafetyStockNumber")
            End If
        End Set
    End Property

    Public Overridable Property SafetyStockAutoCalc() As Boolean
        Get
            Return _safetyStockAutoCalc
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_safetyStockAutoCalc) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _safetyStockAutoCalc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_safetyStockAutoCalc) IsNot Nothing) Then
                _safetyStockAutoCalc = value
                _items = Nothing
                OnPropertyChanged("SafetyStockAutoCalc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this between a display conversion and the matching base conversion rescales
    ''' SafetyStockNumber in one direction only.
    ''' </summary>
    Public Overridable Property SafetyStockUnit() As Integer
        Get
            Return _safetyStockUnit
        End Get
        Set(ByVal value As Integer)
            If (CObj(_safetyStockUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _safetyStockUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_safetyStockUnit) IsNot Nothing) Then
                _safetyStockUnit = value
                _items = Nothing
                OnPropertyChanged("SafetyStockUnit")
            End If
        End Set
    End Property

    Public Overridable Property MinLevel_qty() As Double
        Get
            Return _minLevel_qty
        End Get
        Set(ByVal value As Double)
            If (CObj(_minLevel_qty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _minLevel_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_minLevel_qty) IsNot Nothing) Then
                _minLevel_qty = value
                _items = Nothing
                OnPropertyChanged("MinLevel_qty")
            End If
        End Set
    End Property

    Public Overridable Property MaxLevel_qty() As Double
        Get
            Return _maxLevel_qty
        End Get
        Set(ByVal value As Double)
            If (CObj(_maxLevel_qty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _maxLevel_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_maxLevel_qty) IsNot Nothing) Then
                _maxLevel_qty = value
                _items = Nothing
                OnPropertyChanged("MaxLevel_qty")
            End If
        End Set
    End Property

    Public Overridable Property ReorderLevel_qty() As Double
        Get
            Return _reorderLevel_qty
        End Get
        Set(ByVal value As Double)
            If (CObj(_reorderLevel_qty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reorderLevel_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reorderLevel_qty) IsNot Nothing) Then
                _reorderLevel_qty = value
                _items = Nothing
                OnPropertyChanged("ReorderLevel_qty")
            End If
        End Set
    End Property

    Public Overridable Property BuildToLevel_qty() As Double
        Get
            Return _buildToLevel_qty
        End Get
        Set(ByVal value As Double)
            If (CObj(_buildToLevel_qty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _buildToLevel_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_buildToLevel_qty) IsNot Nothing) Then
                _buildToLevel_qty = value
                _items = Nothing
                OnPropertyChanged("BuildToLevel_qty")
            End If
        End Set
    End Property

    Public Overridable Property fOnHand_Qty() As Double
        Get
            Return _fOnHand_Qty
        End Get
        Set(ByVal value As Double)
            If (CObj(_fOnHand_Qty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _fOnHand_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fOnHand_Qty) IsNot Nothing) Then
                _fOnHand_Qty = value
                _items = Nothing
                OnPropertyChanged("fOnHand_Qty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' When UnitsToDisplay is PurchaseUnit, this value decides both CanBeConverted and the
    ''' DisplayUnit label, yet only "PurchaseUnit" is announced on change.
    ''' </summary>
    Public Overridable Property PurchaseUnit() As String
        Get
            Return _purchaseUnit
        End Get
        Set(ByVal value As String)
            If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                _purchaseUnit = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property

    Public Overridable Property Locked() As Boolean
        Get
            Return _locked
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_locked) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _locked.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_locked) IsNot Nothing) Then
                _locked = value
                _items = Nothing
                OnPropertyChanged("Locked")
            End If
        End Set
    End Property

    Public Overridable Property TaxableFlag() As Short
        Get
            Return _taxableFlag
        End Get
        Set(ByVal value As Short)
            If (CObj(_taxableFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxableFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxableFlag) IsNot Nothing) Then
                _taxableFlag = value
                _items = Nothing
                OnPropertyChanged("TaxableFlag")
            End If
        End Set
    End Property

    Public Overridable Property TaxCodeID() As Short
        Get
            Return _taxCodeID
        End Get
        Set(ByVal value As Short)
            If (CObj(_taxCodeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxCodeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxCodeID) IsNot Nothing) Then
                _taxCodeID = value
                _items = Nothing
                OnPropertyChanged("TaxCodeID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime.Equals compares ticks only. A value with the same instant but a different Kind
    ''' counts as unchanged and raises no event.
    ''' </summary>
    Public Overridable Property TaxEffectiveFrom() As DateTime
        Get
            Return _taxEffectiveFrom
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_taxEffectiveFrom) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxEffectiveFrom.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxEffectiveFrom) IsNot Nothing) Then
                _taxEffectiveFrom = value
                _items = Nothing
                OnPropertyChanged("TaxEffectiveFrom")
            End If
        End Set
    End Property

    Public Overridable Property TaxDiscontinueFrom() As DateTime
        Get
            Return _taxDiscontinueFrom
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_taxDiscontinueFrom) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _taxDiscontinueFrom.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxDiscontinueFrom) IsNot Nothing) Then
                _taxDiscontinueFrom = value
                _items = Nothing
                OnPropertyChanged("TaxDiscontinueFrom")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReportingUnit is stored and exposed like the other text fields. None of the unit-selection
    ''' or conversion code here reads it.
    ''' </summary>
    Public Overridable Property ReportingUnit() As String
        Get
            Return _reportingUnit
        End Get
        Set(ByVal value As String)
            If (_reportingUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reportingUnit.Equals(value)) OrElse (value Is Nothing AndAlso _reportingUnit IsNot Nothing) Then
                _reportingUnit = value
                _items = Nothing
                OnPropertyChanged("ReportingUnit")
            End If
        End Set
    End Property

    Public Overridable Property IsSuggestedItem() As Boolean
        Get
            Return _isSuggestedItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_isSuggestedItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isSuggestedItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isSuggestedItem) IsNot Nothing) Then
                _isSuggestedItem = value
                _items = Nothing
                OnPropertyChanged("IsSuggestedItem")
            End If
        End Set
    End Property

    Public Overridable Property ItemType() As String
        Get
            Return _itemType
        End Get
        Set(ByVal value As String)
            If (_itemType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemType.Equals(value)) OrElse (value Is Nothing AndAlso _itemType IsNot Nothing) Then
                _itemType = value
                _items = Nothing
                OnPropertyChanged("ItemType")
            End If
        End Set
    End Property

    Public Overridable Property UPTDepletionItem() As Boolean
        Get
            Return _uPTDepletionItem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_uPTDepletionItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _uPTDepletionItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_uPTDepletionItem) IsNot Nothing) Then
                _uPTDepletionItem = value
                _items = Nothing
                OnPropertyChanged("UPTDepletionItem")
            End If
        End Set
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Leaves every field at the language defaults (0, False, Nothing, DateTime.MinValue) rather
    ''' than the MinValue and DATETIME_NULL markers the loading constructors use. Empty starts from
    ''' this constructor and then assigns those markers through the setters.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field. It performs no checks, raises no events and
    ''' leaves _items Nothing. The parameter order matches the order of Items and
    ''' PropertyInformation; StockTakeUnit1 is not among the parameters.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal itemID As Long, ByVal inventoryUnitCost As Decimal, ByVal inUse As Integer, ByVal spotCheck As Integer, ByVal spotCheckCount As Integer, ByVal dailyCount As Integer, ByVal weeklyCount As Integer, ByVal monthlyCount As Integer, ByVal periodCount As Integer, ByVal waste As Integer, ByVal varianceCheck As Integer, ByVal itemCode As String, ByVal description As String, ByVal inventoryUnit As String, ByVal easyOrderFlag As Boolean, ByVal performStockCount As Boolean, ByVal stocktakeUnit1ID As Short, ByVal stocktakeUnit2ID As Short, ByVal stocktakeUnit4ID As Short, ByVal autoOrderTypeID As Long, ByVal uPTAutoCalc As Boolean, ByVal uPTQty As Double, ByVal safetyStockNumber As Double, ByVal safetyStockAutoCalc As Boolean, ByVal safetyStockUnit As Integer, ByVal minLevel_qty As Double, ByVal maxLevel_qty As Double, ByVal reorderLevel_qty As Double, ByVal buildToLevel_qty As Double, ByVal fOnHand_Qty As Double, ByVal purchaseUnit As String, ByVal locked As Boolean, ByVal taxableFlag As Short, ByVal taxCodeID As Short, ByVal taxEffectiveFrom As DateTime, ByVal taxDiscontinueFrom As DateTime, ByVal reportingUnit As String, ByVal isSuggestedItem As Boolean, ByVal itemType As String, ByVal uPTDepletionItem As Boolean)
        _entityID = entityID
        _itemID = itemID
        _inventoryUnitCost = inventoryUnitCost
        _inUse = inUse
        _spotCheck = spotCheck
        _spotCheckCount = spotCheckCount
        _dailyCount = dailyCount
        _weeklyCount = weeklyCount
        _monthlyCount = monthlyCount
        _periodCount = periodCount
        _waste = waste
        _varianceCheck = varianceCheck
        _itemCode = itemCode
        _description = description
        _inventoryUnit = inventoryUnit
        _easyOrderFlag = easyOrderFlag
        _performStockCount = performStockCount
        _stocktakeUnit1ID = stocktakeUnit1ID
        _stocktakeUnit2ID = stocktakeUnit2ID
        _stocktakeUnit4ID = stocktakeUnit4ID
        _autoOrderTypeID = autoOrderTypeID
        _uPTAutoCalc = uPTAutoCalc
        _uPTQty = uPTQty
        _safetyStockNumber = safetyStockNumber
        _safetyStockAutoCalc = safetyStockAutoCalc
        _safetyStockUnit = safetyStockUnit
        _minLevel_qty = minLevel_qty
        _maxLevel_qty = maxLevel_qty
        _reorderLevel_qty = reorderLevel_qty
        _buildToLevel_qty = buildToLevel_qty
        _fOnHand_Qty = fOnHand_Qty
        _purchaseUnit = purchaseUnit
        _locked = locked
        _taxableFlag = taxableFlag
        _taxCodeID = taxCodeID
        _taxEffectiveFrom = taxEffectiveFrom
        _taxDiscontinueFrom = taxDiscontinueFrom
        _reportingUnit = reportingUnit
        _isSuggestedItem = isSuggestedItem
        _itemType = itemType
        _uPTDepletionItem = uPTDepletionItem
    End Sub

    ''' <summary>
    ''' Reads each value from the row by column name. The third argument of each call is the default
    ''' that matches Empty's markers, except that text defaults to Nothing here instead of
    ''' String.Empty. Column names match the property names exactly, including the case of
    ''' fOnHand_Qty.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _itemID = DataHelper.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromRow(Of Decimal)(row, "InventoryUnitCost", Decimal.MinValue)
        _inUse = DataHelper.TryGetValueFromRow(Of Integer)(row, "InUse", Integer.MinValue)
        _spotCheck = DataHelper.TryGetValueFromRow(Of Integer)(row, "SpotCheck", Integer.MinValue)
        _spotCheckCount = DataHelper.TryGetValueFromRow(Of Integer)(row, "SpotCheckCount", Integer.MinValue)
        _dailyCount = DataHelper.TryGetValueFromRow(Of Integer)(row, "DailyCount", Integer.MinValue)
        _weeklyCount = DataHelper.TryGetValueFromRow(Of Integer)(row, "WeeklyCount", Integer.MinValue)
        _monthlyCount = DataHelper.TryGetValueFromRow(Of Integer)(row, "MonthlyCount", Integer.MinValue)
        _periodCount = DataHelper.TryGetValueFromRow(Of Integer)(row, "PeriodCount", Integer.MinValue)
        _waste = DataHelper.TryGetValueFromRow(Of Integer)(row, "Waste", Integer.MinValue)
        _varianceCheck = DataHelper.TryGetValueFromRow(Of Integer)(row, "VarianceCheck", Integer.MinValue)
        _itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
        _description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromRow(Of String)(row, "InventoryUnit", Nothing)
        _easyOrderFlag = DataHelper.TryGetValueFromRow(Of Boolean)(row, "EasyOrderFlag", False)
        _performStockCount = DataHelper.TryGetValueFromRow(Of Boolean)(row, "PerformStockCount", False)
        _stocktakeUnit1ID = DataHelper.TryGetValueFromRow(Of Short)(row, "StocktakeUnit1ID", Short.MinValue)
        _stocktakeUnit2ID = DataHelper.TryGetValueFromRow(Of Short)(row, "StocktakeUnit2ID", Short.MinValue)
        _stocktakeUnit4ID = DataHelper.TryGetValueFromRow(Of Short)(row, "StocktakeUnit4ID", Short.MinValue)
        _autoOrderTypeID = DataHelper.TryGetValueFromRow(Of Long)(row, "AutoOrderTypeID", Long.MinValue)
        _uPTAutoCalc = DataHelper.TryGetValueFromRow(Of Boolean)(row, "UPTAutoCalc", False)
        _uPTQty = DataHelper.TryGetValueFromRow(Of Double)(row, "UPTQty", Double.MinValue)
        _safetyStockNumber = DataHelper.TryGetValueFromRow(Of Double)(row, "SafetyStockNumber", Double.MinValue)
        _safetyStockAutoCalc = DataHelper.TryGetValueFromRow(Of Boolean)(row, "SafetyStockAutoCalc", False)
        _safetyStockUnit = DataHelper.TryGetValueFromRow(Of Integer)(row, "SafetyStockUnit", Integer.MinValue)
        _minLevel_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "MinLevel_qty", Double.MinValue)
        _maxLevel_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "MaxLevel_qty", Double.MinValue)
        _reorderLevel_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "ReorderLevel_qty", Double.MinValue)
        _buildToLevel_qty = DataHelper.TryGetValueFromRow(Of Double)(row, "BuildToLevel_qty", Double.MinValue)
        _fOnHand_Qty = DataHelper.TryGetValueFromRow(Of Double)(row, "fOnHand_Qty", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromRow(Of String)(row, "PurchaseUnit", Nothing)
        _locked = DataHelper.TryGetValueFromRow(Of Boolean)(row, "Locked", False)
        _taxableFlag = DataHelper.TryGetValueFromRow(Of Short)(row, "TaxableFlag", Short.MinValue)
        _taxCodeID = DataHelper.TryGetValueFromRow(Of Short)(row, "TaxCodeID", Short.MinValue)
        ' Both tax dates use the shared null-date constant as their default rather than a DateTime
        ' literal.
        _taxEffectiveFrom = DataHelper.TryGetValueFromRow(Of DateTime)(row, "TaxEffectiveFrom", MxConstants.DATETIME_NULL)
        _taxDiscontinueFrom = DataHelper.TryGetValueFromRow(Of DateTime)(row, "TaxDiscontinueFrom", MxConstants.DATETIME_NULL)
        _reportingUnit = DataHelper.TryGetValueFromRow(Of String)(row, "ReportingUnit", Nothing)
        _isSuggestedItem = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsSuggestedItem", False)
        _itemType = DataHelper.TryGetValueFromRow(Of String)(row, "ItemType", Nothing)
        _uPTDepletionItem = DataHelper.TryGetValueFromRow(Of Boolean)(row, "UPTDepletionItem", False)
    End Sub

    ''' <summary>
    ''' This overload closes the reader once the fields are read. A caller building several objects
    ''' from one reader must use the two-argument overload with False, or the reader is closed after
    ''' the first object.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the same fields by name as the DataRow constructor, with the same defaults. Values
    ''' come from the reader's current record, so Read must already have returned True before this
    ''' constructor is called.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "InventoryUnitCost", Decimal.MinValue)
        _inUse = DataHelper.TryGetValueFromReader(Of Integer)(reader, "InUse", Integer.MinValue)
        _spotCheck = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SpotCheck", Integer.MinValue)
        _spotCheckCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SpotCheckCount", Integer.MinValue)
        _dailyCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DailyCount", Integer.MinValue)
        _weeklyCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "WeeklyCount", Integer.MinValue)
        _monthlyCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "MonthlyCount", Integer.MinValue)
        _periodCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PeriodCount", Integer.MinValue)
        _waste = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Waste", Integer.MinValue)
        _varianceCheck = DataHelper.TryGetValueFromReader(Of Integer)(reader, "VarianceCheck", Integer.MinValue)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
        _easyOrderFlag = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EasyOrderFlag", False)
        _performStockCount = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "PerformStockCount", False)
        _stocktakeUnit1ID = DataHelper.TryGetValueFromReader(Of Short)(reader, "StocktakeUnit1ID", Short.MinValue)
        _stocktakeUnit2ID = DataHelper.TryGetValueFromReader(Of Short)(reader, "StocktakeUnit2ID", Short.MinValue)
        _stocktakeUnit4ID = DataHelper.TryGetValueFromReader(Of Short)(reader, "StocktakeUnit4ID", Short.MinValue)
        _autoOrderTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "AutoOrderTypeID", Long.MinValue)
        _uPTAutoCalc = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UPTAutoCalc", False)
        _uPTQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "UPTQty", Double.MinValue)
        _safetyStockNumber = DataHelper.TryGetValueFromReader(Of Double)(reader, "SafetyStockNumber", Double.MinValue)
        _safetyStockAutoCalc = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "SafetyStockAutoCalc", False)
        _safetyStockUnit = DataHelper.TryGetValueFromReader(Of Integer)(reader, "SafetyStockUnit", Integer.MinValue)
        _minLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MinLevel_qty", Double.MinValue)
        _maxLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxLevel_qty", Double.MinValue)
        _reorderLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "ReorderLevel_qty", Double.MinValue)
        _buildToLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BuildToLevel_qty", Double.MinValue)
        _fOnHand_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOnHand_Qty", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
        _locked = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Locked", False)
        _taxableFlag = DataHelper.TryGetValueFromReader(Of Short)(reader, "TaxableFlag", Short.MinValue)
        _taxCodeID = DataHelper.TryGetValueFromReader(Of Short)(reader, "TaxCodeID", Short.MinValue)
        _taxEffectiveFrom = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TaxEffectiveFrom", MxConstants.DATETIME_NULL)
        _taxDiscontinueFrom = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TaxDiscontinueFrom", MxConstants.DATETIME_NULL)
        _reportingUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "ReportingUnit", Nothing)
        _isSuggestedItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsSuggestedItem", False)
        _itemType = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemType", Nothing)
        _uPTDepletionItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "UPTDepletionItem", False)
        ' Close runs only after every field has been read. An exception from any earlier read
        ' leaves the reader open for the caller to dispose.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Same field list and numeric defaults as the other loaders. Text defaults to String.Empty
    ''' instead of Nothing, which matches Empty and behaves the same under the IsNullOrEmpty checks
    ''' in CanBeConverted.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InventoryUnitCost", Decimal.MinValue)
        _inUse = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "InUse", Integer.MinValue)
        _spotCheck = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SpotCheck", Integer.MinValue)
        _spotCheckCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SpotCheckCount", Integer.MinValue)
        _dailyCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DailyCount", Integer.MinValue)
        _weeklyCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "WeeklyCount", Integer.MinValue)
        _monthlyCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "MonthlyCount", Integer.MinValue)
        _periodCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodCount", Integer.MinValue)
        _waste = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Waste", Integer.MinValue)
        _varianceCheck = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "VarianceCheck", Integer.MinValue)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
        _easyOrderFlag = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EasyOrderFlag", False)
        _performStockCount = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PerformStockCount", False)
        _stocktakeUnit1ID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "StocktakeUnit1ID", Short.MinValue)
        _stocktakeUnit2ID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "StocktakeUnit2ID", Short.MinValue)
        _stocktakeUnit4ID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "StocktakeUnit4ID", Short.MinValue)
        _autoOrderTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "AutoOrderTypeID", Long.MinValue)
        _uPTAutoCalc = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UPTAutoCalc", False)
        _uPTQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UPTQty", Double.MinValue)
        _safetyStockNumber = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SafetyStockNumber", Double.MinValue)
        _safetyStockAutoCalc = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "SafetyStockAutoCalc", False)
        _safetyStockUnit = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SafetyStockUnit", Integer.MinValue)
        _minLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinLevel_qty", Double.MinValue)
        _maxLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxLevel_qty", Double.MinValue)
        _reorderLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ReorderLevel_qty", Double.MinValue)
        _buildToLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BuildToLevel_qty", Double.MinValue)
        _fOnHand_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOnHand_Qty", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
        _locked = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Locked", False)
        _taxableFlag = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "TaxableFlag", Short.MinValue)
        _taxCodeID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "TaxCodeID", Short.MinValue)
        _taxEffectiveFrom = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TaxEffectiveFrom", MxConstants.DATETIME_NULL)
        _taxDiscontinueFrom = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "TaxDiscontinueFrom", MxConstants.DATETIME_NULL)
        _reportingUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportingUnit", String.Empty)
        _isSuggestedItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSuggestedItem", False)
        _itemType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemType", String.Empty)
        _uPTDepletionItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UPTDepletionItem", False)
    End Sub

    ''' <summary>
    ''' Cache behind Items. Every public setter and both Convert methods (through those setters)
    ''' reset it to Nothing. Constructors leave it Nothing, so the first read always builds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization. The individual properties
    ''' carry the data there.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary only when the cache is empty. Example: after ItemCode changes
            ' from "A1" to "B2", _items is Nothing, so this read rebuilds it and "ItemCode" maps
            ' to "B2".
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)

                ' Keys match the property and column names. Dictionary.Add throws on a duplicate
                ' key, so each name may appear only once when a field is added. Value types are
                ' boxed as copies, so editing a value in the dictionary never writes back to a
                ' field.
                _items.Add("EntityID", _entityID)
                _items.Add("ItemID", _itemID)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
                _items.Add("InUse", _inUse)
                _items.Add("SpotCheck", _spotCheck)
                _items.Add("SpotCheckCount", _spotCheckCount)
                _items.Add("DailyCount", _dailyCount)
                _items.Add("WeeklyCount", _weeklyCount)
                _items.Add("MonthlyCount", _monthlyCount)
                _items.Add("PeriodCount", _periodCount)
                _items.Add("Waste", _waste)
                _items.Add("VarianceCheck", _varianceCheck)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("EasyOrderFlag", _easyOrderFlag)
                _items.Add("PerformStockCount", _performStockCount)
                _items.Add("StocktakeUnit1ID", _stocktakeUnit1ID)
                _items.Add("StocktakeUnit2ID", _stocktakeUnit2ID)
                _items.Add("StocktakeUnit4ID", _stocktakeUnit4ID)
                _items.Add("AutoOrderTypeID", _autoOrderTypeID)
                _items.Add("UPTAutoCalc", _uPTAutoCalc)
                _items.Add("UPTQty", _uPTQty)
                _items.Add("SafetyStockNumber", _safetyStockNumber)
                _items.Add("SafetyStockAutoCalc", _safetyStockAutoCalc)
                _items.Add("SafetyStockUnit", _safetyStockUnit)
                _items.Add("MinLevel_qty", _minLevel_qty)
                _items.Add("MaxLevel_qty", _maxLevel_qty)
                _items.Add("ReorderLevel_qty", _reorderLevel_qty)
                _items.Add("BuildToLevel_qty", _buildToLevel_qty)
                _items.Add("fOnHand_Qty", _fOnHand_Qty)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("Locked", _locked)
                _items.Add("TaxableFlag", _taxableFlag)
                _items.Add("TaxCodeID", _taxCodeID)
                _items.Add("TaxEffectiveFrom", _taxEffectiveFrom)
                _items.Add("TaxDiscontinueFrom", _taxDiscontinueFrom)
                _items.Add("ReportingUnit", _reportingUnit)
                _items.Add("IsSuggestedItem", _isSuggestedItem)
                _items.Add("ItemType", _itemType)
                _items.Add("UPTDepletionItem", _uPTDepletionItem)
            End If
            ' Returns the same instance until a setter clears it. Entries a caller adds or
            ' replaces stay in the cache but are lost at the next rebuild.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared across all callers. Once built it is never rebuilt, so any change made through Empty
    ''' is seen by every later caller of the property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityInventoryItem
    ''' <summary>
    ''' Builds the marker instance through the setters rather than the fields. Setters whose marker
    ''' equals the starting default, such as the False flags, raise nothing. Text setters raise an
    ''' event because they go from Nothing to String.Empty. The numeric markers differ from the
    ''' starting 0 and also raise events.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As EntityInventoryItem
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityInventoryItem()
                With emptyInstance
                    .EntityID = Long.MinValue
                    .ItemID = Long.MinValue
                    .InventoryUnitCost = Decimal.MinValue
                    .InUse = Integer.MinValue
                    .SpotCheck = Integer.MinValue
                    .SpotCheckCount = Integer.MinValue
                    .DailyCount = Integer.MinValue
                    .WeeklyCount = Integer.MinValue
                    .MonthlyCount = Integer.MinValue
                    .PeriodCount = Integer.MinValue
                    .Waste = Integer.MinValue
                    .VarianceCheck = Integer.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .InventoryUnit = String.Empty
                    .EasyOrderFlag = False
                    .PerformStockCount = False
                    .StocktakeUnit1ID = Short.MinValue
                    .StocktakeUnit2ID = Short.MinValue
                    .StocktakeUnit4ID = Short.MinValue
                    .AutoOrderTypeID = Long.MinValue
                    .UPTAutoCalc = False
                    .UPTQty = Double.MinValue
                    .SafetyStockNumber = Double.MinValue
                    .SafetyStockAutoCalc = False
                    .SafetyStockUnit = Integer.MinValue
                    .MinLevel_qty = Double.MinValue
                    .MaxLevel_qty = Double.MinValue
                    .ReorderLevel_qty = Double.MinValue
                    .BuildToLevel_qty = Double.MinValue
                    .fOnHand_Qty = Double.MinValue
                    .PurchaseUnit = String.Empty
                    .Locked = False
                    .TaxableFlag = Short.MinValue
                    .TaxCodeID = Short.MinValue
                    .TaxEffectiveFrom = MxConstants.DATETIME_NULL
                    .TaxDiscontinueFrom = MxConstants.DATETIME_NULL
                    .ReportingUnit = String.Empty
                    .IsSuggestedItem = False
                    .ItemType = String.Empty
                    .UPTDepletionItem = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Shadows hides any same-named member of the base class. Calls made through the base type, or
    ''' through this class name, therefore reach different lists. Type.GetProperty returns Nothing
    ''' for a name it cannot find, so a misspelled name adds Nothing instead of failing here.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection()
        ' The list covers the same names, in the same order, as Items and the loading
        ' constructors. StockTakeUnit1, BaseUnit, DisplayUnit and Items are left out.
        Dim pt As Type = GetType(EntityInventoryItem)
        pic.Add(pt.GetProperty("EntityID"))
        pic.Add(pt.GetProperty("ItemID"))
        pic.Add(pt.GetProperty("InventoryUnitCost"))
        pic.Add(pt.GetProperty("InUse"))
        pic.Add(pt.GetProperty("SpotCheck"))
        pic.Add(pt.GetProperty("SpotCheckCount"))
        pic.Add(pt.GetProperty("DailyCount"))
        pic.Add(pt.GetProperty("WeeklyCount"))
        pic.Add(pt.GetProperty("MonthlyCount"))
        pic.Add(pt.GetProperty("PeriodCount"))
        pic.Add(pt.GetProperty("Waste"))
        pic.Add(pt.GetProperty("VarianceCheck"))
        pic.Add(pt.GetProperty("ItemCode"))
        pic.Add(pt.GetProperty("Description"))
        pic.Add(pt.GetProperty("InventoryUnit"))
        pic.Add(pt.GetProperty("EasyOrderFlag"))
        pic.Add(pt.GetProperty("PerformStockCount"))
        pic.Add(pt.GetProperty("StocktakeUnit1ID"))
        pic.Add(pt.GetProperty("StocktakeUnit2ID"))
        pic.Add(pt.GetProperty("StocktakeUnit4ID"))
        pic.Add(pt.GetProperty("AutoOrderTypeID"))
        pic.Add(pt.GetProperty("UPTAutoCalc"))
        pic.Add(pt.GetProperty("UPTQty"))
        pic.Add(pt.GetProperty("SafetyStockNumber"))
        pic.Add(pt.GetProperty("SafetyStockAutoCalc"))
        pic.Add(pt.GetProperty("SafetyStockUnit"))
        pic.Add(pt.GetProperty("MinLevel_qty"))
        pic.Add(pt.GetProperty("MaxLevel_qty"))
        pic.Add(pt.GetProperty("ReorderLevel_qty"))
        pic.Add(pt.GetProperty("BuildToLevel_qty"))
        pic.Add(pt.GetProperty("fOnHand_Qty"))
        pic.Add(pt.GetProperty("PurchaseUnit"))
        pic.Add(pt.GetProperty("Locked"))
        pic.Add(pt.GetProperty("TaxableFlag"))
        pic.Add(pt.GetProperty("TaxCodeID"))
        pic.Add(pt.GetProperty("TaxEffectiveFrom"))
        pic.Add(pt.GetProperty("TaxDiscontinueFrom"))
        pic.Add(pt.GetProperty("ReportingUnit"))
        pic.Add(pt.GetProperty("IsSuggestedItem"))
        pic.Add(pt.GetProperty("ItemType"))
        pic.Add(pt.GetProperty("UPTDepletionItem"))
        Return pic
    End Function

    ''' <summary>
    ''' Reader columns are expected to carry the same names as the properties, so this returns the
    ''' full PropertyInformation list unchanged.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region


End Class
