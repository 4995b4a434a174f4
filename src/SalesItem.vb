Imports RENVATEC.Utilities

''' <summary>
''' Binary serialization writes every instance field, including the _items cache. EntityBase
''' must be serializable too, or serializing a SalesItem fails.
''' </summary>
<Serializable()> _
Public Class SalesItem
	Inherits Brinofen.Common.Domain.EntityBase

	''' <summary>
	''' This enumeration is used to specify the linked item source, either itemmaster or itemclass.
	''' </summary>
	Public Enum LinkedItemType

		''' <summary>
		''' Item is 0 and Class is 1 by member order.
		''' </summary>
		Item
		''' <summary>
		''' Brackets are needed because Class is a Visual Basic keyword. Callers still write
		''' LinkedItemType.Class.
		''' </summary>
		[Class]

	End Enum

	''' <summary>
	''' Values come from member order: Standard is 0, Recipe 1, Combo 2. Inserting or reordering
	''' a member renumbers the ones after it.
	''' </summary>
	Public Enum SalesItemType
		Standard
		Recipe
		Combo
	End Enum

	''' <summary>
	''' Hidden from the debugger so that each value shows once, through its property, rather
	''' than twice.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Long
	''' <summary>
	''' _itemCode is Nothing after New() and when the reader constructor falls back, but
	''' String.Empty when the dictionary constructor falls back and in Empty. A missing code can
	''' therefore appear in either form, depending on how the object was built.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _groupID As Long
	''' <summary>
	''' _itemClassID and _salesItemPackSizeID are the only two Long keys held as Nullable(Of Long).
	''' The other Long IDs have no empty state, so Empty and the loaders mark them with
	''' Long.MinValue instead.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemClassID As Nullable(Of Long)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnit As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnitCost As Decimal
	''' <summary>
	''' Held as Double while the costs and prices around it are Decimal. Multiplying it by a Decimal
	''' cost gives a Double, and storing that product in a Decimal field needs CDec under Option
	''' Strict On.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitAmount As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitCost As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitPrice As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemPackSizeID As Nullable(Of Long)
	''' <summary>
	''' An Integer rather than a Boolean. Empty and both loaders use Integer.MinValue for it, while
	''' New() leaves 0, so a fresh object and Empty disagree here.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performVarianceAnalysis As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performPackSizeAnalysis As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brand_Make As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _flavour_Model As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemSize As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _barcode As String
	''' <summary>
	''' Kept apart from _web_DisplayImage, which is a plain Integer. The two mark a missing value
	''' differently: Nothing here, Integer.MinValue there.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _displayImage As Nullable(Of Integer)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nI_HeartTick As Nullable(Of Integer)
	''' <summary>
	''' From here down to _nI_Cholesterol every nutritional field is Nullable(Of Double);
	''' _nI_HeartTick just above is Nullable(Of Integer). None of them uses a MinValue marker; a
	''' missing value is always an empty Nullable.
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
	''' <summary>
	''' This and the two Web_ fields after it are plain Integers. Empty and the loaders give them
	''' Integer.MinValue, while New() leaves them at 0.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _web_ListItem As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _web_DisplayImage As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _web_NutritionalInfo As Integer
	''' <summary>
	''' A String that nothing in this class converts to or from SalesItemType. Because of the
	''' property named Type, the bare word Type inside this class names that property, not
	''' System.Type.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _type As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryLink As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryLinkID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesCategoryID As Long
	''' <summary>
	''' One of four Decimal costs: packaging, labour, wastage and base. None is computed from the
	''' others here, so each holds only what was last assigned or loaded.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _packagingCost As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _labourCost As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wastageCost As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _baseCost As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _incidenceCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countsAsItem As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _costCenterCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemDeptID As Long
	''' <summary>
	''' The second and third prices are independent fields. No setter copies them from
	''' _salesUnitPrice or checks them against it.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitPrice2 As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnitPrice3 As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPriceChange As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPriceChangeUpdatedBy As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemGroup As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemTypeID As Nullable(Of Integer)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemStyleID As Nullable(Of Integer)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _breakTableUsage As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _includeInForecast As Boolean
	''' <summary>
	''' A Double like _salesUnitAmount, so its missing-value marker Double.MinValue gives infinity
	''' in arithmetic rather than an overflow exception.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfCovers As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brandID As Nullable(Of Integer)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _basketCategoryValueId As Nullable(Of Integer)
	''' <summary>
	''' Both ends of the sale window are Nullable(Of DateTime), unlike _lastPriceChange, which marks
	''' a missing date with a constant instead of an empty Nullable.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _validForSaleFrom As Nullable(Of DateTime)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _validForSaleTo As Nullable(Of DateTime)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineDescription As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onlineSummary As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pLStatus As Nullable(Of Integer)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _seasonID As Nullable(Of Integer)
	''' <summary>
	''' The explicit False equals the Boolean default, so it alters nothing at runtime. It sits
	''' beside _visibleInForecasting, the one field whose initializer differs from its type's
	''' default.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _modifier As Boolean = False
	''' <summary>
	''' Initializers run on every constructor path before its body, so New() leaves this True. The
	''' long constructor and both loaders then overwrite it. Binary deserialization runs no
	''' constructor, so the value comes from the stream.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _visibleInForecasting As Boolean = True
	''' <summary>
	''' Compared with String.Equals like every other string here, so two values that differ only in
	''' letter case count as a change and raise RecipeImportHash.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _recipeImportHash As String
	''' <summary>
	''' Backing store for Empty. Shared fields are never part of a serialized instance.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SalesItem
	''' <summary>
	''' Cache behind Items, rebuilt whenever it is Nothing. Every setter clears it after a real
	''' change. It has no NonSerialized attribute, so binary serialization writes it out along
	''' with the fields.
	''' </summary>
	Private _items As System.Collections.Generic.Dictionary(Of String, Object)

	''' <summary>
	''' Every setter follows one pattern: compare, assign, clear Items, then raise
	''' OnPropertyChanged with the property name. An override that does not call the base setter also
	''' skips clearing Items, which leaves that dictionary stale.
	''' </summary>
	Public Overridable Property SalesItemID() As Long
		Get
			Return _salesItemID
		End Get
		Set(ByVal value As Long)
			' A change is raised only when the new value differs from the current one by
			' Long.Equals. Writing the same number again raises nothing and keeps the Items
			' cache. For example, 42 over 42 does nothing, while 43 over 42 raises SalesItemID
			' and clears Items.
			If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing)) Then
				' The field is set before OnPropertyChanged, so anything reacting to the
				' change reads the new value from the property. Items is cleared before that
				' call too, so Items also gives the new value while OnPropertyChanged runs.
				_salesItemID = value
				_items = Nothing
				' The name passed is a literal. Renaming the property without changing this string
				' makes listeners that match on "SalesItemID" stop seeing the change, and the
				' compiler does not catch it.
				OnPropertyChanged("SalesItemID")
			End If
		End Set
	End Property

	Public Overridable Property ItemCode() As String
		Get
			Return _itemCode
		End Get
		Set(ByVal value As String)
			' String.Equals is ordinal and case-sensitive. "abc" over "ABC" counts as a
			' change, "" over Nothing counts as a change, and Nothing over Nothing does not.
			If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
				_itemCode = value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property

	Public Overridable Property ItemID() As Long
		Get
			Return _itemID
		End Get
		Set(ByVal value As Long)
			' CObj boxes the Long, and a boxed value is never Nothing, so the first and third
			' clauses are always False. The result rests on Not _itemID.Equals(value): 7 over 7
			' gives False and raises nothing, 8 over 7 gives True.
			If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing)) Then
				_itemID = value
				_items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal value As String)
			' OrElse works left to right and stops at the first True. If _description is Nothing,
			' the first clause ends the test before _description.Equals could run on Nothing. If
			' _description holds text and value is Nothing, the guard skips the middle clause and
			' the third clause raises the change.
			If (_description Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing)) Then
				_description = value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

	Public Overridable Property Description2() As String
		Get
			Return _description2
		End Get
		Set(ByVal value As String)
			' The field keeps the caller's string reference. .NET strings are immutable, so
			' nothing the caller does afterwards can alter the stored text.
			If (_description2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _description2.Equals(value)) OrElse (value Is Nothing AndAlso _description2 IsNot Nothing)) Then
				_description2 = value
				_items = Nothing
				OnPropertyChanged("Description2")
			End If
		End Set
	End Property

	Public Overridable Property GroupID() As Long
		Get
			Return _groupID
		End Get
		Set(ByVal value As Long)
			' Long.MinValue from Empty or the loaders is treated as an ordinary number. Writing 0
			' over Long.MinValue raises GroupID and clears Items, and writing Long.MinValue again
			' over Long.MinValue raises nothing.
			If (CObj(_groupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _groupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_groupID) IsNot Nothing)) Then
				_groupID = value
				_items = Nothing
				OnPropertyChanged("GroupID")
			End If
		End Set
	End Property

	Public Overridable Property ItemClassID() As Nullable(Of Long)
		Get
			Return _itemClassID
		End Get
		Set(ByVal value As Nullable(Of Long))
			' A Nullable setter raises a change when a value appears, when a value is removed,
			' or when the held value differs. For example, Nothing to 5 raises, 5 to Nothing
			' raises (an empty Nullable boxes to Nothing, and Equals(Nothing) is False), 5 to
			' 6 raises, 5 to 5 does not, and Nothing to Nothing does not.
			If (Not _itemClassID.HasValue AndAlso value.HasValue) OrElse (_itemClassID.HasValue AndAlso Not _itemClassID.Value.Equals(CObj(value))) Then
				' The whole Nullable is copied in. Clearing the value (5 to Nothing) stores an
				' empty Nullable, so a later read of ItemClassID has HasValue False.
				_itemClassID = value
				_items = Nothing
				OnPropertyChanged("ItemClassID")
			End If
		End Set
	End Property

	Public Overridable Property SalesUnit() As String
		Get
			Return _salesUnit
		End Get
		Set(ByVal value As String)
			If (_salesUnit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _salesUnit.Equals(value)) OrElse (value Is Nothing AndAlso _salesUnit IsNot Nothing)) Then
				_salesUnit = value
				_items = Nothing
				OnPropertyChanged("SalesUnit")
			End If
		End Set
	End Property

	Public Overridable Property InventoryUnitCost() As Decimal
		Get
			Return _inventoryUnitCost
		End Get
		Set(ByVal value As Decimal)
			' Decimal.Equals compares numeric value, not scale. Writing 1.50 over 1.5 raises
			' no change and leaves the stored scale as it was.
			If (CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing)) Then
				_inventoryUnitCost = value
				_items = Nothing
				OnPropertyChanged("InventoryUnitCost")
			End If
		End Set
	End Property

	Public Overridable Property SalesUnitAmount() As Double
		Get
			Return _salesUnitAmount
		End Get
		Set(ByVal value As Double)
			' Double.Equals treats NaN as equal to NaN, so NaN over NaN raises nothing. 0.1 +
			' 0.2 over 0.3 does raise a change, because the two doubles differ in their last
			' bit.
			If (CObj(_salesUnitAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesUnitAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesUnitAmount) IsNot Nothing)) Then
				_salesUnitAmount = value
				_items = Nothing
				OnPropertyChanged("SalesUnitAmount")
			End If
		End Set
	End Property

	Public Overridable Property SalesUnitCost() As Decimal
		Get
			Return _salesUnitCost
		End Get
		Set(ByVal value As Decimal)
			' Set on its own. No setter here recalculates SalesUnitCost from InventoryUnitCost or
			' SalesUnitAmount, and changing those does not touch this field.
			If (CObj(_salesUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesUnitCost) IsNot Nothing)) Then
				_salesUnitCost = value
				_items = Nothing
				OnPropertyChanged("SalesUnitCost")
			End If
		End Set
	End Property

	Public Overridable Property SalesUnitPrice() As Decimal
		Get
			Return _salesUnitPrice
		End Get
		Set(ByVal value As Decimal)
			' Changing the price does not touch LastPriceChange or LastPriceChangeUpdatedBy;
			' those two are set on their own.
			If (CObj(_salesUnitPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesUnitPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesUnitPrice) IsNot Nothing)) Then
				_salesUnitPrice = value
				_items = Nothing
				OnPropertyChanged("SalesUnitPrice")
			End If
		End Set
	End Property

	Public Overridable Property SalesItemPackSizeID() As Nullable(Of Long)
		Get
			Return _salesItemPackSizeID
		End Get
		Set(ByVal value As Nullable(Of Long))
			' Long.Equals(Object) returns True only for a boxed Long with the same number. A
			' Nullable(Of Long) holding 12 boxes to a plain Long 12, so 12 over 12 is equal and
			' raises nothing, while 13 over 12 raises.
			If (Not _salesItemPackSizeID.HasValue AndAlso value.HasValue) OrElse (_salesItemPackSizeID.HasValue AndAlso Not _salesItemPackSizeID.Value.Equals(CObj(value))) Then
				_salesItemPackSizeID = value
				_items = Nothing
				OnPropertyChanged("SalesItemPackSizeID")
			End If
		End Set
	End Property

	Public Overridable Property PerformVarianceAnalysis() As Integer
		Get
			Return _performVarianceAnalysis
		End Get
		Set(ByVal value As Integer)
			' Any Integer is stored. There is no range check, so 2, -1 or Integer.MinValue are
			' kept and raised like any other change.
			If (CObj(_performVarianceAnalysis) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _performVarianceAnalysis.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_performVarianceAnalysis) IsNot Nothing)) Then
				_performVarianceAnalysis = value
				_items = Nothing
				OnPropertyChanged("PerformVarianceAnalysis")
			End If
		End Set
	End Property

	Public Overridable Property PerformPackSizeAnalysis() As Integer
		Get
			Return _performPackSizeAnalysis
		End Get
		Set(ByVal value As Integer)
			If (CObj(_performPackSizeAnalysis) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _performPackSizeAnalysis.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_performPackSizeAnalysis) IsNot Nothing)) Then
				_performPackSizeAnalysis = value
				_items = Nothing
				OnPropertyChanged("PerformPackSizeAnalysis")
			End If
		End Set
	End Property

	Public Overridable Property Brand_Make() As String
		Get
			Return _brand_Make
		End Get
		Set(ByVal value As String)
			' String.Equals does not trim or ignore case. "ab" over "ab " raises a change, and so
			' does "AB" over "ab".
			If (_brand_Make Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _brand_Make.Equals(value)) OrElse (value Is Nothing AndAlso _brand_Make IsNot Nothing)) Then
				_brand_Make = value
				_items = Nothing
				OnPropertyChanged("Brand_Make")
			End If
		End Set
	End Property

	Public Overridable Property Flavour_Model() As String
		Get
			Return _flavour_Model
		End Get
		Set(ByVal value As String)
			If (_flavour_Model Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _flavour_Model.Equals(value)) OrElse (value Is Nothing AndAlso _flavour_Model IsNot Nothing)) Then
				_flavour_Model = value
				_items = Nothing
				OnPropertyChanged("Flavour_Model")
			End If
		End Set
	End Property

	Public Overridable Property ItemSize() As String
		Get
			Return _itemSize
		End Get
		Set(ByVal value As String)
			If (_itemSize Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemSize.Equals(value)) OrElse (value Is Nothing AndAlso _itemSize IsNot Nothing)) Then
				_itemSize = value
				_items = Nothing
				OnPropertyChanged("ItemSize")
			End If
		End Set
	End Property

	Public Overridable Property Barcode() As String
		Get
			Return _barcode
		End Get
		Set(ByVal value As String)
			If (_barcode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _barcode.Equals(value)) OrElse (value Is Nothing AndAlso _barcode IsNot Nothing)) Then
				_barcode = value
				_items = Nothing
				OnPropertyChanged("Barcode")
			End If
		End Set
	End Property

	Public Overridable Property DisplayImage() As Nullable(Of Integer)
		Get
			Return _displayImage
		End Get
		Set(ByVal value As Nullable(Of Integer))
			' Integer.Equals(Object) gets the Nullable boxed as a plain Integer when it holds a
			' value, so 3 over 3 compares equal. An empty value boxes to Nothing, for which Equals
			' returns False.
			If (Not _displayImage.HasValue AndAlso value.HasValue) OrElse (_displayImage.HasValue AndAlso Not _displayImage.Value.Equals(CObj(value))) Then
				_displayImage = value
				_items = Nothing
				OnPropertyChanged("DisplayImage")
			End If
		End Set
	End Property

	Public Overridable Property NI_HeartTick() As Nullable(Of Integer)
		Get
			Return _nI_HeartTick
		End Get
		Set(ByVal value As Nullable(Of Integer))
			' Same Nullable(Of Integer) rule as DisplayImage. Nothing over 0 raises a change,
			' because an empty Nullable is not equal to 0 even though 0 is the Integer default.
			If (Not _nI_HeartTick.HasValue AndAlso value.HasValue) OrElse (_nI_HeartTick.HasValue AndAlso Not _nI_HeartTick.Value.Equals(CObj(value))) Then
				_nI_HeartTick = value
				_items = Nothing
				OnPropertyChanged("NI_HeartTick")
			End If
		End Set
	End Property

	Public Overridable Property NI_Calories() As Nullable(Of Double)
		Get
			Return _nI_Calories
		End Get
		Set(ByVal value As Nullable(Of Double))
			' Double.Equals(Object) treats NaN as equal to NaN, so NaN over NaN raises nothing. It
			' also treats 0.0 and -0.0 as equal, so writing -0.0 over 0.0 raises nothing and the
			' stored sign stays positive.
			If (Not _nI_Calories.HasValue AndAlso value.HasValue) OrElse (_nI_Calories.HasValue AndAlso Not _nI_Calories.Value.Equals(CObj(value))) Then
				_nI_Calories = value
				_items = Nothing
				OnPropertyChanged("NI_Calories")
			End If
		End Set
	End Property

	Public Overridable Property NI_Protein() As Nullable(Of Double)
		Get
			Return _nI_Protein
		End Get
		Set(ByVal value As Nullable(Of Double))
			If (Not _nI_Protein.HasValue AndAlso value.HasValue) OrElse (_nI_Protein.HasValue AndAlso Not _nI_Protein.Value.Equals(CObj(value))) Then
				_nI_Protein = value
				_items = Nothing
				OnPropertyChanged("NI_Protein")
			End If
		End Set
	End Property

	Public Overridable Property NI_Carbohydrates() As Nullable(Of Double)
		Get
			Return _nI_Carbohydrates
		End Get
		Set(ByVal value As Nullable(Of Double))
			If (Not _nI_Carbohydrates.HasValue AndAlso value.HasValue) OrElse (_nI_Carbohydrates.HasValue AndAlso Not _nI_Carbohydrates.Value.Equals(CObj(value))) Then
				_nI_Carbohydrates = value
				_items = Nothing
				OnPropertyChanged("NI_Carbohydrates")
			End If
		End Set
	End Property

	Public Overridable Property NI_Energy() As Nullable(Of Double)
		Get
			Return _nI_Energy
		End Get
		Set(ByVal value As Nullable(Of Double))
			' No tolerance is applied. Two doubles that differ only in their last bit count as
			' different, so a value recomputed with a slightly different rounding raises NI_Energy
			' and clears Items.
			If (Not _nI_Energy.HasValue AndAlso value.HasValue) OrElse (_nI_Energy.HasValue AndAlso Not _nI_Energy.Value.Equals(CObj(value))) Then
				_nI_Energy = value
				_items = Nothing
				OnPropertyChanged("NI_Energy")
			End If
		End Set
	End Property

	Public Overridable Property NI_Fat() As Nullable(Of Double)
		Get
			Return _nI_Fat
		End Get
		Set(ByVal value As Nullable(Of Double))
			If (Not _nI_Fat.HasValue AndAlso value.HasValue) OrElse (_nI_Fat.HasValue AndAlso Not _nI_Fat.Value.Equals(CObj(value))) Then
				_nI_Fat = value
				_items = Nothing
				OnPropertyChanged("NI_Fat")
			End If
		End Set
	End Property

	Public Overridable Property NI_SaturatedFat() As Nullable(Of Double)
		Get
			Return _nI_SaturatedFat
		End Get
		Set(ByVal value As Nullable(Of Double))
			If (Not _nI_SaturatedFat.HasValue AndAlso value.HasValue) OrElse (_nI_SaturatedFat.HasValue AndAlso Not _nI_SaturatedFat.Value.Equals(CObj(value))) Then
				_nI_SaturatedFat = value
				_items = Nothing
				OnPropertyChanged("NI_SaturatedFat")
			End If
		End Set
	End Property

	Public Overridable Property NI_DietryFibre() As Nullable(Of Double)
		Get
			Return _nI_DietryFibre
		End Get
		Set(ByVal value As Nullable(Of Double))
			If (Not _nI_DietryFibre.HasValue AndAlso value.HasValue) OrElse (_nI_DietryFibre.HasValue AndAlso Not _nI_DietryFibre.Value.Equals(CObj(value))) Then
				_nI_DietryFibre = value
				_items = Nothing
				OnPropertyChanged("NI_DietryFibre")
			End If
		End Set
	End Property

	Public Overridable Property NI_Sodium() As Nullable(Of Double)
		Get
			Return _nI_Sodium
		End Get
		Set(ByVal value As Nullable(Of Double))
			If (Not _nI_Sodium.HasValue AndAlso value.HasValue) OrElse (_nI_Sodium.HasValue AndAlso Not _nI_Sodium.Value.Equals(CObj(value))) Then
				_nI_Sodium = value
				_items = Nothing
				OnPropertyChanged("NI_Sodium")
			End If
		End Set
	End Property

	Public Overridable Property NI_Sugar() As Nullable(Of Double)
		Get
			Return _nI_Sugar
		End Get
		Set(ByVal value As Nullable(Of Double))
			If (Not _nI_Sugar.HasValue AndAlso value.HasValue) OrElse (_nI_Sugar.HasValue AndAlso Not _nI_Sugar.Value.Equals(CObj(value))) Then
				_nI_Sugar = value
				_items = Nothing
				OnPropertyChanged("NI_Sugar")
			End If
		End Set
	End Property

	Public Overridable Property NI_Cholesterol() As Nullable(Of Double)
		Get
			Return _nI_Cholesterol
		End Get
		Set(ByVal value As Nullable(Of Double))
			If (Not _nI_Cholesterol.HasValue AndAlso value.HasValue) OrElse (_nI_Cholesterol.HasValue AndAlso Not _nI_Cholesterol.Value.Equals(CObj(value))) Then
				_nI_Cholesterol = value
				_items = Nothing
				OnPropertyChanged("NI_Cholesterol")
			End If
		End Set
	End Property

	Public Overridable Property Web_ListItem() As Integer
		Get
			Return _web_ListItem
		End Get
		Set(ByVal value As Integer)
			' New() leaves 0 here and Empty writes Integer.MinValue. Building Empty therefore
			' raises Web_ListItem once, when the shared instance is first created.
			If (CObj(_web_ListItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _web_ListItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_web_ListItem) IsNot Nothing)) Then
				_web_ListItem = value
				_items = Nothing
				OnPropertyChanged("Web_ListItem")
			End If
		End Set
	End Property

	Public Overridable Property Web_DisplayImage() As Integer
		Get
			Return _web_DisplayImage
		End Get
		Set(ByVal value As Integer)
			If (CObj(_web_DisplayImage) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _web_DisplayImage.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_web_DisplayImage) IsNot Nothing)) Then
				_web_DisplayImage = value
				_items = Nothing
				OnPropertyChanged("Web_DisplayImage")
			End If
		End Set
	End Property

	Public Overridable Property Web_NutritionalInfo() As Integer
		Get
			Return _web_NutritionalInfo
		End Get
		Set(ByVal value As Integer)
			If (CObj(_web_NutritionalInfo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _web_NutritionalInfo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_web_NutritionalInfo) IsNot Nothing)) Then
				_web_NutritionalInfo = value
				_items = Nothing
				OnPropertyChanged("Web_NutritionalInfo")
			End If
		End Set
	End Property

	Public Overridable Property Type() As String
		Get
			Return _type
		End Get
		Set(ByVal value As String)
			If (_type Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (value Is Nothing AndAlso _type IsNot Nothing)) Then
				_type = value
				_items = Nothing
				OnPropertyChanged("Type")
			End If
		End Set
	End Property

	Public Overridable Property InventoryLink() As String
		Get
			Return _inventoryLink
		End Get
		Set(ByVal value As String)
			If (_inventoryLink Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _inventoryLink.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryLink IsNot Nothing)) Then
				_inventoryLink = value
				_items = Nothing
				OnPropertyChanged("InventoryLink")
			End If
		End Set
	End Property

	Public Overridable Property InventoryLinkID() As Long
		Get
			Return _inventoryLinkID
		End Get
		Set(ByVal value As Long)
			If (CObj(_inventoryLinkID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _inventoryLinkID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryLinkID) IsNot Nothing)) Then
				_inventoryLinkID = value
				_items = Nothing
				OnPropertyChanged("InventoryLinkID")
			End If
		End Set
	End Property

	Public Overridable Property SalesCategoryID() As Long
		Get
			Return _salesCategoryID
		End Get
		Set(ByVal value As Long)
			If (CObj(_salesCategoryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesCategoryID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesCategoryID) IsNot Nothing)) Then
				_salesCategoryID = value
				_items = Nothing
				OnPropertyChanged("SalesCategoryID")
			End If
		End Set
	End Property

	Public Overridable Property PackagingCost() As Decimal
		Get
			Return _packagingCost
		End Get
		Set(ByVal value As Decimal)
			' Decimal.MinValue over Decimal.MinValue raises nothing. Writing 0 over
			' Decimal.MinValue is a real change, so it raises PackagingCost and clears Items.
			If (CObj(_packagingCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _packagingCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_packagingCost) IsNot Nothing)) Then
				_packagingCost = value
				_items = Nothing
				OnPropertyChanged("PackagingCost")
			End If
		End Set
	End Property

	Public Overridable Property LabourCost() As Decimal
		Get
			Return _labourCost
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_labourCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _labourCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_labourCost) IsNot Nothing)) Then
				_labourCost = value
				_items = Nothing
				OnPropertyChanged("LabourCost")
			End If
		End Set
	End Property

	Public Overridable Property WastageCost() As Decimal
		Get
			Return _wastageCost
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_wastageCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _wastageCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_wastageCost) IsNot Nothing)) Then
				_wastageCost = value
				_items = Nothing
				OnPropertyChanged("WastageCost")
			End If
		End Set
	End Property

	Public Overridable Property BaseCost() As Decimal
		Get
			Return _baseCost
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_baseCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _baseCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_baseCost) IsNot Nothing)) Then
				' Setting PackagingCost, LabourCost or WastageCost leaves BaseCost alone, and
				' setting BaseCost leaves them alone. Any total has to be computed by the caller.
				_baseCost = value
				_items = Nothing
				OnPropertyChanged("BaseCost")
			End If
		End Set
	End Property

	Public Overridable Property IncidenceCode() As String
		Get
			Return _incidenceCode
		End Get
		Set(ByVal value As String)
			If (_incidenceCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _incidenceCode.Equals(value)) OrElse (value Is Nothing AndAlso _incidenceCode IsNot Nothing)) Then
				_incidenceCode = value
				_items = Nothing
				OnPropertyChanged("IncidenceCode")
			End If
		End Set
	End Property

	Public Overridable Property CountsAsItem() As Integer
		Get
			Return _countsAsItem
		End Get
		Set(ByVal value As Integer)
			' CountsAsItem is an Integer. Values other than 0 and 1 are stored unchanged, so a
			' caller treating it as a flag has to decide how to read, for example,
			' Integer.MinValue from a loader.
			If (CObj(_countsAsItem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _countsAsItem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_countsAsItem) IsNot Nothing)) Then
				_countsAsItem = value
				_items = Nothing
				OnPropertyChanged("CountsAsItem")
			End If
		End Set
	End Property

	Public Overridable Property CostCenterCode() As String
		Get
			Return _costCenterCode
		End Get
		Set(ByVal value As String)
			If (_costCenterCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _costCenterCode.Equals(value)) OrElse (value Is Nothing AndAlso _costCenterCode IsNot Nothing)) Then
				_costCenterCode = value
				_items = Nothing
				OnPropertyChanged("CostCenterCode")
			End If
		End Set
	End Property

	Public Overridable Property SalesItemDeptID() As Long
		Get
			Return _salesItemDeptID
		End Get
		Set(ByVal value As Long)
			If (CObj(_salesItemDeptID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesItemDeptID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemDeptID) IsNot Nothing)) Then
				_salesItemDeptID = value
				_items = Nothing
				OnPropertyChanged("SalesItemDeptID")
			End If
		End Set
	End Property

	Public Overridable Property SalesUnitPrice2() As Decimal
		Get
			Return _salesUnitPrice2
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_salesUnitPrice2) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesUnitPrice2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesUnitPrice2) IsNot Nothing)) Then
				_salesUnitPrice2 = value
				_items = Nothing
				OnPropertyChanged("SalesUnitPrice2")
			End If
		End Set
	End Property

	Public Overridable Property SalesUnitPrice3() As Decimal
		Get
			Return _salesUnitPrice3
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_salesUnitPrice3) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _salesUnitPrice3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesUnitPrice3) IsNot Nothing)) Then
				_salesUnitPrice3 = value
				_items = Nothing
				OnPropertyChanged("SalesUnitPrice3")
			End If
		End Set
	End Property

	''' <summary>
	''' Not Nullable. The loaders and Empty use MxConstants.DATETIME_NULL to mark a missing
	''' date.
	''' </summary>
	Public Overridable Property LastPriceChange() As DateTime
		Get
			Return _lastPriceChange
		End Get
		Set(ByVal value As DateTime)
			' DateTime.Equals compares ticks and ignores Kind. The same clock time marked Utc
			' written over one marked Local raises no change and keeps the old Kind.
			If (CObj(_lastPriceChange) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _lastPriceChange.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_lastPriceChange) IsNot Nothing)) Then
				_lastPriceChange = value
				_items = Nothing
				OnPropertyChanged("LastPriceChange")
			End If
		End Set
	End Property

	Public Overridable Property LastPriceChangeUpdatedBy() As String
		Get
			Return _lastPriceChangeUpdatedBy
		End Get
		Set(ByVal value As String)
			If (_lastPriceChangeUpdatedBy Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _lastPriceChangeUpdatedBy.Equals(value)) OrElse (value Is Nothing AndAlso _lastPriceChangeUpdatedBy IsNot Nothing)) Then
				_lastPriceChangeUpdatedBy = value
				_items = Nothing
				OnPropertyChanged("LastPriceChangeUpdatedBy")
			End If
		End Set
	End Property

	Public Overridable Property SalesItemGroup() As String
		Get
			Return _salesItemGroup
		End Get
		Set(ByVal value As String)
			If (_salesItemGroup Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _salesItemGroup.Equals(value)) OrElse (value Is Nothing AndAlso _salesItemGroup IsNot Nothing)) Then
				_salesItemGroup = value
				_items = Nothing
				OnPropertyChanged("SalesItemGroup")
			End If
		End Set
	End Property

	Public Overridable Property SalesItemTypeID() As Nullable(Of Integer)
		Get
			Return _salesItemTypeID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			' Nullable(Of Integer), separate from the SalesItemType enum. Assigning
			' SalesItemType.Recipe needs a conversion such as CInt, which gives 1, and the setter
			' then compares 1 with the held value.
			If (Not _salesItemTypeID.HasValue AndAlso value.HasValue) OrElse (_salesItemTypeID.HasValue AndAlso Not _salesItemTypeID.Value.Equals(CObj(value))) Then
				_salesItemTypeID = value
				_items = Nothing
				OnPropertyChanged("SalesItemTypeID")
			End If
		End Set
	End Property

	Public Overridable Property SalesItemStyleID() As Nullable(Of Integer)
		Get
			Return _salesItemStyleID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			If (Not _salesItemStyleID.HasValue AndAlso value.HasValue) OrElse (_salesItemStyleID.HasValue AndAlso Not _salesItemStyleID.Value.Equals(CObj(value))) Then
				_salesItemStyleID = value
				_items = Nothing
				OnPropertyChanged("SalesItemStyleID")
			End If
		End Set
	End Property

	Public Overridable Property BreakTableUsage() As Boolean
		Get
			Return _breakTableUsage
		End Get
		Set(ByVal value As Boolean)
			' Boolean.Equals compares the two values, so writing False over False raises
			' nothing.
			If (CObj(_breakTableUsage) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _breakTableUsage.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_breakTableUsage) IsNot Nothing)) Then
				_breakTableUsage = value
				_items = Nothing
				OnPropertyChanged("BreakTableUsage")
			End If
		End Set
	End Property

	Public Overridable Property IncludeInForecast() As Boolean
		Get
			Return _includeInForecast
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_includeInForecast) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _includeInForecast.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_includeInForecast) IsNot Nothing)) Then
				_includeInForecast = value
				_items = Nothing
				OnPropertyChanged("IncludeInForecast")
			End If
		End Set
	End Property

	Public Overridable Property NoOfCovers() As Double
		Get
			Return _noOfCovers
		End Get
		Set(ByVal value As Double)
			' A Double marked by Double.MinValue when missing. Writing Double.MinValue over
			' Double.MinValue raises nothing, while any real count over it raises NoOfCovers.
			If (CObj(_noOfCovers) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _noOfCovers.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_noOfCovers) IsNot Nothing)) Then
				_noOfCovers = value
				_items = Nothing
				OnPropertyChanged("NoOfCovers")
			End If
		End Set
	End Property

	Public Overridable Property BrandID() As Nullable(Of Integer)
		Get
			Return _brandID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			If (Not _brandID.HasValue AndAlso value.HasValue) OrElse (_brandID.HasValue AndAlso Not _brandID.Value.Equals(CObj(value))) Then
				_brandID = value
				_items = Nothing
				OnPropertyChanged("BrandID")
			End If
		End Set
	End Property

	Public Overridable Property BasketCategoryValueId() As Nullable(Of Integer)
		Get
			Return _basketCategoryValueId
		End Get
		Set(ByVal value As Nullable(Of Integer))
			If (Not _basketCategoryValueId.HasValue AndAlso value.HasValue) OrElse (_basketCategoryValueId.HasValue AndAlso Not _basketCategoryValueId.Value.Equals(CObj(value))) Then
				_basketCategoryValueId = value
				_items = Nothing
				OnPropertyChanged("BasketCategoryValueId")
			End If
		End Set
	End Property

	''' <summary>
	''' Either end of the sale window may be Nothing. No ordering between ValidForSaleFrom and
	''' ValidForSaleTo is checked in this class.
	''' </summary>
	Public Overridable Property ValidForSaleFrom() As Nullable(Of DateTime)
		Get
			Return _validForSaleFrom
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			' DateTime.Equals(Object) compares ticks only, so a Nullable that differs from the
			' held one only in Kind raises nothing and the old Kind stays stored.
			If (Not _validForSaleFrom.HasValue AndAlso value.HasValue) OrElse (_validForSaleFrom.HasValue AndAlso Not _validForSaleFrom.Value.Equals(CObj(value))) Then
				_validForSaleFrom = value
				_items = Nothing
				OnPropertyChanged("ValidForSaleFrom")
			End If
		End Set
	End Property

	Public Overridable Property ValidForSaleTo() As Nullable(Of DateTime)
		Get
			Return _validForSaleTo
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			If (Not _validForSaleTo.HasValue AndAlso value.HasValue) OrElse (_validForSaleTo.HasValue AndAlso Not _validForSaleTo.Value.Equals(CObj(value))) Then
				_validForSaleTo = value
				_items = Nothing
				OnPropertyChanged("ValidForSaleTo")
			End If
		End Set
	End Property

	Public Overridable Property OnlineName() As String
		Get
			Return _onlineName
		End Get
		Set(ByVal value As String)
			If (_onlineName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _onlineName.Equals(value)) OrElse (value Is Nothing AndAlso _onlineName IsNot Nothing)) Then
				_onlineName = value
				_items = Nothing
				OnPropertyChanged("OnlineName")
			End If
		End Set
	End Property

	Public Overridable Property OnlineDescription() As String
		Get
			Return _onlineDescription
		End Get
		Set(ByVal value As String)
			If (_onlineDescription Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _onlineDescription.Equals(value)) OrElse (value Is Nothing AndAlso _onlineDescription IsNot Nothing)) Then
				_onlineDescription = value
				_items = Nothing
				OnPropertyChanged("OnlineDescription")
			End If
		End Set
	End Property

	Public Overridable Property OnlineSummary() As String
		Get
			Return _onlineSummary
		End Get
		Set(ByVal value As String)
			If (_onlineSummary Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _onlineSummary.Equals(value)) OrElse (value Is Nothing AndAlso _onlineSummary IsNot Nothing)) Then
				_onlineSummary = value
				_items = Nothing
				OnPropertyChanged("OnlineSummary")
			End If
		End Set
	End Property

	Public Overridable Property PLStatus() As Nullable(Of Integer)
		Get
			Return _pLStatus
		End Get
		Set(ByVal value As Nullable(Of Integer))
			If (Not _pLStatus.HasValue AndAlso value.HasValue) OrElse (_pLStatus.HasValue AndAlso Not _pLStatus.Value.Equals(CObj(value))) Then
				_pLStatus = value
				_items = Nothing
				OnPropertyChanged("PLStatus")
			End If
		End Set
	End Property

	Public Overridable Property SeasonID() As Nullable(Of Integer)
		Get
			Return _seasonID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			If (Not _seasonID.HasValue AndAlso value.HasValue) OrElse (_seasonID.HasValue AndAlso Not _seasonID.Value.Equals(CObj(value))) Then
				_seasonID = value
				_items = Nothing
				OnPropertyChanged("SeasonID")
			End If
		End Set
	End Property

	Public Overridable Property Modifier() As Boolean
		Get
			Return _modifier
		End Get
		Set(ByVal value As Boolean)
			' New() and Empty both leave False here. Modifier raises only when a caller writes
			' True, or later writes False back over True.
			If (CObj(_modifier) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _modifier.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_modifier) IsNot Nothing)) Then
				_modifier = value
				_items = Nothing
				OnPropertyChanged("Modifier")
			End If
		End Set
	End Property

	Public Overridable Property VisibleInForecasting() As Boolean
		Get
			Return _visibleInForecasting
		End Get
		Set(ByVal value As Boolean)
			' A fresh object already holds True, so writing False is the only way to raise
			' VisibleInForecasting on it.
			If (CObj(_visibleInForecasting) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _visibleInForecasting.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_visibleInForecasting) IsNot Nothing)) Then
				_visibleInForecasting = value
				_items = Nothing
				OnPropertyChanged("VisibleInForecasting")
			End If
		End Set
	End Property

	Public Overridable Property RecipeImportHash() As String
		Get
			Return _recipeImportHash
		End Get
		Set(ByVal value As String)
			If (_recipeImportHash Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _recipeImportHash.Equals(value)) OrElse (value Is Nothing AndAlso _recipeImportHash IsNot Nothing)) Then
				_recipeImportHash = value
				_items = Nothing
				OnPropertyChanged("RecipeImportHash")
			End If
		End Set
	End Property

	''' <summary>
	''' Every field keeps its type default except _modifier (False) and _visibleInForecasting
	''' (True). This means SalesItemID is 0 here, not the Long.MinValue used by Empty and by the
	''' loaders when a value is missing.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Writes the fields directly, so no change is raised and the Items cache stays empty.
	''' Parameters follow the field declaration order. Many neighbouring parameters share a type
	''' (Long, Decimal, String, Nullable(Of Double)), so two swapped arguments still compile.
	''' </summary>
	Public Sub New(ByVal salesItemID As Long, ByVal itemCode As String, ByVal itemID As Long, ByVal description As String, ByVal description2 As String, ByVal groupID As Long, ByVal itemClassID As Nullable(Of Long), ByVal salesUnit As String, ByVal inventoryUnitCost As Decimal, ByVal salesUnitAmount As Double, ByVal salesUnitCost As Decimal, ByVal salesUnitPrice As Decimal, ByVal salesItemPackSizeID As Nullable(Of Long), ByVal performVarianceAnalysis As Integer, ByVal performPackSizeAnalysis As Integer, ByVal brand_Make As String, ByVal flavour_Model As String, ByVal itemSize As String, ByVal barcode As String, ByVal displayImage As Nullable(Of Integer), ByVal nI_HeartTick As Nullable(Of Integer), ByVal nI_Calories As Nullable(Of Double), ByVal nI_Protein As Nullable(Of Double), ByVal nI_Carbohydrates As Nullable(Of Double), ByVal nI_Energy As Nullable(Of Double), ByVal nI_Fat As Nullable(Of Double), ByVal nI_SaturatedFat As Nullable(Of Double), ByVal nI_DietryFibre As Nullable(Of Double), ByVal nI_Sodium As Nullable(Of Double), ByVal nI_Sugar As Nullable(Of Double), ByVal nI_Cholesterol As Nullable(Of Double), ByVal web_ListItem As Integer, ByVal web_DisplayImage As Integer, ByVal web_NutritionalInfo As Integer, ByVal type As String, ByVal inventoryLink As String, ByVal inventoryLinkID As Long, ByVal salesCategoryID As Long, ByVal packagingCost As Decimal, ByVal labourCost As Decimal, ByVal wastageCost As Decimal, ByVal baseCost As Decimal, ByVal incidenceCode As String, ByVal countsAsItem As Integer, ByVal costCenterCode As String, ByVal salesItemDeptID As Long, ByVal salesUnitPrice2 As Decimal, ByVal salesUnitPrice3 As Decimal, ByVal lastPriceChange As DateTime, ByVal lastPriceChangeUpdatedBy As String, ByVal salesItemGroup As String, ByVal salesItemTypeID As Nullable(Of Integer), ByVal salesItemStyleID As Nullable(Of Integer), ByVal breakTableUsage As Boolean, ByVal includeInForecast As Boolean, ByVal noOfCovers As Double, ByVal brandID As Nullable(Of Integer), ByVal basketCategoryValueId As Nullable(Of Integer), ByVal validForSaleFrom As Nullable(Of DateTime), ByVal validForSaleTo As Nullable(Of DateTime), ByVal onlineName As String, ByVal onlineDescription As String, ByVal onlineSummary As String, ByVal pLStatus As Nullable(Of Integer), ByVal seasonID As Nullable(Of Integer), ByVal modifier As Boolean, ByVal visibleInForecasting As Boolean, ByVal recipeImportHash As String)
		' The implicit base constructor and the field initializers run before this assignment. The
		' modifier and visibleInForecasting arguments therefore replace the False and True set by
		' those initializers.
		Me._salesItemID = salesItemID
		Me._itemCode = itemCode
		Me._itemID = itemID
		Me._description = description
		Me._description2 = description2
		Me._groupID = groupID
		Me._itemClassID = itemClassID
		Me._salesUnit = salesUnit
		Me._inventoryUnitCost = inventoryUnitCost
		Me._salesUnitAmount = salesUnitAmount
		Me._salesUnitCost = salesUnitCost
		Me._salesUnitPrice = salesUnitPrice
		Me._salesItemPackSizeID = salesItemPackSizeID
		Me._performVarianceAnalysis = performVarianceAnalysis
		Me._performPackSizeAnalysis = performPackSizeAnalysis
		Me._brand_Make = brand_Make
		Me._flavour_Model = flavour_Model
		Me._itemSize = itemSize
		Me._barcode = barcode
		Me._displayImage = displayImage
		Me._nI_HeartTick = nI_HeartTick
		Me._nI_Calories = nI_Calories
		Me._nI_Protein = nI_Protein
		Me._nI_Carbohydrates = nI_Carbohydrates
		Me._nI_Energy = nI_Energy
		Me._nI_Fat = nI_Fat
		Me._nI_SaturatedFat = nI_SaturatedFat
		Me._nI_DietryFibre = nI_DietryFibre
		Me._nI_Sodium = nI_Sodium
		Me._nI_Sugar = nI_Sugar
		Me._nI_Cholesterol = nI_Cholesterol
		Me._web_ListItem = web_ListItem
		Me._web_DisplayImage = web_DisplayImage
		Me._web_NutritionalInfo = web_NutritionalInfo
		Me._type = type
		Me._inventoryLink = inventoryLink
		Me._inventoryLinkID = inventoryLinkID
		Me._salesCategoryID = salesCategoryID
		Me._packagingCost = packagingCost
		Me._labourCost = labourCost
		Me._wastageCost = wastageCost
		Me._baseCost = baseCost
		Me._incidenceCode = incidenceCode
		Me._countsAsItem = countsAsItem
		Me._costCenterCode = costCenterCode
		Me._salesItemDeptID = salesItemDeptID
		Me._salesUnitPrice2 = salesUnitPrice2
		Me._salesUnitPrice3 = salesUnitPrice3
		' lastPriceChange is stored exactly as given, with no marker substituted. Passing the
		' DateTime default stores that default, not MxConstants.DATETIME_NULL.
		Me._lastPriceChange = lastPriceChange
		Me._lastPriceChangeUpdatedBy = lastPriceChangeUpdatedBy
		Me._salesItemGroup = salesItemGroup
		Me._salesItemTypeID = salesItemTypeID
		Me._salesItemStyleID = salesItemStyleID
		Me._breakTableUsage = breakTableUsage
		Me._includeInForecast = includeInForecast
		Me._noOfCovers = noOfCovers
		Me._brandID = brandID
		Me._basketCategoryValueId = basketCategoryValueId
		Me._validForSaleFrom = validForSaleFrom
		Me._validForSaleTo = validForSaleTo
		Me._onlineName = onlineName
		Me._onlineDescription = onlineDescription
		Me._onlineSummary = onlineSummary
		Me._pLStatus = pLStatus
		Me._seasonID = seasonID
		Me._modifier = modifier
		Me._visibleInForecasting = visibleInForecasting
		Me._recipeImportHash = recipeImportHash
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' A Me.New call must be the first statement in a Visual Basic constructor. Field
		' initializers then run once, inside the called two-argument constructor.
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Column names are the property names. The defaults passed (MinValue for numbers,
		' Nothing for strings and Nullables, False for flags except VisibleInForecasting)
		' match Empty except for strings, where Empty uses String.Empty. Fields are written
		' directly, so no change is raised and Items stays unbuilt.
		Me._salesItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
		Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
		Me._itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
		Me._description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		Me._description2 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Description2", Nothing)
		Me._groupID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "GroupID", Long.MinValue)
		' Nullable(Of Long) is the type argument and Nothing is passed as the fallback. In the
		' fallback case this field stays without a value, unlike ItemID, whose fallback is
		' Long.MinValue.
		Me._itemClassID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "ItemClassID", Nothing)
		Me._salesUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
		Me._inventoryUnitCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "InventoryUnitCost", Decimal.MinValue)
		' Double.MinValue is passed as the fallback for this Double, matching Empty. It differs
		' from the 0 that New() leaves in the same field.
		Me._salesUnitAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesUnitAmount", Double.MinValue)
		Me._salesUnitCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitCost", Decimal.MinValue)
		Me._salesUnitPrice = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice", Decimal.MinValue)
		Me._salesItemPackSizeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "SalesItemPackSizeID", Nothing)
		Me._performVarianceAnalysis = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "PerformVarianceAnalysis", Integer.MinValue)
		Me._performPackSizeAnalysis = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "PerformPackSizeAnalysis", Integer.MinValue)
		Me._brand_Make = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Brand_Make", Nothing)
		Me._flavour_Model = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Flavour_Model", Nothing)
		Me._itemSize = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemSize", Nothing)
		Me._barcode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Barcode", Nothing)
		Me._displayImage = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "DisplayImage", Nothing)
		Me._nI_HeartTick = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "NI_HeartTick", Nothing)
		Me._nI_Calories = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_Calories", Nothing)
		Me._nI_Protein = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_Protein", Nothing)
		Me._nI_Carbohydrates = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_Carbohydrates", Nothing)
		Me._nI_Energy = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_Energy", Nothing)
		Me._nI_Fat = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_Fat", Nothing)
		Me._nI_SaturatedFat = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_SaturatedFat", Nothing)
		Me._nI_DietryFibre = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_DietryFibre", Nothing)
		Me._nI_Sodium = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_Sodium", Nothing)
		Me._nI_Sugar = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_Sugar", Nothing)
		Me._nI_Cholesterol = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Double))(reader, "NI_Cholesterol", Nothing)
		Me._web_ListItem = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "Web_ListItem", Integer.MinValue)
		Me._web_DisplayImage = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "Web_DisplayImage", Integer.MinValue)
		Me._web_NutritionalInfo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "Web_NutritionalInfo", Integer.MinValue)
		Me._type = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
		Me._inventoryLink = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryLink", Nothing)
		Me._inventoryLinkID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "InventoryLinkID", Long.MinValue)
		Me._salesCategoryID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesCategoryID", Long.MinValue)
		Me._packagingCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PackagingCost", Decimal.MinValue)
		Me._labourCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "LabourCost", Decimal.MinValue)
		Me._wastageCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "WastageCost", Decimal.MinValue)
		Me._baseCost = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "BaseCost", Decimal.MinValue)
		Me._incidenceCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "IncidenceCode", Nothing)
		Me._countsAsItem = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "CountsAsItem", Integer.MinValue)
		Me._costCenterCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "CostCenterCode", Nothing)
		Me._salesItemDeptID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemDeptID", Long.MinValue)
		Me._salesUnitPrice2 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice2", Decimal.MinValue)
		Me._salesUnitPrice3 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice3", Decimal.MinValue)
		' Date and DateTime are the same type in Visual Basic. The marker here is the same one
		' Empty uses.
		Me._lastPriceChange = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Date)(reader, "LastPriceChange", MxConstants.DATETIME_NULL)
		Me._lastPriceChangeUpdatedBy = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "LastPriceChangeUpdatedBy", Nothing)
		Me._salesItemGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemGroup", Nothing)
		Me._salesItemTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "SalesItemTypeID", Nothing)
		Me._salesItemStyleID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "SalesItemStyleID", Nothing)
		' Every Boolean fallback in this constructor is False except VisibleInForecasting. A row
		' read through this path with no value for BreakTableUsage looks the same as one storing
		' False.
		Me._breakTableUsage = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "BreakTableUsage", False)
		Me._includeInForecast = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IncludeInForecast", False)
		Me._noOfCovers = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "NoOfCovers", Double.MinValue)
		Me._brandID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "BrandID", Nothing)
		Me._basketCategoryValueId = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "BasketCategoryValueId", Nothing)
		' Nothing is passed as the fallback for a Nullable(Of DateTime), so either end of the sale
		' window can be left without a value.
		Me._validForSaleFrom = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "ValidForSaleFrom", Nothing)
		Me._validForSaleTo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "ValidForSaleTo", Nothing)
		Me._onlineName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "OnlineName", Nothing)
		Me._onlineDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "OnlineDescription", Nothing)
		Me._onlineSummary = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "OnlineSummary", Nothing)
		Me._pLStatus = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "PLStatus", Nothing)
		Me._seasonID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "SeasonID", Nothing)
		Me._modifier = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Modifier", False)
		' VisibleInForecasting defaults to True here, in the dictionary constructor, in the
		' field initializer and in Empty. Every other Boolean defaults to False.
		Me._visibleInForecasting = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "VisibleInForecasting", True)
		Me._recipeImportHash = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "RecipeImportHash", Nothing)

		' With closeAfterRead True (what New(reader) passes), the reader is closed after this
		' one row, so no further rows can be read from it. Pass False when looping over rows.
		' If a read above throws, the constructor exits before this point and the reader stays
		' open for the caller to dispose.
		If (closeAfterRead) Then
			' Only Close is called on the IDataReader. Disposal of the reader and of anything
			' behind it stays with the caller. All reads above finish first, so closing cannot cut
			' a field read short.
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Builds the record from a dictionary keyed by the same names as Items. Strings default to
	''' String.Empty here but to Nothing in the reader constructor. As a result, an "Is Nothing"
	''' test on a string property gives different answers depending on which constructor built
	''' the object.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		' Dictionary(Of String, Object) implements the non-generic IDictionary, so the Items of
		' another SalesItem can be passed here. Its keys match the names read below one for one.
		Me._salesItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
		' Visual Basic's = operator treats Nothing and String.Empty as equal strings, but
		' String.Equals and the setters do not. This String.Empty fallback can therefore look
		' equal to a reader-built Nothing in one comparison and different in another.
		Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
		Me._itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
		Me._description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		Me._description2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description2", String.Empty)
		Me._groupID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "GroupID", Long.MinValue)
		' Nothing is passed as the fallback for a Nullable(Of Long), matching the reader
		' constructor and Empty for this field.
		Me._itemClassID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "ItemClassID", Nothing)
		Me._salesUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", String.Empty)
		Me._inventoryUnitCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InventoryUnitCost", Decimal.MinValue)
		Me._salesUnitAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesUnitAmount", Double.MinValue)
		Me._salesUnitCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitCost", Decimal.MinValue)
		Me._salesUnitPrice = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice", Decimal.MinValue)
		Me._salesItemPackSizeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "SalesItemPackSizeID", Nothing)
		Me._performVarianceAnalysis = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformVarianceAnalysis", Integer.MinValue)
		Me._performPackSizeAnalysis = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformPackSizeAnalysis", Integer.MinValue)
		Me._brand_Make = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Brand_Make", String.Empty)
		Me._flavour_Model = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Flavour_Model", String.Empty)
		Me._itemSize = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSize", String.Empty)
		Me._barcode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Barcode", String.Empty)
		Me._displayImage = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "DisplayImage", Nothing)
		Me._nI_HeartTick = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "NI_HeartTick", Nothing)
		Me._nI_Calories = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Calories", Nothing)
		Me._nI_Protein = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Protein", Nothing)
		Me._nI_Carbohydrates = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Carbohydrates", Nothing)
		Me._nI_Energy = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Energy", Nothing)
		Me._nI_Fat = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Fat", Nothing)
		Me._nI_SaturatedFat = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_SaturatedFat", Nothing)
		Me._nI_DietryFibre = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_DietryFibre", Nothing)
		Me._nI_Sodium = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Sodium", Nothing)
		Me._nI_Sugar = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Sugar", Nothing)
		Me._nI_Cholesterol = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Double))(dictionary, "NI_Cholesterol", Nothing)
		Me._web_ListItem = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Web_ListItem", Integer.MinValue)
		Me._web_DisplayImage = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Web_DisplayImage", Integer.MinValue)
		Me._web_NutritionalInfo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Web_NutritionalInfo", Integer.MinValue)
		Me._type = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
		Me._inventoryLink = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryLink", String.Empty)
		Me._inventoryLinkID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "InventoryLinkID", Long.MinValue)
		Me._salesCategoryID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesCategoryID", Long.MinValue)
		Me._packagingCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PackagingCost", Decimal.MinValue)
		Me._labourCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "LabourCost", Decimal.MinValue)
		Me._wastageCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "WastageCost", Decimal.MinValue)
		Me._baseCost = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "BaseCost", Decimal.MinValue)
		Me._incidenceCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "IncidenceCode", String.Empty)
		Me._countsAsItem = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CountsAsItem", Integer.MinValue)
		Me._costCenterCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CostCenterCode", String.Empty)
		Me._salesItemDeptID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemDeptID", Long.MinValue)
		Me._salesUnitPrice2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice2", Decimal.MinValue)
		Me._salesUnitPrice3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice3", Decimal.MinValue)
		' The same date marker as the reader constructor and Empty. The value of
		' MxConstants.DATETIME_NULL is not fixed in this class.
		Me._lastPriceChange = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "LastPriceChange", MxConstants.DATETIME_NULL)
		Me._lastPriceChangeUpdatedBy = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastPriceChangeUpdatedBy", String.Empty)
		Me._salesItemGroup = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemGroup", String.Empty)
		Me._salesItemTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "SalesItemTypeID", Nothing)
		Me._salesItemStyleID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "SalesItemStyleID", Nothing)
		Me._breakTableUsage = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "BreakTableUsage", False)
		Me._includeInForecast = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IncludeInForecast", False)
		Me._noOfCovers = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "NoOfCovers", Double.MinValue)
		Me._brandID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "BrandID", Nothing)
		Me._basketCategoryValueId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "BasketCategoryValueId", Nothing)
		Me._validForSaleFrom = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "ValidForSaleFrom", Nothing)
		Me._validForSaleTo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "ValidForSaleTo", Nothing)
		Me._onlineName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OnlineName", String.Empty)
		Me._onlineDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OnlineDescription", String.Empty)
		Me._onlineSummary = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OnlineSummary", String.Empty)
		Me._pLStatus = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "PLStatus", Nothing)
		Me._seasonID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "SeasonID", Nothing)
		Me._modifier = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Modifier", False)
		' True is the fallback here too, so a dictionary missing the key yields a visible record.
		' This matches the reader constructor and Empty.
		Me._visibleInForecasting = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "VisibleInForecasting", True)
		' The last of the 68 reads, in the same order as the fields and the Items keys.
		Me._recipeImportHash = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RecipeImportHash", String.Empty)
	End Sub

	''' <summary>
	''' XmlIgnore keeps the dictionary out of XML output; XmlSerializer cannot serialize a
	''' Dictionary. The values are reachable through the individual properties anyway.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Built on the first read after construction, or after any setter has cleared it.
			' Value-type fields are boxed into the dictionary as copies of their current
			' values.
			If (Me._items Is Nothing) Then
				' The dictionary uses the default string comparer, which is ordinal and
				' case-sensitive. Items("SalesItemID") finds the entry, while Items("salesitemid")
				' throws KeyNotFoundException.
				Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
				' Keys are the property names and the column names used by the loaders.
				' Dictionary.Add throws ArgumentException on a repeated key, so each name may
				' appear only once. There are 68 entries, one per field declared above _empty.
				Me._items.Add("SalesItemID", Me._salesItemID)
				' Strings are stored by reference. Since they are immutable, the entry keeps the
				' text held at build time even if ItemCode is later set, and that setter also
				' clears this cache.
				Me._items.Add("ItemCode", Me._itemCode)
				Me._items.Add("ItemID", Me._itemID)
				Me._items.Add("Description", Me._description)
				Me._items.Add("Description2", Me._description2)
				Me._items.Add("GroupID", Me._groupID)
				' An empty Nullable boxes to Nothing, so this entry is either Nothing or a
				' plain boxed Long, never a Nullable. The same holds for every Nullable entry
				' below.
				Me._items.Add("ItemClassID", Me._itemClassID)
				Me._items.Add("SalesUnit", Me._salesUnit)
				' The entry is a boxed Decimal. CDec reads it back, DirectCast(…, Decimal) works,
				' and DirectCast(…, Double) throws InvalidCastException.
				Me._items.Add("InventoryUnitCost", Me._inventoryUnitCost)
				' A boxed Double, unlike the Decimal entries around it. Reading it with DirectCast
				' needs Double, not Decimal.
				Me._items.Add("SalesUnitAmount", Me._salesUnitAmount)
				Me._items.Add("SalesUnitCost", Me._salesUnitCost)
				Me._items.Add("SalesUnitPrice", Me._salesUnitPrice)
				Me._items.Add("SalesItemPackSizeID", Me._salesItemPackSizeID)
				' A boxed Integer. A missing value from Empty or the loaders shows as
				' Integer.MinValue, never Nothing, unlike the Nullable entries.
				Me._items.Add("PerformVarianceAnalysis", Me._performVarianceAnalysis)
				Me._items.Add("PerformPackSizeAnalysis", Me._performPackSizeAnalysis)
				Me._items.Add("Brand_Make", Me._brand_Make)
				Me._items.Add("Flavour_Model", Me._flavour_Model)
				Me._items.Add("ItemSize", Me._itemSize)
				Me._items.Add("Barcode", Me._barcode)
				Me._items.Add("DisplayImage", Me._displayImage)
				Me._items.Add("NI_HeartTick", Me._nI_HeartTick)
				Me._items.Add("NI_Calories", Me._nI_Calories)
				Me._items.Add("NI_Protein", Me._nI_Protein)
				Me._items.Add("NI_Carbohydrates", Me._nI_Carbohydrates)
				Me._items.Add("NI_Energy", Me._nI_Energy)
				Me._items.Add("NI_Fat", Me._nI_Fat)
				Me._items.Add("NI_SaturatedFat", Me._nI_SaturatedFat)
				Me._items.Add("NI_DietryFibre", Me._nI_DietryFibre)
				Me._items.Add("NI_Sodium", Me._nI_Sodium)
				Me._items.Add("NI_Sugar", Me._nI_Sugar)
				Me._items.Add("NI_Cholesterol", Me._nI_Cholesterol)
				Me._items.Add("Web_ListItem", Me._web_ListItem)
				Me._items.Add("Web_DisplayImage", Me._web_DisplayImage)
				Me._items.Add("Web_NutritionalInfo", Me._web_NutritionalInfo)
				' The key is the string "Type", the name of the String property, not anything of
				' System.Type.
				Me._items.Add("Type", Me._type)
				Me._items.Add("InventoryLink", Me._inventoryLink)
				Me._items.Add("InventoryLinkID", Me._inventoryLinkID)
				Me._items.Add("SalesCategoryID", Me._salesCategoryID)
				Me._items.Add("PackagingCost", Me._packagingCost)
				Me._items.Add("LabourCost", Me._labourCost)
				Me._items.Add("WastageCost", Me._wastageCost)
				Me._items.Add("BaseCost", Me._baseCost)
				Me._items.Add("IncidenceCode", Me._incidenceCode)
				Me._items.Add("CountsAsItem", Me._countsAsItem)
				Me._items.Add("CostCenterCode", Me._costCenterCode)
				Me._items.Add("SalesItemDeptID", Me._salesItemDeptID)
				Me._items.Add("SalesUnitPrice2", Me._salesUnitPrice2)
				Me._items.Add("SalesUnitPrice3", Me._salesUnitPrice3)
				' A boxed DateTime, never Nothing, because the field is not Nullable. A missing
				' date shows as the MxConstants.DATETIME_NULL marker.
				Me._items.Add("LastPriceChange", Me._lastPriceChange)
				Me._items.Add("LastPriceChangeUpdatedBy", Me._lastPriceChangeUpdatedBy)
				Me._items.Add("SalesItemGroup", Me._salesItemGroup)
				Me._items.Add("SalesItemTypeID", Me._salesItemTypeID)
				Me._items.Add("SalesItemStyleID", Me._salesItemStyleID)
				' A boxed Boolean. A missing value cannot be told apart from False here, since the
				' field has no empty state.
				Me._items.Add("BreakTableUsage", Me._breakTableUsage)
				Me._items.Add("IncludeInForecast", Me._includeInForecast)
				Me._items.Add("NoOfCovers", Me._noOfCovers)
				Me._items.Add("BrandID", Me._brandID)
				Me._items.Add("BasketCategoryValueId", Me._basketCategoryValueId)
				' Either Nothing or a boxed DateTime, in contrast to LastPriceChange, which is
				' always a DateTime.
				Me._items.Add("ValidForSaleFrom", Me._validForSaleFrom)
				Me._items.Add("ValidForSaleTo", Me._validForSaleTo)
				Me._items.Add("OnlineName", Me._onlineName)
				Me._items.Add("OnlineDescription", Me._onlineDescription)
				Me._items.Add("OnlineSummary", Me._onlineSummary)
				Me._items.Add("PLStatus", Me._pLStatus)
				Me._items.Add("SeasonID", Me._seasonID)
				Me._items.Add("Modifier", Me._modifier)
				Me._items.Add("VisibleInForecasting", Me._visibleInForecasting)
				' The 68th entry. The Add calls follow the same order as the fields, the loaders
				' and PropertyInformation.
				Me._items.Add("RecipeImportHash", Me._recipeImportHash)
			End If

			' Returns the cached dictionary itself, not a copy. A caller that edits it changes
			' what other callers of Items read until the next setter clears the cache. Such
			' edits never reach the fields or the properties.
			Return Me._items
		End Get
	End Property

	''' <summary>
	''' Shared default instance, created on first access and then returned on every call.
	''' Because it is the same object each time, a property set on it is seen by every later
	''' caller of Empty.
	''' </summary>
	Public Shared ReadOnly Property Empty() As SalesItem
		Get
			' _empty is Nothing only before the first call. After that this branch is skipped and
			' the setters below never run again, even if a caller has since changed a property on
			' the shared instance.
			If (SalesItem._empty Is Nothing) Then
				' Every value below goes through its setter, so each one that differs from
				' what New left behind raises OnPropertyChanged on the new instance. For
				' example, SalesItemID going from 0 to Long.MinValue raises a change.
				' ItemClassID going from Nothing to Nothing does not, and neither do Modifier
				' (False to False) or VisibleInForecasting (True to True).
				SalesItem._empty = New SalesItem
				' Assigning through the With block sets the properties of the shared instance
				' itself, not of a copy.
				With SalesItem._empty
					' These values repeat the defaults used by the dictionary constructor:
					' MinValue for numbers, String.Empty for strings, Nothing for Nullables,
					' and False for flags except VisibleInForecasting. Keep the two lists in
					' step so that a loaded record with no data compares like Empty.
					.SalesItemID = Long.MinValue
					' This raises ItemCode, since Nothing to String.Empty is a change. Afterwards
					' Empty.ItemCode is String.Empty while New SalesItem().ItemCode is Nothing.
					.ItemCode = String.Empty
					.ItemID = Long.MinValue
					.Description = String.Empty
					.Description2 = String.Empty
					.GroupID = Long.MinValue
					.ItemClassID = Nothing
					.SalesUnit = String.Empty
					' Decimal.MinValue marks a cost with no value. Arithmetic on it can throw:
					' Decimal.MinValue + Decimal.MinValue raises OverflowException, so summing
					' PackagingCost, LabourCost and WastageCost on Empty fails. Test for the
					' marker before doing any sums.
					.InventoryUnitCost = Decimal.MinValue
					' Double.MinValue marks an amount with no value. Unlike Decimal, Double
					' arithmetic on it does not throw: Double.MinValue * 2 gives negative
					' infinity, which then spreads silently through later sums.
					.SalesUnitAmount = Double.MinValue
					.SalesUnitCost = Decimal.MinValue
					' Decimal.MinValue is lower than any real price. Sorting records by
					' SalesUnitPrice in ascending order therefore puts those carrying this marker
					' first.
					.SalesUnitPrice = Decimal.MinValue
					.SalesItemPackSizeID = Nothing
					' Integer.MinValue replaces the 0 that New() left, so this raises
					' PerformVarianceAnalysis, as do the other Integer fields here.
					.PerformVarianceAnalysis = Integer.MinValue
					.PerformPackSizeAnalysis = Integer.MinValue
					.Brand_Make = String.Empty
					.Flavour_Model = String.Empty
					.ItemSize = String.Empty
					.Barcode = String.Empty
					.DisplayImage = Nothing
					.NI_HeartTick = Nothing
					.NI_Calories = Nothing
					.NI_Protein = Nothing
					.NI_Carbohydrates = Nothing
					.NI_Energy = Nothing
					.NI_Fat = Nothing
					.NI_SaturatedFat = Nothing
					.NI_DietryFibre = Nothing
					.NI_Sodium = Nothing
					.NI_Sugar = Nothing
					.NI_Cholesterol = Nothing
					.Web_ListItem = Integer.MinValue
					.Web_DisplayImage = Integer.MinValue
					.Web_NutritionalInfo = Integer.MinValue
					.Type = String.Empty
					.InventoryLink = String.Empty
					' Long.MinValue, like every Long ID on Empty. A lookup by InventoryLinkID on
					' Empty gets that number, not 0.
					.InventoryLinkID = Long.MinValue
					.SalesCategoryID = Long.MinValue
					.PackagingCost = Decimal.MinValue
					.LabourCost = Decimal.MinValue
					.WastageCost = Decimal.MinValue
					.BaseCost = Decimal.MinValue
					.IncidenceCode = String.Empty
					.CountsAsItem = Integer.MinValue
					.CostCenterCode = String.Empty
					.SalesItemDeptID = Long.MinValue
					.SalesUnitPrice2 = Decimal.MinValue
					.SalesUnitPrice3 = Decimal.MinValue
					' Whether this raises a change depends on whether MxConstants.DATETIME_NULL
					' equals the default DateTime that New leaves in the field.
					.LastPriceChange = MxConstants.DATETIME_NULL
					.LastPriceChangeUpdatedBy = String.Empty
					.SalesItemGroup = String.Empty
					.SalesItemTypeID = Nothing
					.SalesItemStyleID = Nothing
					.BreakTableUsage = False
					.IncludeInForecast = False
					' Uses the same Double marker as SalesUnitAmount, so the overflow note for
					' Decimal costs does not apply here: arithmetic gives infinity instead of
					' throwing.
					.NoOfCovers = Double.MinValue
					.BrandID = Nothing
					.BasketCategoryValueId = Nothing
					.ValidForSaleFrom = Nothing
					.ValidForSaleTo = Nothing
					.OnlineName = String.Empty
					.OnlineDescription = String.Empty
					.OnlineSummary = String.Empty
					.PLStatus = Nothing
					.SeasonID = Nothing
					.Modifier = False
					' True, matching the field initializer and both loaders.
					.VisibleInForecasting = True
					' The last string set to String.Empty. After this With block every String
					' property of Empty is String.Empty rather than Nothing.
					.RecipeImportHash = String.Empty
				End With
			End If
			' Every call returns this same reference, so Object.ReferenceEquals(SalesItem.Empty,
			' SalesItem.Empty) is True.
			Return SalesItem._empty
		End Get
	End Property

	''' <summary>
	''' Lists the properties in the same order as Items and the loaders, as a new collection on
	''' each call. Type.GetProperty returns Nothing for a name with no public property, so a
	''' renamed property adds Nothing here rather than failing.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		' A new collection is built on every call, so a caller may add to or remove from the
		' result without affecting what later calls return.
		Dim retVal As New PropertyInfoCollection
		' t is SalesItem itself, not the runtime type, so properties added by a subclass are
		' never listed.
		Dim t As System.Type = GetType(SalesItem)
		' GetProperty with only a name searches public instance and Shared properties of SalesItem
		' and its base classes.
		retVal.Add(t.GetProperty("SalesItemID"))
		retVal.Add(t.GetProperty("ItemCode"))
		retVal.Add(t.GetProperty("ItemID"))
		retVal.Add(t.GetProperty("Description"))
		retVal.Add(t.GetProperty("Description2"))
		retVal.Add(t.GetProperty("GroupID"))
		retVal.Add(t.GetProperty("ItemClassID"))
		retVal.Add(t.GetProperty("SalesUnit"))
		retVal.Add(t.GetProperty("InventoryUnitCost"))
		retVal.Add(t.GetProperty("SalesUnitAmount"))
		retVal.Add(t.GetProperty("SalesUnitCost"))
		retVal.Add(t.GetProperty("SalesUnitPrice"))
		retVal.Add(t.GetProperty("SalesItemPackSizeID"))
		retVal.Add(t.GetProperty("PerformVarianceAnalysis"))
		retVal.Add(t.GetProperty("PerformPackSizeAnalysis"))
		retVal.Add(t.GetProperty("Brand_Make"))
		retVal.Add(t.GetProperty("Flavour_Model"))
		retVal.Add(t.GetProperty("ItemSize"))
		retVal.Add(t.GetProperty("Barcode"))
		retVal.Add(t.GetProperty("DisplayImage"))
		retVal.Add(t.GetProperty("NI_HeartTick"))
		retVal.Add(t.GetProperty("NI_Calories"))
		retVal.Add(t.GetProperty("NI_Protein"))
		retVal.Add(t.GetProperty("NI_Carbohydrates"))
		retVal.Add(t.GetProperty("NI_Energy"))
		retVal.Add(t.GetProperty("NI_Fat"))
		retVal.Add(t.GetProperty("NI_SaturatedFat"))
		retVal.Add(t.GetProperty("NI_DietryFibre"))
		retVal.Add(t.GetProperty("NI_Sodium"))
		retVal.Add(t.GetProperty("NI_Sugar"))
		retVal.Add(t.GetProperty("NI_Cholesterol"))
		retVal.Add(t.GetProperty("Web_ListItem"))
		retVal.Add(t.GetProperty("Web_DisplayImage"))
		retVal.Add(t.GetProperty("Web_NutritionalInfo"))
		' Returns the PropertyInfo of the String property named Type. Its PropertyType is String.
		retVal.Add(t.GetProperty("Type"))
		retVal.Add(t.GetProperty("InventoryLink"))
		retVal.Add(t.GetProperty("InventoryLinkID"))
		retVal.Add(t.GetProperty("SalesCategoryID"))
		retVal.Add(t.GetProperty("PackagingCost"))
		retVal.Add(t.GetProperty("LabourCost"))
		retVal.Add(t.GetProperty("WastageCost"))
		retVal.Add(t.GetProperty("BaseCost"))
		retVal.Add(t.GetProperty("IncidenceCode"))
		retVal.Add(t.GetProperty("CountsAsItem"))
		retVal.Add(t.GetProperty("CostCenterCode"))
		retVal.Add(t.GetProperty("SalesItemDeptID"))
		retVal.Add(t.GetProperty("SalesUnitPrice2"))
		retVal.Add(t.GetProperty("SalesUnitPrice3"))
		retVal.Add(t.GetProperty("LastPriceChange"))
		retVal.Add(t.GetProperty("LastPriceChangeUpdatedBy"))
		retVal.Add(t.GetProperty("SalesItemGroup"))
		retVal.Add(t.GetProperty("SalesItemTypeID"))
		retVal.Add(t.GetProperty("SalesItemStyleID"))
		retVal.Add(t.GetProperty("BreakTableUsage"))
		retVal.Add(t.GetProperty("IncludeInForecast"))
		retVal.Add(t.GetProperty("NoOfCovers"))
		retVal.Add(t.GetProperty("BrandID"))
		retVal.Add(t.GetProperty("BasketCategoryValueId"))
		retVal.Add(t.GetProperty("ValidForSaleFrom"))
		retVal.Add(t.GetProperty("ValidForSaleTo"))
		retVal.Add(t.GetProperty("OnlineName"))
		retVal.Add(t.GetProperty("OnlineDescription"))
		retVal.Add(t.GetProperty("OnlineSummary"))
		retVal.Add(t.GetProperty("PLStatus"))
		retVal.Add(t.GetProperty("SeasonID"))
		retVal.Add(t.GetProperty("Modifier"))
		retVal.Add(t.GetProperty("VisibleInForecasting"))
		' The 68th entry, the same count and order as the Items keys. A property added to the
		' class but not listed here is missing from this collection.
		retVal.Add(t.GetProperty("RecipeImportHash"))
		Return retVal
	End Function

	''' <summary>
	''' Returns exactly the same list as PropertyInformation; the reader loads every property in
	''' that list.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Calls PropertyInformation, so it too returns a new collection. Changing one returned
		' collection does not affect the other.
		Return PropertyInformation()
	End Function

	''' <summary>
	''' Equals SalesItemID: Long.MinValue for Empty and for rows loaded without that column, and
	''' 0 for an object made with New().
	''' </summary>
	Public Overridable ReadOnly Property Key() As Long
		Get
			' Reads through the Overridable SalesItemID property rather than the field. A subclass
			' that overrides SalesItemID therefore changes Key as well.
			Return Me.SalesItemID
		End Get
	End Property
End Class
