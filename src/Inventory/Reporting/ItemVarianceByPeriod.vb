' Holds one inventory item's figures for a period: opening, purchases, sales, waste, other
' adjustments, transfers in and out, expected, closing and variance, each as a quantity and an
' amount. It can also show the quantities in another unit of measure. Instances are filled from a
' data reader row, a dictionary, a full argument list or the setters, and the shared Empty
' instance holds sentinel minimum values instead. Every mapped setter that changes a value clears
' the cached Items dictionary and raises a change notification, so Items is rebuilt from the
' current fields on its next read. Unit choice goes through CanBeConverted and DisplayUnit, which
' read UnitsToDisplay from the base class and the StockTakeUnit1 and ReportingUnit names; no
' constructor here fills those two names. The two conversion overrides rewrite only the ten
' quantity properties in place through their setters, and leave the amounts untouched.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

Namespace Inventory.Reporting
    ''' <summary>
    ''' Under runtime serialization every instance field is written, including the two unit names
    ''' and the cached _items dictionary.
    ''' </summary>
    <Serializable()> _
    Public Class ItemVarianceByPeriod
        Inherits UOMConvertibleBase


#Region " UOM Properties "

        ''' <summary>
        ''' Name of the first stock-take unit, returned by DisplayUnit when UnitsToDisplay selects
        ''' StockTakeUnit1 and conversion is possible. No constructor loads it; they fill only the
        ''' separate StockTakeUnit1ID field, so callers must set this name before the stock-take
        ''' display can work.
        ''' </summary>
        Private _stockTakeUnit1 As String
        Public Property StockTakeUnit1() As String
            Get
                Return _stockTakeUnit1
            End Get
            Set(ByVal value As String)
                ' Unlike the mapped properties, this setter neither clears the Items cache nor
                ' raises a change notification, and the value never appears in Items or
                ' PropertyInformation.
                _stockTakeUnit1 = value
            End Set
        End Property

        ''' <summary>
        ''' Name of the reporting unit, used by DisplayUnit and CanBeConverted when UnitsToDisplay
        ''' is ReportingUnit. Like StockTakeUnit1 it is not loaded by any constructor, and setting
        ''' it raises no notification and leaves Items as it is.
        ''' </summary>
        Private _reportingUnit As String
        Public Property ReportingUnit() As String
            Get
                Return _reportingUnit
            End Get
            Set(ByVal value As String)
                _reportingUnit = value
            End Set
        End Property

#End Region

#Region " UOMConvertibleBase Methods "

        ''' <summary>
        ''' The inventory unit is the base that quantities are converted to and from. When it is
        ''' Nothing or empty, CanBeConverted returns False for every UnitsToDisplay choice.
        ''' </summary>
        Public Overrides ReadOnly Property BaseUnit() As String
            Get
                Return InventoryUnit
            End Get
        End Property

        ''' <summary>
        ''' Chooses the unit the quantities are shown in. For example, with UnitsToDisplay =
        ''' StockTakeUnit1, InventoryUnit = "EA" and StockTakeUnit1 = "CASE", CanBeConverted is True
        ''' and "CASE" is returned. If StockTakeUnit1 were empty, CanBeConverted would be False and
        ''' "EA" would be returned.
        ''' </summary>
        Public Overrides ReadOnly Property DisplayUnit() As String
            Get
                ' Checked first so that a chosen unit with no name is never returned; an empty
                ' display unit would leave the quantities with no usable label.
                If CanBeConverted() Then
                    Select Case UnitsToDisplay
                        Case UOMUnit.PurchaseUnit
                            Return PurchaseUnit
                        Case UOMUnit.StockTakeUnit1
                            Return StockTakeUnit1
                        Case UOMUnit.ReportingUnit
                            Return ReportingUnit
                    End Select
                End If
                ' Reached when conversion is impossible or when UnitsToDisplay matches none of the
                ' three cases, so the display falls back to the base unit.
                Return InventoryUnit
            End Get
        End Property

        ''' <summary>
        ''' Conversion needs both ends named: the inventory unit and the unit chosen by
        ''' UnitsToDisplay. String.IsNullOrEmpty treats Nothing (the reader constructor's fallback)
        ''' and String.Empty (the dictionary constructor's and Empty's fallback) alike, so both
        ''' loading paths give the same answer here.
        ''' </summary>
        Public Overrides Function CanBeConverted() As Boolean
            Select Case UnitsToDisplay
                Case UOMUnit.PurchaseUnit
                    ' PurchaseUnit is a mapped column, so this case can succeed straight after
                    ' loading. The two cases below also need a name set separately through its own
                    ' property.
                    Return (Not String.IsNullOrEmpty(InventoryUnit) AndAlso Not String.IsNullOrEmpty(PurchaseUnit))
                Case UOMUnit.StockTakeUnit1
                    Return (Not String.IsNullOrEmpty(InventoryUnit) AndAlso Not String.IsNullOrEmpty(StockTakeUnit1))
                Case UOMUnit.ReportingUnit
                    Return (Not String.IsNullOrEmpty(InventoryUnit) AndAlso Not String.IsNullOrEmpty(ReportingUnit))
                Case Else
                    ' Any other UnitsToDisplay value needs only an inventory unit. DisplayUnit
                    ' then still returns InventoryUnit, because no case in its Select matches.
                    Return (Not String.IsNullOrEmpty(InventoryUnit))
            End Select
        End Function

        ''' <summary>
        ''' Rewrites each quantity in place from the display unit back to the base unit through the
        ''' base class helper, and the base class decides when to call it. Each assignment goes
        ''' through the property setter, so a changed value clears the Items cache and raises its
        ''' property name. The _Amt fields are not converted, so amounts keep their values whatever
        ''' unit the quantities are in. A new quantity field must be added here and in
        ''' ConvertValuesToDisplayUnits, or it would stay in its old unit.
        ''' </summary>
        Protected Overrides Sub ConvertValuesToBaseUnits()
            Me.Opening_Qty = ConvertQuantityToBaseUnits(Me.Opening_Qty)
            Me.Purchase_Qty = ConvertQuantityToBaseUnits(Me.Purchase_Qty)
            Me.Sales_Qty = ConvertQuantityToBaseUnits(Me.Sales_Qty)
            Me.Waste_Qty = ConvertQuantityToBaseUnits(Me.Waste_Qty)
            Me.OtherAdjust_Qty = ConvertQuantityToBaseUnits(Me.OtherAdjust_Qty)
            Me.TransferIN_Qty = ConvertQuantityToBaseUnits(Me.TransferIN_Qty)
            Me.TransferOUT_Qty = ConvertQuantityToBaseUnits(Me.TransferOUT_Qty)
            Me.Expected_Qty = ConvertQuantityToBaseUnits(Me.Expected_Qty)
            Me.Closing_Qty = ConvertQuantityToBaseUnits(Me.Closing_Qty)
            Me.Variance_Qty = ConvertQuantityToBaseUnits(Me.Variance_Qty)
        End Sub

        ''' <summary>
        ''' Mirror of ConvertValuesToBaseUnits over the same ten quantities. The two lists must stay
        ''' in step, or a quantity would be converted one way but not back.
        ''' </summary>
        Protected Overrides Sub ConvertValuesToDisplayUnits()
            Me.Opening_Qty = ConvertQuantityToDisplayUnits(Me.Opening_Qty)
            Me.Purchase_Qty = ConvertQuantityToDisplayUnits(Me.Purchase_Qty)
            Me.Sales_Qty = ConvertQuantityToDisplayUnits(Me.Sales_Qty)
            Me.Waste_Qty = ConvertQuantityToDisplayUnits(Me.Waste_Qty)
            Me.OtherAdjust_Qty = ConvertQuantityToDisplayUnits(Me.OtherAdjust_Qty)
            Me.TransferIN_Qty = ConvertQuantityToDisplayUnits(Me.TransferIN_Qty)
            Me.TransferOUT_Qty = ConvertQuantityToDisplayUnits(Me.TransferOUT_Qty)
            Me.Expected_Qty = ConvertQuantityToDisplayUnits(Me.Expected_Qty)
            Me.Closing_Qty = ConvertQuantityToDisplayUnits(Me.Closing_Qty)
            Me.Variance_Qty = ConvertQuantityToDisplayUnits(Me.Variance_Qty)
        End Sub

#End Region

#Region " Mapped Properties "

        ''' <summary>
        ''' Backing fields for the mapped columns, hidden from the debugger's variable windows so
        ''' the properties show there instead. Their order matches the order used by the
        ''' constructors, Items, Empty and PropertyInformation.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSubGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemDescription As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String
        ''' <summary>
        ''' The reader and dictionary constructors and Empty all give dates
        ''' MxConstants.DATETIME_NULL as the no-value marker. Code testing for a missing date should
        ''' compare with that constant.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _openDate As Date
        ''' <summary>
        ''' Each movement is held as a quantity and amount pair. Only the _Qty halves take part in
        ''' unit conversion, and the sentinel for a missing number is Double.MinValue.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _opening_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _opening_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchase_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchase_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherAdjust_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherAdjust_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferIN_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferIN_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOUT_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transferOUT_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expected_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expected_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closeDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closing_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closing_Amt As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _variance_Qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _variance_Amt As Double
        ''' <summary>
        ''' Int16 identifiers of the stock-take and reporting units, with Int16.MinValue as their
        ''' sentinel. Nothing in this class derives the unit name properties from them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockTakeUnit1ID As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reportingUnitID As Int16

        Public Overridable Property ItemID() As Integer
            Get
                Return _itemID
            End Get
            Set(ByVal value As Integer)
                ' CObj on a value type always boxes to a non-Nothing object, so every Nothing test
                ' here is False and the condition reduces to Not _itemID.Equals(value). For
                ' example, with _itemID = 7, assigning 7 does nothing, while assigning 8 stores
                ' it, drops the cached Items and raises "ItemID".
                If CObj(_itemID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing) Then
                    _itemID = value
                    ' Clearing the cache forces Items to rebuild on its next read; without this,
                    ' Items would keep returning the old ItemID.
                    _items = Nothing
                    ' Raised only after the field and cache are updated, so a handler reading the
                    ' property or Items sees the new value.
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' For strings the three clauses cover Nothing to a value, a value to a different
                ' value, and a value to Nothing. AndAlso binds tighter than OrElse, so when
                ' _entity is Nothing the first clause succeeds and _entity.Equals is never called
                ' on Nothing. String.Equals is ordinal and case-sensitive, so a change of letter
                ' case alone counts as a change.
                If _entity Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso Not _entity Is Nothing) Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        Public Overridable Property StockTakeGroup() As String
            Get
                Return _stockTakeGroup
            End Get
            Set(ByVal value As String)
                ' Same three-clause test as Entity. Assigning Nothing when the field is already
                ' Nothing matches no clause, so nothing is raised.
                If _stockTakeGroup Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _stockTakeGroup.Equals(value)) OrElse (value Is Nothing AndAlso Not _stockTakeGroup Is Nothing) Then
                    _stockTakeGroup = value
                    _items = Nothing
                    OnPropertyChanged("StockTakeGroup")
                End If
            End Set
        End Property

        Public Overridable Property ItemSubGroup() As String
            Get
                Return _itemSubGroup
            End Get
            Set(ByVal value As String)
                If _itemSubGroup Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _itemSubGroup.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemSubGroup Is Nothing) Then
                    _itemSubGroup = value
                    _items = Nothing
                    OnPropertyChanged("ItemSubGroup")
                End If
            End Set
        End Property

        Public Overridable Property ItemDescription() As String
            Get
                Return _itemDescription
            End Get
            Set(ByVal value As String)
                If _itemDescription Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _itemDescription.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemDescription Is Nothing) Then
                    _itemDescription = value
                    _items = Nothing
                    OnPropertyChanged("ItemDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing the inventory unit changes BaseUnit and can flip CanBeConverted, but it does
        ''' not convert the quantities already held; they keep their numbers under the new unit.
        ''' </summary>
        Public Overridable Property InventoryUnit() As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                ' Changing only the letter case, such as "ea" to "EA", passes this ordinal test
                ' and raises a notification, although CanBeConverted gives the same answer for
                ' both.
                If _inventoryUnit Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso Not _inventoryUnit Is Nothing) Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' DisplayUnit returns this when UnitsToDisplay is PurchaseUnit. Unlike the stock-take and
        ''' reporting unit names it is a mapped column, so every loading constructor fills it and it
        ''' appears in Items.
        ''' </summary>
        Public Overridable Property PurchaseUnit() As String
            Get
                Return _purchaseUnit
            End Get
            Set(ByVal value As String)
                If _purchaseUnit Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso Not _purchaseUnit Is Nothing) Then
                    _purchaseUnit = value
                    _items = Nothing
                    OnPropertyChanged("PurchaseUnit")
                End If
            End Set
        End Property

        Public Overridable Property OpenDate() As Date
            Get
                Return _openDate
            End Get
            Set(ByVal value As Date)
                ' Date is a value type, so only the Equals test matters. DateTime.Equals compares
                ' ticks and ignores Kind, so re-assigning the same instant with a different Kind
                ' is not a change.
                If CObj(_openDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _openDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_openDate) Is Nothing) Then
                    _openDate = value
                    _items = Nothing
                    OnPropertyChanged("OpenDate")
                End If
            End Set
        End Property

        Public Overridable Property Opening_Qty() As Double
            Get
                Return _opening_Qty
            End Get
            Set(ByVal value As Double)
                ' Double.Equals compares exact values with no tolerance, so storing 0.1 + 0.2 over
                ' 0.3 counts as a change. Unlike =, Equals treats NaN as equal to NaN, so
                ' re-assigning NaN raises nothing.
                If CObj(_opening_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _opening_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_opening_Qty) Is Nothing) Then
                    _opening_Qty = value
                    _items = Nothing
                    OnPropertyChanged("Opening_Qty")
                End If
            End Set
        End Property

        Public Overridable Property Opening_Amt() As Double
            Get
                Return _opening_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_opening_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _opening_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_opening_Amt) Is Nothing) Then
                    _opening_Amt = value
                    _items = Nothing
                    OnPropertyChanged("Opening_Amt")
                End If
            End Set
        End Property

        ''' <summary>
        ''' One of the ten quantities rewritten in place by the conversion overrides. Those call
        ''' this setter, so a conversion that changes the value also raises "Purchase_Qty" and
        ''' resets Items.
        ''' </summary>
        Public Overridable Property Purchase_Qty() As Double
            Get
                Return _purchase_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_purchase_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _purchase_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_purchase_Qty) Is Nothing) Then
                    _purchase_Qty = value
                    _items = Nothing
                    OnPropertyChanged("Purchase_Qty")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Amounts never pass through the conversion overrides, so this setter fires only when a
        ''' caller assigns a new amount.
        ''' </summary>
        Public Overridable Property Purchase_Amt() As Double
            Get
                Return _purchase_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_purchase_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _purchase_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_purchase_Amt) Is Nothing) Then
                    _purchase_Amt = value
                    _items = Nothing
                    OnPropertyChanged("Purchase_Amt")
                End If
            End Set
        End Property

        Public Overridable Property Sales_Qty() As Double
            Get
                Return _sales_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_sales_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _sales_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sales_Qty) Is Nothing) Then
                    _sales_Qty = value
                    _items = Nothing
                    OnPropertyChanged("Sales_Qty")
                End If
            End Set
        End Property

        Public Overridable Property Sales_Amt() As Double
            Get
                Return _sales_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_sales_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _sales_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sales_Amt) Is Nothing) Then
                    _sales_Amt = value
                    _items = Nothing
                    OnPropertyChanged("Sales_Amt")
                End If
            End Set
        End Property

        Public Overridable Property Waste_Qty() As Double
            Get
                Return _waste_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_waste_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _waste_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_waste_Qty) Is Nothing) Then
                    _waste_Qty = value
                    _items = Nothing
                    OnPropertyChanged("Waste_Qty")
                End If
            End Set
        End Property

        Public Overridable Property Waste_Amt() As Double
            Get
                Return _waste_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_waste_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _waste_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_waste_Amt) Is Nothing) Then
                    _waste_Amt = value
                    _items = Nothing
                    OnPropertyChanged("Waste_Amt")
                End If
            End Set
        End Property

        Public Overridable Property OtherAdjust_Qty() As Double
            Get
                Return _otherAdjust_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_otherAdjust_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _otherAdjust_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_otherAdjust_Qty) Is Nothing) Then
                    _otherAdjust_Qty = value
                    _items = Nothing
                    OnPropertyChanged("OtherAdjust_Qty")
                End If
            End Set
        End Property

        Public Overridable Property OtherAdjust_Amt() As Double
            Get
                Return _otherAdjust_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_otherAdjust_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _otherAdjust_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_otherAdjust_Amt) Is Nothing) Then
                    _otherAdjust_Amt = value
                    _items = Nothing
                    OnPropertyChanged("OtherAdjust_Amt")
                End If
            End Set
        End Property

        Public Overridable Property TransferIN_Qty() As Double
            Get
                Return _transferIN_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_transferIN_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _transferIN_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferIN_Qty) Is Nothing) Then
                    _transferIN_Qty = value
                    _items = Nothing
                    OnPropertyChanged("TransferIN_Qty")
                End If
            End Set
        End Property

        Public Overridable Property TransferIN_Amt() As Double
            Get
                Return _transferIN_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_transferIN_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _transferIN_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferIN_Amt) Is Nothing) Then
                    _transferIN_Amt = value
                    _items = Nothing
                    OnPropertyChanged("TransferIN_Amt")
                End If
            End Set
        End Property

        Public Overridable Property TransferOUT_Qty() As Double
            Get
                Return _transferOUT_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_transferOUT_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _transferOUT_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferOUT_Qty) Is Nothing) Then
                    _transferOUT_Qty = value
                    _items = Nothing
                    OnPropertyChanged("TransferOUT_Qty")
                End If
            End Set
        End Property

        Public Overridable Property TransferOUT_Amt() As Double
            Get
                Return _transferOUT_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_transferOUT_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _transferOUT_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transferOUT_Amt) Is Nothing) Then
                    _transferOUT_Amt = value
                    _items = Nothing
                    OnPropertyChanged("TransferOUT_Amt")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored exactly as supplied; nothing here derives the expected figure from opening,
        ''' purchases, sales or other movements.
        ''' </summary>
        Public Overridable Property Expected_Qty() As Double
            Get
                Return _expected_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_expected_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _expected_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_expected_Qty) Is Nothing) Then
                    _expected_Qty = value
                    _items = Nothing
                    OnPropertyChanged("Expected_Qty")
                End If
            End Set
        End Property

        Public Overridable Property Expected_Amt() As Double
            Get
                Return _expected_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_expected_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _expected_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_expected_Amt) Is Nothing) Then
                    _expected_Amt = value
                    _items = Nothing
                    OnPropertyChanged("Expected_Amt")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Not checked against OpenDate, so any pair of dates is accepted, including a close before
        ''' the open.
        ''' </summary>
        Public Overridable Property CloseDate() As Date
            Get
                Return _closeDate
            End Get
            Set(ByVal value As Date)
                If CObj(_closeDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _closeDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_closeDate) Is Nothing) Then
                    _closeDate = value
                    _items = Nothing
                    OnPropertyChanged("CloseDate")
                End If
            End Set
        End Property

        Public Overridable Property Closing_Qty() As Double
            Get
                Return _closing_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_closing_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _closing_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_closing_Qty) Is Nothing) Then
                    _closing_Qty = value
                    _items = Nothing
                    OnPropertyChanged("Closing_Qty")
                End If
            End Set
        End Property

        Public Overridable Property Closing_Amt() As Double
            Get
                Return _closing_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_closing_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _closing_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_closing_Amt) Is Nothing) Then
                    _closing_Amt = value
                    _items = Nothing
                    OnPropertyChanged("Closing_Amt")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Not computed from Expected_Qty and Closing_Qty in this class; it holds whatever the
        ''' source row, dictionary or caller supplied.
        ''' </summary>
        Public Overridable Property Variance_Qty() As Double
            Get
                Return _variance_Qty
            End Get
            Set(ByVal value As Double)
                If CObj(_variance_Qty) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _variance_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_variance_Qty) Is Nothing) Then
                    _variance_Qty = value
                    _items = Nothing
                    OnPropertyChanged("Variance_Qty")
                End If
            End Set
        End Property

        Public Overridable Property Variance_Amt() As Double
            Get
                Return _variance_Amt
            End Get
            Set(ByVal value As Double)
                If CObj(_variance_Amt) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _variance_Amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_variance_Amt) Is Nothing) Then
                    _variance_Amt = value
                    _items = Nothing
                    OnPropertyChanged("Variance_Amt")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Changing this ID leaves the StockTakeUnit1 name unchanged, and DisplayUnit and
        ''' CanBeConverted read only the name.
        ''' </summary>
        Public Overridable Property StockTakeUnit1ID() As Int16
            Get
                Return _stockTakeUnit1ID
            End Get
            Set(ByVal value As Int16)
                If CObj(_stockTakeUnit1ID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _stockTakeUnit1ID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_stockTakeUnit1ID) Is Nothing) Then
                    _stockTakeUnit1ID = value
                    _items = Nothing
                    OnPropertyChanged("StockTakeUnit1ID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' As with StockTakeUnit1ID, the ReportingUnit name used for display is not updated from
        ''' this value.
        ''' </summary>
        Public Overridable Property ReportingUnitID() As Int16
            Get
                Return _reportingUnitID
            End Get
            Set(ByVal value As Int16)
                If CObj(_reportingUnitID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _reportingUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_reportingUnitID) Is Nothing) Then
                    _reportingUnitID = value
                    _items = Nothing
                    OnPropertyChanged("ReportingUnitID")
                End If
            End Set
        End Property


#End Region

#Region "Constructors"

        ''' <summary>
        ''' Leaves every field at its type default, such as 0, Nothing or the default Date, rather
        ''' than the sentinels used by Empty and the loading constructors.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Assigns the backing fields directly and bypasses the setters, so no change notifications
        ''' are raised and _items stays Nothing until Items is first read. The parameters follow the
        ''' field order, and the two unit name properties are not among them.
        ''' </summary>
        Public Sub New(ByVal itemID As Integer, ByVal entity As String, ByVal stockTakeGroup As String, ByVal itemSubGroup As String, ByVal itemDescription As String, ByVal inventoryUnit As String, ByVal purchaseUnit As String, ByVal openDate As Date, ByVal opening_Qty As Double, ByVal opening_Amt As Double, ByVal purchase_Qty As Double, ByVal purchase_Amt As Double, ByVal sales_Qty As Double, ByVal sales_Amt As Double, ByVal waste_Qty As Double, ByVal waste_Amt As Double, ByVal otherAdjust_Qty As Double, ByVal otherAdjust_Amt As Double, ByVal transferIN_Qty As Double, ByVal transferIN_Amt As Double, ByVal transferOUT_Qty As Double, ByVal transferOUT_Amt As Double, ByVal expected_Qty As Double, ByVal expected_Amt As Double, ByVal closeDate As Date, ByVal closing_Qty As Double, ByVal closing_Amt As Double, ByVal variance_Qty As Double, ByVal variance_Amt As Double, ByVal stockTakeUnit1ID As Int16, ByVal reportingUnitID As Int16)
            _itemID = itemID
            _entity = entity
            _stockTakeGroup = stockTakeGroup
            _itemSubGroup = itemSubGroup
            _itemDescription = itemDescription
            _inventoryUnit = inventoryUnit
            _purchaseUnit = purchaseUnit
            _openDate = openDate
            _opening_Qty = opening_Qty
            _opening_Amt = opening_Amt
            _purchase_Qty = purchase_Qty
            _purchase_Amt = purchase_Amt
            _sales_Qty = sales_Qty
            _sales_Amt = sales_Amt
            _waste_Qty = waste_Qty
            _waste_Amt = waste_Amt
            _otherAdjust_Qty = otherAdjust_Qty
            _otherAdjust_Amt = otherAdjust_Amt
            _transferIN_Qty = transferIN_Qty
            _transferIN_Amt = transferIN_Amt
            _transferOUT_Qty = transferOUT_Qty
            _transferOUT_Amt = transferOUT_Amt
            _expected_Qty = expected_Qty
            _expected_Amt = expected_Amt
            _closeDate = closeDate
            _closing_Qty = closing_Qty
            _closing_Amt = closing_Amt
            _variance_Qty = variance_Qty
            _variance_Amt = variance_Amt
            _stockTakeUnit1ID = stockTakeUnit1ID
            _reportingUnitID = reportingUnitID

        End Sub

        ''' <summary>
        ''' Single-row form that closes the reader once the fields are read, so it cannot be used
        ''' inside a loop over a multi-row reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads one row's columns by name through DataHelper, passing a fallback for each:
        ''' Int32.MinValue, Double.MinValue and Int16.MinValue for numbers,
        ''' MxConstants.DATETIME_NULL for dates and Nothing for strings. It never calls Read itself,
        ''' so the caller must already have the reader on the wanted row. Pass False to keep the
        ''' reader open for further rows.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            _itemID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ItemID", Int32.MinValue)
            ' Strings fall back to Nothing here, while the dictionary constructor and Empty use
            ' String.Empty. Code that tests Is Nothing or calls a member such as Length on these
            ' strings behaves differently depending on the loading path.
            _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
            _stockTakeGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "StockTakeGroup", Nothing)
            _itemSubGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemSubGroup", Nothing)
            _itemDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemDescription", Nothing)
            _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
            _purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
            _openDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "OpenDate", MxConstants.DATETIME_NULL)
            _opening_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Opening_Qty", Double.MinValue)
            _opening_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Opening_Amt", Double.MinValue)
            _purchase_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Purchase_Qty", Double.MinValue)
            _purchase_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Purchase_Amt", Double.MinValue)
            _sales_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales_Qty", Double.MinValue)
            _sales_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Sales_Amt", Double.MinValue)
            _waste_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Waste_Qty", Double.MinValue)
            _waste_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Waste_Amt", Double.MinValue)
            _otherAdjust_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "OtherAdjust_Qty", Double.MinValue)
            _otherAdjust_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "OtherAdjust_Amt", Double.MinValue)
            _transferIN_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferIN_Qty", Double.MinValue)
            _transferIN_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferIN_Amt", Double.MinValue)
            _transferOUT_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferOUT_Qty", Double.MinValue)
            _transferOUT_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransferOUT_Amt", Double.MinValue)
            _expected_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Expected_Qty", Double.MinValue)
            _expected_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Expected_Amt", Double.MinValue)
            _closeDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "CloseDate", MxConstants.DATETIME_NULL)
            _closing_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Closing_Qty", Double.MinValue)
            _closing_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Closing_Amt", Double.MinValue)
            _variance_Qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Variance_Qty", Double.MinValue)
            _variance_Amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "Variance_Amt", Double.MinValue)
            _stockTakeUnit1ID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "StockTakeUnit1ID", Int16.MinValue)
            _reportingUnitID = DataHelper.TryGetValueFromReader(Of Int16)(reader, "ReportingUnitID", Int16.MinValue)
            ' Runs only after every column is read. With closeAfterRead False, the caller keeps
            ' ownership of the reader and must close it.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Loads from a dictionary keyed by the same names Items uses, so another instance's Items,
        ''' which is a generic Dictionary and implements IDictionary, supplies every key this
        ''' constructor reads. Numeric and date fallbacks match the reader constructor, but strings
        ''' fall back to String.Empty. Fields are set directly, so no notifications fire.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            _itemID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ItemID", Int32.MinValue)
            _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            _stockTakeGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockTakeGroup", String.Empty)
            _itemSubGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSubGroup", String.Empty)
            _itemDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", String.Empty)
            _inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
            _purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
            _openDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "OpenDate", MxConstants.DATETIME_NULL)
            _opening_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Opening_Qty", Double.MinValue)
            _opening_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Opening_Amt", Double.MinValue)
            _purchase_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Purchase_Qty", Double.MinValue)
            _purchase_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Purchase_Amt", Double.MinValue)
            _sales_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Qty", Double.MinValue)
            _sales_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Amt", Double.MinValue)
            _waste_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Waste_Qty", Double.MinValue)
            _waste_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Waste_Amt", Double.MinValue)
            _otherAdjust_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OtherAdjust_Qty", Double.MinValue)
            _otherAdjust_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OtherAdjust_Amt", Double.MinValue)
            _transferIN_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferIN_Qty", Double.MinValue)
            _transferIN_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferIN_Amt", Double.MinValue)
            _transferOUT_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferOUT_Qty", Double.MinValue)
            _transferOUT_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransferOUT_Amt", Double.MinValue)
            _expected_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Expected_Qty", Double.MinValue)
            _expected_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Expected_Amt", Double.MinValue)
            _closeDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "CloseDate", MxConstants.DATETIME_NULL)
            _closing_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Closing_Qty", Double.MinValue)
            _closing_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Closing_Amt", Double.MinValue)
            _variance_Qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Variance_Qty", Double.MinValue)
            _variance_Amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Variance_Amt", Double.MinValue)
            _stockTakeUnit1ID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "StockTakeUnit1ID", Int16.MinValue)
            _reportingUnitID = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "ReportingUnitID", Int16.MinValue)
        End Sub

#End Region

#Region "IDictionaryEnabled Members"

        ''' <summary>
        ''' Lazily built cache of the mapped fields keyed by property name, where Nothing means it
        ''' must be rebuilt. Every mapped setter resets it, while the constructors leave it Nothing.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore keeps XmlSerializer from writing this derived view; the values it holds are
        ''' already exposed through the mapped properties.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built once and reused until a mapped setter clears it. Values are boxed when
                ' added, so the dictionary is a snapshot: a caller holding an earlier returned
                ' dictionary keeps old values after a change, and editing the returned dictionary
                ' never changes the fields.
                If _items Is Nothing Then
                    _items = New Generic.Dictionary(Of String, Object)
                    ' Dictionary.Add throws on a duplicate key, so each name may appear only once
                    ' in this list. Keys must match the names used by the reader and dictionary
                    ' constructors for round trips to line up.
                    _items.Add("ItemID", _itemID)
                    _items.Add("Entity", _entity)
                    _items.Add("StockTakeGroup", _stockTakeGroup)
                    _items.Add("ItemSubGroup", _itemSubGroup)
                    _items.Add("ItemDescription", _itemDescription)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("PurchaseUnit", _purchaseUnit)
                    _items.Add("OpenDate", _openDate)
                    _items.Add("Opening_Qty", _opening_Qty)
                    _items.Add("Opening_Amt", _opening_Amt)
                    _items.Add("Purchase_Qty", _purchase_Qty)
                    _items.Add("Purchase_Amt", _purchase_Amt)
                    _items.Add("Sales_Qty", _sales_Qty)
                    _items.Add("Sales_Amt", _sales_Amt)
                    _items.Add("Waste_Qty", _waste_Qty)
                    _items.Add("Waste_Amt", _waste_Amt)
                    _items.Add("OtherAdjust_Qty", _otherAdjust_Qty)
                    _items.Add("OtherAdjust_Amt", _otherAdjust_Amt)
                    _items.Add("TransferIN_Qty", _transferIN_Qty)
                    _items.Add("TransferIN_Amt", _transferIN_Amt)
                    _items.Add("TransferOUT_Qty", _transferOUT_Qty)
                    _items.Add("TransferOUT_Amt", _transferOUT_Amt)
                    _items.Add("Expected_Qty", _expected_Qty)
                    _items.Add("Expected_Amt", _expected_Amt)
                    _items.Add("CloseDate", _closeDate)
                    _items.Add("Closing_Qty", _closing_Qty)
                    _items.Add("Closing_Amt", _closing_Amt)
                    _items.Add("Variance_Qty", _variance_Qty)
                    _items.Add("Variance_Amt", _variance_Amt)
                    ' The unit IDs are included, but the StockTakeUnit1 and ReportingUnit names
                    ' are not, so they are lost when copying through Items.
                    _items.Add("StockTakeUnit1ID", _stockTakeUnit1ID)
                    _items.Add("ReportingUnitID", _reportingUnitID)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Shared Property Information "

        ''' <summary>
        ''' Shared sentinel created on first access to Empty and then reused by every caller.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ItemVarianceByPeriod

        Public Shared ReadOnly Property Empty() As ItemVarianceByPeriod
            Get
                If _empty Is Nothing Then
                    ' Filled through the setters rather than the field constructor, so each
                    ' assignment runs the change test on the new instance. Strings become
                    ' String.Empty, numbers their type's MinValue and dates
                    ' MxConstants.DATETIME_NULL, the same values the dictionary constructor falls
                    ' back to.
                    Dim emptyInstance As New ItemVarianceByPeriod()
                    With emptyInstance
                        .ItemID = Int32.MinValue
                        .Entity = String.Empty
                        .StockTakeGroup = String.Empty
                        .ItemSubGroup = String.Empty
                        .ItemDescription = String.Empty
                        .InventoryUnit = String.Empty
                        .PurchaseUnit = String.Empty
                        .OpenDate = MxConstants.DATETIME_NULL
                        .Opening_Qty = Double.MinValue
                        .Opening_Amt = Double.MinValue
                        .Purchase_Qty = Double.MinValue
                        .Purchase_Amt = Double.MinValue
                        .Sales_Qty = Double.MinValue
                        .Sales_Amt = Double.MinValue
                        .Waste_Qty = Double.MinValue
                        .Waste_Amt = Double.MinValue
                        .OtherAdjust_Qty = Double.MinValue
                        .OtherAdjust_Amt = Double.MinValue
                        .TransferIN_Qty = Double.MinValue
                        .TransferIN_Amt = Double.MinValue
                        .TransferOUT_Qty = Double.MinValue
                        .TransferOUT_Amt = Double.MinValue
                        .Expected_Qty = Double.MinValue
                        .Expected_Amt = Double.MinValue
                        .CloseDate = MxConstants.DATETIME_NULL
                        .Closing_Qty = Double.MinValue
                        .Closing_Amt = Double.MinValue
                        .Variance_Qty = Double.MinValue
                        .Variance_Amt = Double.MinValue
                        .StockTakeUnit1ID = Int16.MinValue
                        .ReportingUnitID = Int16.MinValue
                    End With
                    ' Stored only after every field is set. Every later call returns this same
                    ' object, so writing to its properties changes what all callers of Empty see.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on each call by looking up the mapped properties by name through
        ''' reflection, in field order. Type.GetProperty returns Nothing for a name that does not
        ''' match, so renaming a property without changing its string here would add Nothing rather
        ''' than fail. BaseUnit, DisplayUnit, Items and the two unit name properties are not listed.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As PropertyInfoCollection
            Dim objType As Type = GetType(ItemVarianceByPeriod)
            info = New PropertyInfoCollection()

            info.Add(objType.GetProperty("ItemID"))
            info.Add(objType.GetProperty("Entity"))
            info.Add(objType.GetProperty("StockTakeGroup"))
            info.Add(objType.GetProperty("ItemSubGroup"))
            info.Add(objType.GetProperty("ItemDescription"))
            info.Add(objType.GetProperty("InventoryUnit"))
            info.Add(objType.GetProperty("PurchaseUnit"))
            info.Add(objType.GetProperty("OpenDate"))
            info.Add(objType.GetProperty("Opening_Qty"))
            info.Add(objType.GetProperty("Opening_Amt"))
            info.Add(objType.GetProperty("Purchase_Qty"))
            info.Add(objType.GetProperty("Purchase_Amt"))
            info.Add(objType.GetProperty("Sales_Qty"))
            info.Add(objType.GetProperty("Sales_Amt"))
            info.Add(objType.GetProperty("Waste_Qty"))
            info.Add(objType.GetProperty("Waste_Amt"))
            info.Add(objType.GetProperty("OtherAdjust_Qty"))
            info.Add(objType.GetProperty("OtherAdjust_Amt"))
            info.Add(objType.GetProperty("TransferIN_Qty"))
            info.Add(objType.GetProperty("TransferIN_Amt"))
            info.Add(objType.GetProperty("TransferOUT_Qty"))
            info.Add(objType.GetProperty("TransferOUT_Amt"))
            info.Add(objType.GetProperty("Expected_Qty"))
            info.Add(objType.GetProperty("Expected_Amt"))
            info.Add(objType.GetProperty("CloseDate"))
            info.Add(objType.GetProperty("Closing_Qty"))
            info.Add(objType.GetProperty("Closing_Amt"))
            info.Add(objType.GetProperty("Variance_Qty"))
            info.Add(objType.GetProperty("Variance_Amt"))
            info.Add(objType.GetProperty("StockTakeUnit1ID"))
            info.Add(objType.GetProperty("ReportingUnitID"))

            Return info
        End Function

        ''' <summary>
        ''' Returns the same set as PropertyInformation, since the reader constructor reads a column
        ''' for every mapped property under the same name.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
