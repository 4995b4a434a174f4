' Holds one product as a serializable entity derived from EntityBase, keeping sales, inventory,
' nutrition, ordering and vendor values in private fields, many of them exposed through
' overridable properties. Each setter compares the incoming value with the stored one, and only on
' a real change does it store the value, set the _items dictionary to Nothing and call
' OnPropertyChanged with the property's name. Listeners therefore hear only actual edits, and
' anything kept in _items is dropped whenever a tracked value moves. A constructor seeds the
' vendor-side values from a VendorItem. ShallowCopy returns a member-wise clone of the whole
' object.
Option Strict Off
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports Brinofen.Common
Imports Brinofen.Common.Diagnostics
Imports Brinofen.Common.Configuration
Imports RENVATEC.Utilities.RequestAddresses
Imports RENVATEC.Utilities.XmlUtilities
Imports System.Collections.Generic
Imports Brinofen.Common.Domain


Namespace ProductManager

<Serializable()>
Partial Public Class MasterProduct

    Inherits Brinofen.Common.Domain.EntityBase

#Region "Private Fields"
    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field from debugger variable windows, so only the
    ''' public properties appear there while inspecting an instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _commandToPerform As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _id As String
    ''' <summary>
    ''' Value-type fields such as this Long start at 0 and can never hold Nothing, so a fresh object
    ''' and one explicitly set to 0 look the same to every setter.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _groupID As Long
    ''' <summary>
    ''' Nullable(Of Long) lets "no value" be told apart from 0, unlike the plain Long IDs around it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemClassID As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnit As String
    ''' <summary>
    ''' Costs and prices are Decimal, which holds base-10 fractions exactly.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Decimal
    ''' <summary>
    ''' Unlike the Decimal costs, this amount is a Double, so a value like 0.1 is stored as a binary
    ''' approximation.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitAmount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitPrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemPackSizeID As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performVarianceAnalysis As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performPackSizeAnalysis As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brand_Make As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _flavour_Model As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSize As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _barcode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _displayImage As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_HeartTick As Nullable(Of Integer)
    ''' <summary>
    ''' The nutrition values are Nullable(Of Double), so an unset value stays distinct from a real
    ''' 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_Calories As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_Protein As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_Carbohydrates As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_Energy As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_Fat As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_SaturatedFat As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_DietryFibre As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_Sodium As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_Sugar As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_Cholesterol As Nullable(Of Double)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _web_ListItem As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _web_DisplayImage As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _web_NutritionalInfo As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _type As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryLink As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryLinkID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesCategoryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _packagingCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _labourCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _baseCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _incidenceCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countsAsItem As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _costCenterCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemDeptID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitPrice2 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitPrice3 As Decimal
    ''' <summary>
    ''' Non-nullable DateTime fields hold DateTime.MinValue until assigned, and they have no way to
    ''' express "no date".
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPriceChange As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPriceChangeUpdatedBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemTypeID As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemStyleID As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _breakTableUsage As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _includeInForecast As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfCovers As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brandID As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _basketCategoryValueId As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _validForSaleFrom As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _validForSaleTo As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineSummary As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inUse As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _gST As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemKitID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplier As String
    ''' <summary>
    ''' These explicit Nothing, 0 and False initializers match the .NET defaults, so _classCode is
    ''' the only field here that starts with a non-default value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockTake As Integer = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockTakeAnalysis As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performSalesAnalysis As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSalesCategoryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subCategoryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _baseUnit As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performForecast As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _forecastUnit As String = Nothing
    ''' <summary>
    ''' A new instance carries the literal "IV" in _classCode until something overwrites it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _classCode As String = "IV"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxableFlag As Integer = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _trackSalesFlag As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averageCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastSalesDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastSalesReturnDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPurcahseDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPurchaseRetrunDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastVendor As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _manufacturerID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _easyOrderFlag As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemRoyaltyGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit1 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit2 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeUnit4 As String = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _trackSales As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rebate As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stocktakeGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _yieldClassID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _includeInYield As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countType As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUpdateMethod As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderClassID As Integer
    ''' <summary>
    ''' A Byte holds 0 to 255. With Option Strict Off, assigning a wider value compiles, but an
    ''' out-of-range value throws OverflowException at run time while overflow checks are on.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _multiOrder As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expiryTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderCategoryID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _localOrderItem As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchasesItemDeptID As Integer
    ''' <summary>
    ''' The unit IDs are Short, limited to -32768 to 32767.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preparationUnitID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preparationGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preparationThawGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _productionUnitID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorPrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorBin As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnitID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _localVendor As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateStores As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemGroupID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minOrderQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxOrderQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _restrictedOrder As Boolean = False
    ''' <summary>
    ''' Introduction and discontinue dates are nullable, unlike the DateTime fields above, so they
    ''' can be left unset.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _introductionDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDate As Nullable(Of DateTime)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _billingVendorID As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityPrice As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityUnit As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _innerUnitID As Short
#End Region

#Region " Public Entity Properties "

    ''' <summary>
    ''' MemberwiseClone copies every field, including the _items reference, so the clone and the
    ''' original share one dictionary object until a setter on either one replaces its own field
    ''' with Nothing.
    ''' </summary>
    Public Function ShallowCopy() As MasterProduct

        ' No setter runs during the clone, so the copy raises no OnPropertyChanged calls. CType is
        ' needed because MemberwiseClone returns Object.
        Return CType(Me.MemberwiseClone(), MasterProduct)

    End Function

    Public Function DeepCopy() As MasterProduct

        Return CType(Me.MemberwiseClone(), MasterProduct)

    End Function

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As MasterProduct

#End Region
#Region " Private Fields "
    ''' <summary>
    ''' Every setter resets this to Nothing after a real change, so nothing kept here
    ''' outlives an edit to those properties. The field
    ''' starts as Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

    ''' <summary>
    ''' Only the vendor-side members are assigned here, and every other field keeps its initializer.
    ''' A Nothing argument throws NullReferenceException at the first member read inside the With
    ''' block.
    ''' </summary>
    Public Sub New(ByVal vendorItem As VendorItem)

        '' because all main properties are related to the sales item
        '' we need to copy values of all vendor related properties on the master product from the vendor item.
        With vendorItem
            ''##### Newly Added Properties
            Me.VendorCode = .VendorCode
            ' The assignments go through the public members rather than the underscore fields, so
            ' whatever checks and notifications those members carry run while the object is still
            ' being built.
            Me.VendorDescription = .VendorDescription
            Me.VendorID = .VendorID
            Me.VendorItemID = .VendorItemID
            Me.VendorName = .VendorName
            Me.VendorPrice = .VendorPrice
            ' The two dates are copied as they come from the vendor item, and nothing here checks
            ' that the introduction date falls before the discontinue date.
            Me.IntroductionDate = .IntroductionDate
            Me.DiscontinueDate = .DiscontinueDate
            Me.PurchaseUnitID = .PurchaseUnitID
            Me.InnerUnitID = .InnerUnitID
        End With

    End Sub

#Region "Public Properties"
    Public Overridable Property CommandToPerform() As String
        Get
            Return Me._commandToPerform
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so this reads as three cases: Nothing to a value,
            ' a value to a different value, and a value to Nothing. The first case must come
            ' first. When the old field is Nothing it short-circuits to True, so
            ' _commandToPerform.Equals is never called on Nothing. String.Equals is ordinal and
            ' case-sensitive. For example, "Save" to "save" is a change, "Save" to "Save" is not,
            ' and "" to Nothing is a change.
            If Me._commandToPerform Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._commandToPerform.Equals(Value) OrElse Value Is Nothing AndAlso Me._commandToPerform IsNot Nothing) Then
                Me._commandToPerform = Value
                ' The cache is dropped before listeners run, so a handler that reads Items sees the
                ' new value.
                Me._items = Nothing
                OnPropertyChanged("CommandToPerform")
            End If
        End Set
    End Property

    Public Overridable Property Id() As String
        Get
            Return Me._id
        End Get
        Set(ByVal Value As String)
            ' Id uses the same three-case String test, and Nothing to Nothing raises nothing.
            If Me._id Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._id.Equals(Value) OrElse Value Is Nothing AndAlso Me._id IsNot Nothing) Then
                Me._id = Value
                Me._items = Nothing
                ' The literal passed to OnPropertyChanged must match the property name. If the
                ' property is renamed without updating the string, listeners that filter on "Id"
                ' stop matching.
                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemID() As Long
        Get
            Return Me._salesItemID
        End Get
        Set(ByVal Value As Long)
            ' CObj boxes the Long, and a boxed value is never Nothing, so the first and third
            ' cases are always False. The test reduces to Not _salesItemID.Equals(Value). For
            ' example, 0 to 0 does nothing and 0 to 42 fires. Setting 0 on a fresh object raises
            ' nothing because the field already holds 0.
            If CObj(Me._salesItemID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._salesItemID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._salesItemID) IsNot Nothing) Then
                Me._salesItemID = Value
                Me._items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal Value As String)
            ' ItemCode is compared exactly as given, with no trimming, so "A100" to "A100 " counts
            ' as a change.
            If Me._itemCode Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._itemCode.Equals(Value) OrElse Value Is Nothing AndAlso Me._itemCode IsNot Nothing) Then
                Me._itemCode = Value
                Me._items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return Me._itemID
        End Get
        Set(ByVal Value As Long)
            ' Like SalesItemID, this reduces to a plain Long comparison, since CObj of a Long is
            ' never Nothing.
            If CObj(Me._itemID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._itemID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing) Then
                Me._itemID = Value
                Me._items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal Value As String)
            ' The description is stored as passed, with no length check or trimming. Only an
            ' ordinal difference fires the event.
            If Me._description Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._description.Equals(Value) OrElse Value Is Nothing AndAlso Me._description IsNot Nothing) Then
                Me._description = Value
                Me._items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property Description2() As String
        Get
            Return Me._description2
        End Get
        Set(ByVal Value As String)
            ' Same String rule as Description, so "" and Nothing are treated as different values.
            If Me._description2 Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._description2.Equals(Value) OrElse Value Is Nothing AndAlso Me._description2 IsNot Nothing) Then
                Me._description2 = Value
                Me._items = Nothing
                OnPropertyChanged("Description2")
            End If
        End Set
    End Property

    Public Overridable Property GroupID() As Long
        Get
            Return Me._groupID
        End Get
        Set(ByVal Value As Long)
            ' GroupID follows the Long rule, and any value, including negatives, is accepted.
            If CObj(Me._groupID) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._groupID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._groupID) IsNot Nothing) Then
                Me._groupID = Value
                Me._items = Nothing
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property

    Public Overridable Property ItemClassID() As Nullable(Of Long)
        Get
            Return Me._itemClassID
        End Get
        Set(ByVal Value As Nullable(Of Long))
            ' A change is either no value becoming a value, or a held value being compared with
            ' the boxed new one. For example, 5 to 5 does nothing, and 5 to Nothing or 5 to 7
            ' raises the event. Nothing to Nothing does nothing. Like the non-nullable setters,
            ' this one clears _items.
            If Not Me._itemClassID.HasValue AndAlso Value.HasValue OrElse Me._itemClassID.HasValue AndAlso Not Me._itemClassID.Value.Equals(CObj(Value)) Then
                Me._itemClassID = Value
                Me._items = Nothing
                ' The event runs only after the field and _items are updated, so a handler reading
                ' ItemClassID sees the new value.
                OnPropertyChanged("ItemClassID")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnit() As String
        Get
            Return Me._salesUnit
        End Get
        Set(ByVal Value As String)
            ' SalesUnit is a free String with no check against a list of units. A change in letter
            ' case alone fires the event.
            If Me._salesUnit Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._salesUnit.Equals(Value) OrElse Value Is Nothing AndAlso Me._salesUnit IsNot Nothing) Then
                Me._salesUnit = Value
                Me._items = Nothing
                OnPropertyChanged("SalesUnit")
            End If
        End Set
    End Property

    Public Overridable Property InventoryUnitCost() As Decimal
        Get
            Return Me._inventoryUnitCost
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale. For example, 2.50 to 2.5
            ' raises nothing and the field keeps 2.50.
            If CObj(Me._inventoryUnitCost) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._inventoryUnitCost.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._inventoryUnitCost) IsNot Nothing) Then
                Me._inventoryUnitCost = Value
                Me._items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitAmount() As Double
        Get
            Return Me._salesUnitAmount
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither pair
            ' fires. Computed values can differ in the last bit: 0.1 + 0.2 gives
            ' 0.30000000000000004, and setting that over 0.3 fires.
            If CObj(Me._salesUnitAmount) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._salesUnitAmount.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._salesUnitAmount) IsNot Nothing) Then
                Me._salesUnitAmount = Value
                Me._items = Nothing
                OnPropertyChanged("SalesUnitAmount")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitCost() As Decimal
        Get
            Return Me._salesUnitCost
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal rule as in InventoryUnitCost. The cost is not checked against the price, and
            ' negatives are accepted.
            If CObj(Me._salesUnitCost) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._salesUnitCost.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._salesUnitCost) IsNot Nothing) Then
                Me._salesUnitCost = Value
                Me._items = Nothing
                OnPropertyChanged("SalesUnitCost")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitPrice() As Decimal
        Get
            Return Me._salesUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            ' A price change from 4.99 to 5.00 fires once, and a second identical set of 5.00 does
            ' nothing.
            If CObj(Me._salesUnitPrice) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._salesUnitPrice.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._salesUnitPrice) IsNot Nothing) Then
                Me._salesUnitPrice = Value
                Me._items = Nothing
                OnPropertyChanged("SalesUnitPrice")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemPackSizeID() As Nullable(Of Long)
        Get
            Return Me._salesItemPackSizeID
        End Get
        Set(ByVal Value As Nullable(Of Long))
            ' SalesItemPackSizeID uses the Nullable rule, so clearing it to Nothing fires the
            ' event and clears _items.
            If Not Me._salesItemPackSizeID.HasValue AndAlso Value.HasValue OrElse Me._salesItemPackSizeID.HasValue AndAlso Not Me._salesItemPackSizeID.Value.Equals(CObj(Value)) Then
                Me._salesItemPackSizeID = Value
                Me._items = Nothing
                ' The name string matches the property, so bound listeners can tell this change
                ' from the other ID properties.
                OnPropertyChanged("SalesItemPackSizeID")
            End If
        End Set
    End Property

    Public Overridable Property PerformVarianceAnalysis() As Integer
        Get
            Return Me._performVarianceAnalysis
        End Get
        Set(ByVal Value As Integer)
            ' PerformVarianceAnalysis is a plain Integer with no range check, so 2 or -1 is stored
            ' and announced like 0 or 1.
            If CObj(Me._performVarianceAnalysis) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._performVarianceAnalysis.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._performVarianceAnalysis) IsNot Nothing) Then
                Me._performVarianceAnalysis = Value
                Me._items = Nothing
                OnPropertyChanged("PerformVarianceAnalysis")
            End If
        End Set
    End Property

    Public Overridable Property PerformPackSizeAnalysis() As Integer
        Get
            Return Me._performPackSizeAnalysis
        End Get
        Set(ByVal Value As Integer)
            ' Same Integer rule. Reassigning the current value never reaches OnPropertyChanged.
            If CObj(Me._performPackSizeAnalysis) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._performPackSizeAnalysis.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(Me._performPackSizeAnalysis) IsNot Nothing) Then
                Me._performPackSizeAnalysis = Value
                Me._items = Nothing
                OnPropertyChanged("PerformPackSizeAnalysis")
            End If
        End Set
    End Property

    Public Overridable Property Brand_Make() As String
        Get
            Return Me._brand_Make
        End Get
        Set(ByVal Value As String)
            ' Brand_Make follows the ordinal String rule, so "Acme" to "ACME" is a change.
            If Me._brand_Make Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._brand_Make.Equals(Value) OrElse Value Is Nothing AndAlso Me._brand_Make IsNot Nothing) Then
                Me._brand_Make = Value
                Me._items = Nothing
                OnPropertyChanged("Brand_Make")
            End If
        End Set
    End Property

    Public Overridable Property Flavour_Model() As String
        Get
            Return Me._flavour_Model
        End Get
        Set(ByVal Value As String)
            ' Flavour_Model uses the same three-case String test as the other text properties.
            If Me._flavour_Model Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._flavour_Model.Equals(Value) OrElse Value Is Nothing AndAlso Me._flavour_Model IsNot Nothing) Then
                Me._flavour_Model = Value
                Me._items = Nothing
                OnPropertyChanged("Flavour_Model")
            End If
        End Set
    End Property

    Public Overridable Property ItemSize() As String
        Get
            Return Me._itemSize
        End Get
        Set(ByVal Value As String)
            ' ItemSize is text rather than a number, so "500" and "500.0" are different values and
            ' switching between them fires.
            If Me._itemSize Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._itemSize.Equals(Value) OrElse Value Is Nothing AndAlso Me._itemSize IsNot Nothing) Then
                Me._itemSize = Value
                Me._items = Nothing
                OnPropertyChanged("ItemSize")
            End If
        End Set
    End Property

    Public Overridable Property Barcode() As String
        Get
            Return Me._barcode
        End Get
        Set(ByVal Value As String)
            ' The barcode is kept as a String, so leading zeros survive. For example, "0123" to
            ' "123" counts as a change.
            If Me._barcode Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not Me._barcode.Equals(Value) OrElse Value Is Nothing AndAlso Me._barcode IsNot Nothing) Then
                Me._barcode = Value
                Me._items = Nothing
                OnPropertyChanged("Barcode")
            End If
        End Set
    End Property

    Public Overridable Property DisplayImage() As Nullable(Of Integer)
        Get
            Return Me._displayImage
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            ' DisplayImage is Nullable(Of Integer) and follows the Nullable rule, and _items is
            ' cleared when it changes.
            If Not Me._displayImage.HasValue AndAlso Value.HasValue OrElse Me._displayImage.HasValue AndAlso Not Me._displayImage.Value.Equals(CObj(Value)) Then
                Me._displayImage = Value
                Me._items = Nothing
                OnPropertyChanged("DisplayImage")
            End If
        End Set
    End Property

    Public Overridable Property NI_HeartTick() As Nullable(Of Integer)
        Get
            Return Me._nI_HeartTick
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            ' CObj of a Nullable(Of Integer) boxes the inner Integer, so Integer.Equals(Object)
            ' compares like with like. For example, 1 to 1 does nothing, while 1 to 0 or 1 to
            ' Nothing fires.
            If Not Me._nI_HeartTick.HasValue AndAlso Value.HasValue OrElse Me._nI_HeartTick.HasValue AndAlso Not Me._nI_HeartTick.Value.Equals(CObj(Value)) Then
                Me._nI_HeartTick = Value
                Me._items = Nothing
                OnPropertyChanged("NI_HeartTick")
            End If
        End Set
    End Property

    Public Overridable Property NI_Calories() As Nullable(Of Double)
        Get
            Return Me._nI_Calories
        End Get
        Set(ByVal Value As Nullable(Of Double))
            ' Here the held Double's Equals(Object) compares against the boxed new value. For
            ' example, 120.5 to 120.5 does nothing, and 120.5 to Nothing fires.
            If Not Me._nI_Calories.HasValue AndAlso Value.HasValue OrElse Me._nI_Calories.HasValue AndAlso Not Me._nI_Calories.Value.Equals(CObj(Value)) Then
                Me._nI_Calories = Value
                Me._items = Nothing
                OnPropertyChanged("NI_Calories")
            End If
        End Set
    End Property

    Public Overridable Property NI_Protein() As Nullable(Of Double)
        Get
            Return Me._nI_Protein
        End Get
        Set(ByVal Value As Nullable(Of Double))
            ' Same Nullable(Of Double) rule, so -0.0 over 0.0 raises nothing because Double.Equals
            ' treats them as equal.
            If Not Me._nI_Protein.HasValue AndAlso Value.HasValue OrElse Me._nI_Protein.HasValue AndAlso Not Me._nI_Protein.Value.Equals(CObj(Value)) Then
                Me._nI_Protein = Value
                Me._items = Nothing
                OnPropertyChanged("NI_Protein")
            End If
        End Set
    End Property

    Public Overridable Property NI_Carbohydrates() As Nullable(Of Double)
        Get
            Return Me._nI_Carbohydrates
        End Get
        Set(ByVal Value As Nullable(Of Double))
            ' NaN over NaN raises nothing here, since Double.Equals treats the two as equal.
            If Not Me._nI_Carbohydrates.HasValue AndAlso Value.HasValue OrElse Me._nI_Carbohydrates.HasValue AndAlso Not Me._nI_Carbohydrates.Value.Equals(CObj(Value)) Then
                Me._nI_Carbohydrates = Value
                Me._items = Nothing
                OnPropertyChanged("NI_Carbohydrates")
            End If
        End Set
    End Property

    Public Overridable Property NI_Energy() As Nullable(Of Double)
        Get
            Return Me._nI_Energy
        End Get
        Set(ByVal Value As Nullable(Of Double))
            ' NI_Energy is stored on its own, with no link to or computation from the other
            ' nutrition values. Each changes and notifies separately.
            If Not Me._nI_Energy.HasValue AndAlso Value.HasValue OrElse Me._nI_Energy.HasValue AndAlso Not Me._nI_Energy.Value.Equals(CObj(Value)) Then
                Me._nI_Energy = Value
                Me._items = Nothing
                OnPropertyChanged("NI_Energy")
            End If
        End Set
    End Property

#End Region

End Class

End Namespace
