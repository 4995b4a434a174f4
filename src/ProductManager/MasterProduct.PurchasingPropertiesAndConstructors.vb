Imports System
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utilities


Namespace ProductManager

Partial Public Class MasterProduct
    Inherits EntityBase
	
#Region " Member Variables "
	
#End Region
#Region " Properties "

	''' <summary>
	''' PurchasesItemDeptID is an Int32, while most other IDs in this file are Int64 or Int16.
	''' Because the property is Overridable, a subclass override can replace this setter. The _items
	''' reset and the notification then happen only if the override calls back into it.
	''' </summary>
	Public Overridable Property PurchasesItemDeptID() As Int32
		Get
			' Reading the value has no side effects; only the setter touches _items.
			Return _purchasesItemDeptID
		End Get
		Set(ByVal value As Int32)
			' CObj boxes a value type, and a boxed value is never Nothing, so the Is Nothing tests
			' are always false and only Equals decides; assigning the current ID again raises no
			' event and keeps _items.
			If (CObj(_purchasesItemDeptID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _purchasesItemDeptID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchasesItemDeptID) IsNot Nothing)) Then
				_purchasesItemDeptID = value
				' The field is written before the event so handlers read the new value; _items is
				' cleared before it too, so a handler that reads Items also sees the new value.
				_items = Nothing
				' The name passed is a literal, so renaming the property leaves this string
				' unchanged unless it is edited too.
				OnPropertyChanged("PurchasesItemDeptID")
			End If
		End Set
	End Property

	''' <summary>
	''' Int16 holds -32768 to 32767. A caller converting a larger number, for example CShort(40000),
	''' gets an OverflowException before this setter runs.
	''' </summary>
	Public Overridable Property PreparationUnitID() As Int16
		Get
			Return _preparationUnitID
		End Get
		Set(ByVal value As Int16)
			' Worked case: with 3 stored, assigning 3 makes Equals true, every clause is false and
			' nothing happens. Assigning 4 makes the middle clause true, so the field, _items and
			' the event all change.
			If (CObj(_preparationUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _preparationUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_preparationUnitID) IsNot Nothing)) Then
				_preparationUnitID = value
				_items = Nothing
				OnPropertyChanged("PreparationUnitID")
			End If
		End Set
	End Property

	''' <summary>
	''' PreparationGroupID and PreparationThawGroupID are independent Int64 values; setting one
	''' never writes the other.
	''' </summary>
	Public Overridable Property PreparationGroupID() As Int64
		Get
			Return _preparationGroupID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_preparationGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _preparationGroupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_preparationGroupID) IsNot Nothing)) Then
				_preparationGroupID = value
				_items = Nothing
				OnPropertyChanged("PreparationGroupID")
			End If
		End Set
	End Property

	''' <summary>
	''' Each block uses its own field and event name. A copy of this block for a new ID must change
	''' the field in the test, the assignment and the event string together.
	''' </summary>
	Public Overridable Property PreparationThawGroupID() As Int64
		Get
			Return _preparationThawGroupID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_preparationThawGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _preparationThawGroupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_preparationThawGroupID) IsNot Nothing)) Then
				_preparationThawGroupID = value
				_items = Nothing
				OnPropertyChanged("PreparationThawGroupID")
			End If
		End Set
	End Property

	''' <summary>
	''' ProductionUnitID, like PreparationUnitID, is Int16, so the same range limit applies.
	''' </summary>
	Public Overridable Property ProductionUnitID() As Int16
		Get
			Return _productionUnitID
		End Get
		Set(ByVal value As Int16)
			If (CObj(_productionUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _productionUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_productionUnitID) IsNot Nothing)) Then
				_productionUnitID = value
				_items = Nothing
				OnPropertyChanged("ProductionUnitID")
			End If
		End Set
	End Property

	''' <summary>
	''' VendorItemID and VendorID are separate Int64 fields; the setter of either leaves the other
	''' unchanged.
	''' </summary>
	Public Overridable Property VendorItemID() As Int64
		Get
			Return _vendorItemID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_vendorItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _vendorItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorItemID) IsNot Nothing)) Then
				_vendorItemID = value
				_items = Nothing
				OnPropertyChanged("VendorItemID")
			End If
		End Set
	End Property

	''' <summary>
	''' Worked case: with 0 stored, assigning 0 raises nothing. Setting an ID to its current value
	''' is never reported.
	''' </summary>
	Public Overridable Property VendorID() As Int64
		Get
			Return _vendorID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing)) Then
				_vendorID = value
				_items = Nothing
				OnPropertyChanged("VendorID")
			End If
		End Set
	End Property

	''' <summary>
	''' The string setters (VendorName, VendorCode, VendorBin, VendorDescription, ItemGroup) use the
	''' same three-clause test without CObj, because a String can really be Nothing.
	''' </summary>
	Public Overridable Property VendorName() As String
		Get
			Return _vendorName
		End Get
		Set(ByVal value As String)
			' String.Equals is ordinal and case-sensitive, so "abc" to "ABC" notifies and clears
			' _items, and an empty string and Nothing count as different. Equals runs only when
			' _vendorName is not Nothing, because the first clause short-circuits that case.
			If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing)) Then
				' The given string is stored without trimming or length checks. So " A" and "A"
				' are different values, and a change between them notifies.
				_vendorName = value
				_items = Nothing
				OnPropertyChanged("VendorName")
			End If
		End Set
	End Property

	''' <summary>
	''' VendorPrice is Decimal, so it holds base-ten prices such as 0.1 exactly, which Double fields
	''' like MinOrderQty cannot.
	''' </summary>
	Public Overridable Property VendorPrice() As Decimal
		Get
			Return _vendorPrice
		End Get
		Set(ByVal value As Decimal)
			' Decimal.Equals ignores scale, so setting 1.00 over a stored 1.0 raises no event and
			' keeps the stored 1.0.
			If (CObj(_vendorPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _vendorPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorPrice) IsNot Nothing)) Then
				' The stored Decimal keeps the scale of the value that was actually stored. An
				' equal value with a different scale never reaches this line.
				_vendorPrice = value
				_items = Nothing
				OnPropertyChanged("VendorPrice")
			End If
		End Set
	End Property

	Public Overridable Property VendorCode() As String
		Get
			Return _vendorCode
		End Get
		Set(ByVal value As String)
			' Worked case: with Nothing stored, assigning "" makes the first clause true, so the
			' empty string is stored and an event is raised. Assigning "" again then finds Equals
			' true and does nothing.
			If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing)) Then
				_vendorCode = value
				_items = Nothing
				OnPropertyChanged("VendorCode")
			End If
		End Set
	End Property

	Public Overridable Property VendorBin() As String
		Get
			Return _vendorBin
		End Get
		Set(ByVal value As String)
			' Assigning Nothing over "B1" makes the third clause true, so the field goes back to
			' Nothing and listeners are told.
			If (_vendorBin Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorBin.Equals(value)) OrElse (value Is Nothing AndAlso _vendorBin IsNot Nothing)) Then
				_vendorBin = value
				_items = Nothing
				OnPropertyChanged("VendorBin")
			End If
		End Set
	End Property

	''' <summary>
	''' VendorDescription follows the same rules as VendorName: case matters, and Nothing differs
	''' from an empty string.
	''' </summary>
	Public Overridable Property VendorDescription() As String
		Get
			Return _vendorDescription
		End Get
		Set(ByVal value As String)
			If (_vendorDescription Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorDescription.Equals(value)) OrElse (value Is Nothing AndAlso _vendorDescription IsNot Nothing)) Then
				_vendorDescription = value
				_items = Nothing
				OnPropertyChanged("VendorDescription")
			End If
		End Set
	End Property

	''' <summary>
	''' PurchaseUnitID is another Int16 unit ID, with the same -32768 to 32767 range.
	''' </summary>
	Public Overridable Property PurchaseUnitID() As Int16
		Get
			Return _purchaseUnitID
		End Get
		Set(ByVal value As Int16)
			If (CObj(_purchaseUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _purchaseUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseUnitID) IsNot Nothing)) Then
				_purchaseUnitID = value
				_items = Nothing
				OnPropertyChanged("PurchaseUnitID")
			End If
		End Set
	End Property

	''' <summary>
	''' With False stored, assigning False raises nothing and assigning True raises one event.
	''' </summary>
	Public Overridable Property LocalVendor() As Boolean
		Get
			Return _localVendor
		End Get
		Set(ByVal value As Boolean)
			' A Boolean change always flips the value, so each assignment of the opposite flag
			' notifies once.
			If (CObj(_localVendor) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _localVendor.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_localVendor) IsNot Nothing)) Then
				_localVendor = value
				_items = Nothing
				OnPropertyChanged("LocalVendor")
			End If
		End Set
	End Property

	''' <summary>
	''' UpdateStores, UpdateEntityPrice and UpdateEntityUnit are plain flags here. Their setters
	''' only store the value, clear _items and notify, and act on nothing else.
	''' </summary>
	Public Overridable Property UpdateStores() As Boolean
		Get
			Return _updateStores
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_updateStores) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _updateStores.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateStores) IsNot Nothing)) Then
				_updateStores = value
				_items = Nothing
				OnPropertyChanged("UpdateStores")
			End If
		End Set
	End Property

	''' <summary>
	''' ItemGroupID and ItemGroup are stored independently. Changing the ID leaves the text
	''' unchanged, and each setter raises only its own event.
	''' </summary>
	Public Overridable Property ItemGroupID() As Int64
		Get
			Return _itemGroupID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_itemGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _itemGroupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemGroupID) IsNot Nothing)) Then
				_itemGroupID = value
				_items = Nothing
				OnPropertyChanged("ItemGroupID")
			End If
		End Set
	End Property

	''' <summary>
	''' ItemGroup uses the ordinal string test, so changing "Dry" to "dry" counts as a change.
	''' </summary>
	Public Overridable Property ItemGroup() As String
		Get
			Return _itemGroup
		End Get
		Set(ByVal value As String)
			If (_itemGroup Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _itemGroup IsNot Nothing)) Then
				_itemGroup = value
				_items = Nothing
				OnPropertyChanged("ItemGroup")
			End If
		End Set
	End Property

	''' <summary>
	''' No setter compares MinOrderQty with MaxOrderQty, so callers must keep the pair in order
	''' themselves.
	''' </summary>
	Public Overridable Property MinOrderQty() As Double
		Get
			' The getter returns the stored Double exactly, including NaN or a negative value if
			' one was stored.
			Return _minOrderQty
		End Get
		Set(ByVal value As Double)
			' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither of
			' those assignments raises an event.
			If (CObj(_minOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _minOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_minOrderQty) IsNot Nothing)) Then
				' There is no range check, so a negative or NaN quantity is stored like any other
				' value.
				_minOrderQty = value
				_items = Nothing
				OnPropertyChanged("MinOrderQty")
			End If
		End Set
	End Property

	''' <summary>
	''' Assigning the stored value again, such as 5.0 over 5.0, does nothing. Changing 5.0 to 6.0
	''' clears _items and notifies.
	''' </summary>
	Public Overridable Property MaxOrderQty() As Double
		Get
			Return _maxOrderQty
		End Get
		Set(ByVal value As Double)
			' The same Double rules as MinOrderQty apply; a change here does not re-check
			' MinOrderQty.
			If (CObj(_maxOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _maxOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_maxOrderQty) IsNot Nothing)) Then
				_maxOrderQty = value
				_items = Nothing
				OnPropertyChanged("MaxOrderQty")
			End If
		End Set
	End Property

	Public Overridable Property RestrictedOrder() As Boolean
		Get
			Return _restrictedOrder
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_restrictedOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _restrictedOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_restrictedOrder) IsNot Nothing)) Then
				_restrictedOrder = value
				_items = Nothing
				OnPropertyChanged("RestrictedOrder")
			End If
		End Set
	End Property

	''' <summary>
	''' Dates are compared by value, not by reference, so assigning an equal DateTime held in a new
	''' Nullable raises no event.
	''' </summary>
	Public Overridable Property IntroductionDate() As Nullable(Of DateTime)
		Get
			' Returns the Nullable as stored. Callers must check HasValue before reading Value,
			' which throws InvalidOperationException on an empty date.
			Return _introductionDate
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			' Both empty means no change; empty to a date, a date to empty, or a different date
			' notifies. CObj of an empty Nullable yields Nothing, which never equals a DateTime.
			' DateTime.Equals compares ticks only, so the same ticks with a different Kind count
			' as unchanged.
			If (Not _introductionDate.HasValue AndAlso value.HasValue) OrElse (_introductionDate.HasValue AndAlso Not _introductionDate.Value.Equals(CObj(value))) Then
				' Worked case: with no date stored, assigning no date makes both clauses false and
				' nothing changes. With date A stored, assigning a later date B makes the second
				' clause true and stores B.
				_introductionDate = value
				_items = Nothing
				OnPropertyChanged("IntroductionDate")
			End If
		End Set
	End Property

	''' <summary>
	''' DiscontinueDate is independent of IntroductionDate; no setter compares the two dates.
	''' </summary>
	Public Overridable Property DiscontinueDate() As Nullable(Of DateTime)
		Get
			Return _discontinueDate
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			' Same rules as IntroductionDate: clearing a date notifies, and an equal date with a
			' different Kind does not.
			If (Not _discontinueDate.HasValue AndAlso value.HasValue) OrElse (_discontinueDate.HasValue AndAlso Not _discontinueDate.Value.Equals(CObj(value))) Then
				_discontinueDate = value
				_items = Nothing
				OnPropertyChanged("DiscontinueDate")
			End If
		End Set
	End Property

	''' <summary>
	''' BillingVendorID is the only Nullable ID in this file, so it is the one ID that can be set
	''' back to empty.
	''' </summary>
	Public Overridable Property BillingVendorID() As Nullable(Of Int64)
		Get
			Return _billingVendorID
		End Get
		Set(ByVal value As Nullable(Of Int64))
			' Going from an ID to Nothing notifies because the empty value boxes to Nothing; going
			' from 5 to 5 does not.
			If (Not _billingVendorID.HasValue AndAlso value.HasValue) OrElse (_billingVendorID.HasValue AndAlso Not _billingVendorID.Value.Equals(CObj(value))) Then
				' Worked case: with nothing stored, assigning 7 trips the first clause. With 7
				' stored, assigning 8 trips the second, because 7.Equals(boxed 8) is false.
				_billingVendorID = value
				_items = Nothing
				OnPropertyChanged("BillingVendorID")
			End If
		End Set
	End Property

	Public Overridable Property UpdateEntityPrice() As Boolean
		Get
			Return _updateEntityPrice
		End Get
		Set(ByVal value As Boolean)
			' Setting this flag clears _items like any other non-nullable value.
			If (CObj(_updateEntityPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _updateEntityPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityPrice) IsNot Nothing)) Then
				_updateEntityPrice = value
				_items = Nothing
				OnPropertyChanged("UpdateEntityPrice")
			End If
		End Set
	End Property

	''' <summary>
	''' UpdateEntityUnit mirrors UpdateEntityPrice; each flag stores and notifies on its own.
	''' </summary>
	Public Overridable Property UpdateEntityUnit() As Boolean
		Get
			Return _updateEntityUnit
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_updateEntityUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _updateEntityUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_updateEntityUnit) IsNot Nothing)) Then
				_updateEntityUnit = value
				_items = Nothing
				OnPropertyChanged("UpdateEntityUnit")
			End If
		End Set
	End Property

	''' <summary>
	''' InnerUnitID is Int16 like the other unit IDs. It is the last property in this file and the
	''' last constructor parameter.
	''' </summary>
	Public Overridable Property InnerUnitID() As Int16
		Get
			Return _innerUnitID
		End Get
		Set(ByVal value As Int16)
			If (CObj(_innerUnitID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _innerUnitID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_innerUnitID) IsNot Nothing)) Then
				_innerUnitID = value
				_items = Nothing
				OnPropertyChanged("InnerUnitID")
			End If
		End Set
	End Property

#End Region
#Region " Constructors "
	
	''' <summary>
	''' Leaves every field at its type default: zero IDs and quantities, False flags, Nothing
	''' strings and empty Nullables.
	''' </summary>
	Public Sub New()
		
	End Sub
	
	''' <summary>
	''' The parameters are filled by position, and many neighbours share a type (Int64 IDs, String
	''' units, Int32 flags), so swapped arguments compile without error and land in the wrong field.
	''' </summary>
	Public Sub New(ByVal commandToPerform As String,ByVal id As String,ByVal salesItemID As Int64,ByVal itemCode As String,ByVal itemID As Int64,ByVal description As String,ByVal description2 As String,ByVal groupID As Int64,ByVal itemClassID As Nullable(Of Int64),ByVal salesUnit As String,ByVal inventoryUnitCost As Decimal,ByVal salesUnitAmount As Double,ByVal salesUnitCost As Decimal,ByVal salesUnitPrice As Decimal,ByVal salesItemPackSizeID As Nullable(Of Int64),ByVal performVarianceAnalysis As Int32,ByVal performPackSizeAnalysis As Int32,ByVal brand_Make As String,ByVal flavour_Model As String,ByVal itemSize As String,ByVal barcode As String,ByVal displayImage As Nullable(Of Int32),ByVal nI_HeartTick As Nullable(Of Int32),ByVal nI_Calories As Nullable(Of Double),ByVal nI_Protein As Nullable(Of Double),ByVal nI_Carbohydrates As Nullable(Of Double),ByVal nI_Energy As Nullable(Of Double),ByVal nI_Fat As Nullable(Of Double),ByVal nI_SaturatedFat As Nullable(Of Double),ByVal nI_DietryFibre As Nullable(Of Double),ByVal nI_Sodium As Nullable(Of Double),ByVal nI_Sugar As Nullable(Of Double),ByVal nI_Cholesterol As Nullable(Of Double),ByVal web_ListItem As Int32,ByVal web_DisplayImage As Int32,ByVal web_NutritionalInfo As Int32,ByVal type As String,ByVal inventoryLink As String,ByVal inventoryLinkID As Int64,ByVal salesCategoryID As Int64,ByVal packagingCost As Decimal,ByVal labourCost As Decimal,ByVal wastageCost As Decimal,ByVal baseCost As Decimal,ByVal incidenceCode As String,ByVal countsAsItem As Int32,ByVal costCenterCode As String,ByVal salesItemDeptID As Int64,ByVal salesUnitPrice2 As Decimal,ByVal salesUnitPrice3 As Decimal,ByVal lastPriceChange As DateTime,ByVal lastPriceChangeUpdatedBy As String,ByVal salesItemGroup As String,ByVal salesItemTypeID As Nullable(Of Int32),ByVal salesItemStyleID As Nullable(Of Int32),ByVal breakTableUsage As Boolean,ByVal includeInForecast As Boolean,ByVal noOfCovers As Double,ByVal brandID As Nullable(Of Int32),ByVal basketCategoryValueId As Nullable(Of Int32),ByVal validForSaleFrom As Nullable(Of DateTime),ByVal validForSaleTo As Nullable(Of DateTime),ByVal onlineName As String,ByVal onlineDescription As String,ByVal onlineSummary As String,ByVal inUse As Int32,ByVal gST As Int32,ByVal waste As Int32,ByVal itemKitID As Int64,ByVal supplier As String,ByVal purchaseUnit As String,ByVal inventoryUnit As String,ByVal performStockTake As Int32,ByVal performStockTakeAnalysis As Int32,ByVal performSalesAnalysis As Int32,ByVal itemSalesCategoryID As Int64,ByVal subCategoryID As Int64,ByVal baseUnit As String,ByVal performForecast As Int32,ByVal forecastUnit As String,ByVal classCode As String,ByVal itemType As String,ByVal taxableFlag As Int32,ByVal trackSalesFlag As Int32,ByVal averageCost As Decimal,ByVal lastCost As Decimal,ByVal lastSalesDate As DateTime,ByVal lastSalesReturnDate As DateTime,ByVal lastPurcahseDate As DateTime,ByVal lastPurchaseRetrunDate As DateTime,ByVal lastVendor As String,ByVal manufacturerID As Int64,ByVal easyOrderFlag As Int32,ByVal itemRoyaltyGroupID As Int64,ByVal subGroupID As Int64,ByVal stocktakeUnit1 As String,ByVal stocktakeUnit2 As String,ByVal stocktakeUnit4 As String,ByVal trackSales As Int32,ByVal rebate As Int32,ByVal stocktakeGroupID As Int64,ByVal yieldClassID As Int64,ByVal includeInYield As Int32,ByVal countType As Int64,ByVal otherID As String,ByVal inventoryUpdateMethod As String,ByVal orderClassID As Int32,ByVal multiOrder As Byte,ByVal expiryTime As Int32,ByVal orderCategoryID As Int32,ByVal localOrderItem As Boolean,ByVal purchasesItemDeptID As Int32,ByVal preparationUnitID As Int16,ByVal preparationGroupID As Int64,ByVal preparationThawGroupID As Int64,ByVal productionUnitID As Int16,ByVal vendorItemID As Int64,ByVal vendorID As Int64,ByVal vendorName As String,ByVal vendorPrice As Decimal,ByVal vendorCode As String,ByVal vendorBin As String,ByVal vendorDescription As String,ByVal purchaseUnitID As Int16,ByVal localVendor As Boolean,ByVal updateStores As Boolean,ByVal itemGroupID As Int64,ByVal itemGroup As String,ByVal minOrderQty As Double,ByVal maxOrderQty As Double,ByVal restrictedOrder As Boolean,ByVal introductionDate As Nullable(Of Datetime),ByVal discontinueDate As Nullable(Of Datetime),ByVal billingVendorID As Nullable(Of Int64),ByVal updateEntityPrice As Boolean,ByVal updateEntityUnit As Boolean,ByVal innerUnitID As Int16)
		' Fields are written directly rather than through the properties, so construction raises
		' no PropertyChanged event and never clears _items.
		_commandToPerform = commandToPerform
		' Id is taken as a String, while SalesItemID and ItemID are Int64, so text and numeric
		' identifiers sit next to each other in the parameter list.
		_id = id
		_salesItemID = salesItemID
		_itemCode = itemCode
		_itemID = itemID
		_description = description
		_description2 = description2
		_groupID = groupID
		' itemClassID and salesItemPackSizeID are Nullable(Of Int64), so callers may pass Nothing
		' for them but not for the plain Int64 IDs around them.
		_itemClassID = itemClassID
		_salesUnit = salesUnit
		_inventoryUnitCost = inventoryUnitCost
		' salesUnitAmount and noOfCovers are Double, while costs and prices are Decimal, so
		' fractional quantities and money use different numeric types.
		_salesUnitAmount = salesUnitAmount
		_salesUnitCost = salesUnitCost
		_salesUnitPrice = salesUnitPrice
		_salesItemPackSizeID = salesItemPackSizeID
		' Flags such as performVarianceAnalysis are Int32 here, while others such as
		' breakTableUsage are Boolean. Where implicit conversion is allowed, VB turns True into -1
		' when it lands in an Int32 parameter.
		_performVarianceAnalysis = performVarianceAnalysis
		_performPackSizeAnalysis = performPackSizeAnalysis
		_brand_Make = brand_Make
		_flavour_Model = flavour_Model
		_itemSize = itemSize
		_barcode = barcode
		_displayImage = displayImage
		_nI_HeartTick = nI_HeartTick
		' Each nutrition value is a Nullable(Of Double), so each can be left empty independently
		' of the others.
		_nI_Calories = nI_Calories
		_nI_Protein = nI_Protein
		_nI_Carbohydrates = nI_Carbohydrates
		_nI_Energy = nI_Energy
		_nI_Fat = nI_Fat
		_nI_SaturatedFat = nI_SaturatedFat
		_nI_DietryFibre = nI_DietryFibre
		_nI_Sodium = nI_Sodium
		_nI_Sugar = nI_Sugar
		_nI_Cholesterol = nI_Cholesterol
		_web_ListItem = web_ListItem
		_web_DisplayImage = web_DisplayImage
		_web_NutritionalInfo = web_NutritionalInfo
		_type = type
		_inventoryLink = inventoryLink
		_inventoryLinkID = inventoryLinkID
		_salesCategoryID = salesCategoryID
		_packagingCost = packagingCost
		_labourCost = labourCost
		_wastageCost = wastageCost
		_baseCost = baseCost
		_incidenceCode = incidenceCode
		_countsAsItem = countsAsItem
		_costCenterCode = costCenterCode
		' salesItemDeptID is Int64, but purchasesItemDeptID further down is Int32, so the two
		' department IDs do not share a type.
		_salesItemDeptID = salesItemDeptID
		_salesUnitPrice2 = salesUnitPrice2
		_salesUnitPrice3 = salesUnitPrice3
		' lastPriceChange is a plain DateTime, so a caller with no date must still pass one.
		' Passing Nothing gives the default DateTime value.
		_lastPriceChange = lastPriceChange
		_lastPriceChangeUpdatedBy = lastPriceChangeUpdatedBy
		_salesItemGroup = salesItemGroup
		_salesItemTypeID = salesItemTypeID
		_salesItemStyleID = salesItemStyleID
		_breakTableUsage = breakTableUsage
		_includeInForecast = includeInForecast
		_noOfCovers = noOfCovers
		_brandID = brandID
		_basketCategoryValueId = basketCategoryValueId
		' validForSaleFrom and validForSaleTo are stored as given; nothing here checks that From
		' comes before To.
		_validForSaleFrom = validForSaleFrom
		_validForSaleTo = validForSaleTo
		_onlineName = onlineName
		_onlineDescription = onlineDescription
		_onlineSummary = onlineSummary
		_inUse = inUse
		' VB names are not case-sensitive, so the parameter gST is matched here by VB rules. The
		' PropertyInformation lookup by string, by contrast, needs "GST" exactly.
		_gST = gST
		_waste = waste
		_itemKitID = itemKitID
		_supplier = supplier
		_purchaseUnit = purchaseUnit
		_inventoryUnit = inventoryUnit
		_performStockTake = performStockTake
		_performStockTakeAnalysis = performStockTakeAnalysis
		_performSalesAnalysis = performSalesAnalysis
		_itemSalesCategoryID = itemSalesCategoryID
		_subCategoryID = subCategoryID
		_baseUnit = baseUnit
		_performForecast = performForecast
		_forecastUnit = forecastUnit
		_classCode = classCode
		_itemType = itemType
		_taxableFlag = taxableFlag
		_trackSalesFlag = trackSalesFlag
		_averageCost = averageCost
		_lastCost = lastCost
		' These four dates are plain DateTime too. A caller who passes Nothing for one gets the
		' default DateTime stored, not an empty value.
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
		_countType = countType
		_otherID = otherID
		_inventoryUpdateMethod = inventoryUpdateMethod
		_orderClassID = orderClassID
		' multiOrder is a Byte, so only 0 through 255 fit. A larger number is rejected when
		' converted, at compile time for a constant or with OverflowException at run time.
		_multiOrder = multiOrder
		_expiryTime = expiryTime
		_orderCategoryID = orderCategoryID
		_localOrderItem = localOrderItem
		' These values skip the setter checks, so a NaN quantity or a MinOrderQty above
		' MaxOrderQty is stored as given.
		_purchasesItemDeptID = purchasesItemDeptID
		' The preparation and production unit IDs are Int16, so callers holding Int32 values must
		' narrow them, which throws if a value is out of range.
		_preparationUnitID = preparationUnitID
		_preparationGroupID = preparationGroupID
		_preparationThawGroupID = preparationThawGroupID
		_productionUnitID = productionUnitID
		_vendorItemID = vendorItemID
		_vendorID = vendorID
		_vendorName = vendorName
		' vendorPrice is stored with its scale, so 1.0 and 1.00 passed here stay distinct in the
		' field, even though the setter would treat them as equal.
		_vendorPrice = vendorPrice
		_vendorCode = vendorCode
		_vendorBin = vendorBin
		_vendorDescription = vendorDescription
		_purchaseUnitID = purchaseUnitID
		_localVendor = localVendor
		_updateStores = updateStores
		' itemGroupID and itemGroup arrive as two separate arguments, and nothing checks that they
		' describe the same group.
		_itemGroupID = itemGroupID
		_itemGroup = itemGroup
		_minOrderQty = minOrderQty
		_maxOrderQty = maxOrderQty
		_restrictedOrder = restrictedOrder
		' An empty Nullable passed here leaves the date empty, matching what the setters treat as
		' no date.
		_introductionDate = introductionDate
		_discontinueDate = discontinueDate
		_billingVendorID = billingVendorID
		_updateEntityPrice = updateEntityPrice
		_updateEntityUnit = updateEntityUnit
		' The constructor never assigns _items, so a new instance starts with whatever its
		' declaration gives it, the same as after the parameterless constructor.
		_innerUnitID = innerUnitID
	End Sub
	
#End Region
	
End Class
End Namespace
