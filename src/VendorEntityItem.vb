Imports System.Collections.Generic
Imports System.Collections
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports RENVATEC.Utilities

''' <summary>
''' Entity for one supplier's terms on one item at one site. Numeric fields use their type's
''' MinValue to mean "not set", dates and BillingVendorID use Nothing, and the Update* flags are
''' carried alongside the values they name.
''' </summary>
<Serializable()> Public Class VendorEntityItem
Inherits EntityBase
#Region "Members"
	''' <summary>
	''' Unlike the fields below it, this one has no DebuggerBrowsable attribute, so the debugger
	''' lists it directly. It holds whatever list reference a caller assigns, and it stays Nothing
	''' until then.
	''' </summary>
	Private _entityIds As List(Of Long)
	''' <summary>
	''' DebuggerBrowsableState.Never hides each attributed backing field from debugger variable
	''' windows, so a watch on an instance shows the public properties once instead of every value
	''' twice. Adding a field means editing its property, the constructors, Items, Empty and the
	''' property lists by hand, because none of them loops over the fields.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorEntityItemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
	''' <summary>
	''' Decimal.MinValue, not zero, is what both data constructors and Empty use for "not set". A
	''' real price of 0 therefore stays distinguishable from a price that was never loaded.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchasePrice As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _standardOrderQty As Double
	''' <summary>
	''' Held as an Integer rather than a Boolean, so it can also carry Integer.MinValue
	''' (-2147483648) when no value is read. A caller test such as value &lt;&gt; 0 counts that
	''' sentinel as set.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _includeInStandardOrder As Integer
	''' <summary>
	''' This is an Integer value. Its Boolean companion is _updateUpdateWithLastPurchasePrice,
	''' declared further down, and the two are stored and compared separately.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateWithLastPurchasePrice As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorDescription As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderRatio As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performStockCount As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _restrictedOrder As Boolean
	''' <summary>
	''' The id and the display name in _stockCountUnit2Name are separate fields. Setting one never
	''' touches the other, and nothing in this class keeps them in step.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountUnit2ID As Short
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountUnit2Name As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minOrderQty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxOrderQty As Double
	''' <summary>
	''' The three dates and _billingVendorID are Nullable, so "not set" here means no value rather
	''' than a MinValue sentinel as for the other numeric fields.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _introductionDate As Nullable(Of DateTime)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDate As Nullable(Of DateTime)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastPurchaseDate As Nullable(Of DateTime)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _billingVendorID As Nullable(Of Long)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _billingVendorCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDateOverrideEnabled As Boolean
	''' <summary>
	''' This is a Short, not a Boolean. Its unset value from the data constructors and Empty is
	''' Short.MinValue (-32768), while New() leaves it at 0.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDateOverridden As Short
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Long
	''' <summary>
	''' The Update* flags start False. Only the setters, the full-argument constructor, the
	''' dictionary constructor and the copy constructor change them. The reader constructor never
	''' touches them.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorCode As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateVendorDescription As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updatePurchasePrice As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateUpdateWithLastPurchasePrice As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updatePurchaseUnit As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updatePerformStockCount As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateRestrictedOrder As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateStockCountUnit2ID As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateOrderRatio As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateMinMaxOrderQty As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateIntroductionDate As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateDiscontinueDate As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateBillingVendor As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateDiscontinueDateOverrideEnabled As Boolean
	''' <summary>
	''' These five carry an explicit = False initializer, which is the Boolean default anyway. They
	''' start out exactly like the flags above that have no initializer.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemPurchaseUnit As Boolean = False
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemStockTakeInner As Boolean = False
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemStockTakeInner4 As Boolean = False
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateEntityItemPerformStockCount As Boolean = False
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _updateDiscontinueDateOverridden As Boolean = False
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemDescription As String
	''' <summary>
	''' A Byte ranges from 0 to 255, and its MinValue is 0. For this field, therefore, the "not set"
	''' fallback and a real zero look the same.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _multiOrder As Byte
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _editVendor As Boolean
	''' <summary>
	''' This is stored as given. Nothing here computes it from OrderRatio or from any other field.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sumRatio As Double
	''' <summary>
	''' Lazily built snapshot of field values keyed by property name. Nothing means Items must
	''' rebuild it on the next read.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' EntityIds raises no change event and is left out of Items, PropertyInformation and every
	''' constructor, so only callers ever set it.
	''' </summary>
	Public Overridable Property EntityIds() As List(Of Long)
		Get
			' Returns the stored reference itself, so items a caller adds to or removes from the
			' returned list change this instance's list too.
			Return _entityIds
		End Get
		Set(ByVal value As List(Of Long))
			' Keeps the caller's list reference without copying it. Nothing is accepted and is
			' then returned by the getter.
			_entityIds = value
		End Set
	End Property


	''' <summary>
	''' This is a second view of _discontinueDate with the same DateTime? type as DiscontinueDate.
	''' It is absent from Items, both PropertyInformation lists and every constructor, so data built
	''' from those only ever sees DiscontinueDate.
	''' </summary>
	Public Overridable Property DiscontinueDateNullable() As DateTime?
		Get
			Return Me._discontinueDate
		End Get
		Set(ByVal value As DateTime?)
			' Shares _discontinueDate with DiscontinueDate and raises "DiscontinueDate", so
			' bindings on that name see changes made through either property. It fires for null to
			' a date, for a different date, and for a date to null. Null to null and equal dates
			' do nothing.
			If (Not Me._discontinueDate.HasValue AndAlso value.HasValue) OrElse (Me._discontinueDate.HasValue AndAlso (Me._discontinueDate.Value <> value OrElse Not value.HasValue)) Then
				Me._discontinueDate = value
				' The snapshot is dropped before the event is raised, so a handler that reads
				' Items during the "DiscontinueDate" notification gets a rebuilt dictionary
				' holding the new date.
				Me._items = Nothing
				OnPropertyChanged("DiscontinueDate")
			End If
		End Set
	End Property

	''' <summary>
	''' With description "Fresh Produce" and code "FP-01" this gives "Fresh Produce : FP-01". With
	''' both Nothing it gives " : ", because String.Format writes Nothing as an empty string. It
	''' raises no change event of its own when either part changes.
	''' </summary>
	Public Overridable ReadOnly Property VendorDescAndCode() As String
		Get
			Return String.Format("{0} : {1}", Me.VendorDescription, Me.VendorCode)
		End Get
	End Property

	''' <summary>
	''' Both data constructors fall back to Long.MinValue here, and Empty sets it too. That value,
	''' not 0, marks an id that was never loaded, while an instance made with New() still reads 0.
	''' </summary>
	Public Overridable Property VendorEntityItemID() As Long
		Get
			Return Me._vendorEntityItemID
		End Get
		Set(ByVal value As Long)
			' Boxing a Long never yields Nothing, so this condition reduces to Not
			' _vendorEntityItemID.Equals(value). The event fires and the snapshot is dropped only
			' when the number actually changes, and every value-type setter below follows the same
			' pattern.
			If (CObj(Me._vendorEntityItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._vendorEntityItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._vendorEntityItemID) IsNot Nothing)) Then
				Me._vendorEntityItemID = value
				' Clearing _items forces the next read of Items to rebuild from the current
				' fields. Items does not rebuild any other way.
				Me._items = Nothing
				' Raised only after the field and the cache have both been updated. A handler that
				' reads this property or Items during the event already sees the new value.
				OnPropertyChanged("VendorEntityItemID")
			End If
		End Set
	End Property

	Public Overridable Property VendorID() As Long
		Get
			Return Me._vendorID
		End Get
		Set(ByVal value As Long)
			' Any Long passes, including Long.MinValue. Assigning Long.MinValue here puts the
			' field back to the sentinel that Empty and the data constructors use, and it raises
			' the event like any other change.
			If (CObj(Me._vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._vendorID) IsNot Nothing)) Then
				Me._vendorID = value
				Me._items = Nothing
				OnPropertyChanged("VendorID")
			End If
		End Set
	End Property

	''' <summary>
	''' Holds a single id and is independent of EntityIds. Neither property updates the other, and
	''' only this one appears in Items and the property lists.
	''' </summary>
	Public Overridable Property EntityID() As Long
		Get
			Return Me._entityID
		End Get
		Set(ByVal value As Long)
			If (CObj(Me._entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._entityID) IsNot Nothing)) Then
				Me._entityID = value
				Me._items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	''' <summary>
	''' ItemCode and ItemDescription are stored separately, so they keep their old text when this id
	''' changes.
	''' </summary>
	Public Overridable Property ItemID() As Long
		Get
			Return Me._itemID
		End Get
		Set(ByVal value As Long)
			If (CObj(Me._itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing)) Then
				Me._itemID = value
				Me._items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	Public Overridable Property PurchasePrice() As Decimal
		Get
			Return Me._purchasePrice
		End Get
		Set(ByVal value As Decimal)
			' Decimal.Equals compares numeric value, so 1.0 to 1.00 raises nothing even though the
			' scale differs.
			If (CObj(Me._purchasePrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._purchasePrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._purchasePrice) IsNot Nothing)) Then
				' The decimal is stored with the scale the caller gave. After 1.0 is replaced by
				' 2.50, the getter returns 2.50, including its two decimal places.
				Me._purchasePrice = value
				Me._items = Nothing
				OnPropertyChanged("PurchasePrice")
			End If
		End Set
	End Property

	Public Overridable Property StandardOrderQty() As Double
		Get
			' The unset fallback is Double.MinValue, about -1.8E308. Any arithmetic on an unloaded
			' quantity works with that huge negative number, not with zero.
			Return Me._standardOrderQty
		End Get
		Set(ByVal value As Double)
			' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so neither of
			' those assignments raises an event.
			If (CObj(Me._standardOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._standardOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._standardOrderQty) IsNot Nothing)) Then
				Me._standardOrderQty = value
				Me._items = Nothing
				OnPropertyChanged("StandardOrderQty")
			End If
		End Set
	End Property

	Public Overridable Property IncludeInStandardOrder() As Integer
		Get
			Return Me._includeInStandardOrder
		End Get
		Set(ByVal value As Integer)
			' The Integer is boxed and compared with Equals. For example, going from 1 to
			' Integer.MinValue counts as a change and fires, while 1 to 1 does nothing.
			If (CObj(Me._includeInStandardOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._includeInStandardOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._includeInStandardOrder) IsNot Nothing)) Then
				Me._includeInStandardOrder = value
				Me._items = Nothing
				OnPropertyChanged("IncludeInStandardOrder")
			End If
		End Set
	End Property

	''' <summary>
	''' This is the Integer value. The Boolean UpdateUpdateWithLastPurchasePrice travels beside it,
	''' and setting either one leaves the other unchanged.
	''' </summary>
	Public Overridable Property UpdateWithLastPurchasePrice() As Integer
		Get
			Return Me._updateWithLastPurchasePrice
		End Get
		Set(ByVal value As Integer)
			If (CObj(Me._updateWithLastPurchasePrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateWithLastPurchasePrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateWithLastPurchasePrice) IsNot Nothing)) Then
				Me._updateWithLastPurchasePrice = value
				Me._items = Nothing
				OnPropertyChanged("UpdateWithLastPurchasePrice")
			End If
		End Set
	End Property

	''' <summary>
	''' Two flags sit beside this value, UpdatePurchaseUnit and UpdateEntityItemPurchaseUnit.
	''' Assigning a unit changes neither of them.
	''' </summary>
	Public Overridable Property PurchaseUnit() As String
		Get
			Return Me._purchaseUnit
		End Get
		Set(ByVal value As String)
			' When the field is Nothing the first test already succeeds, so Equals is never called
			' on a Nothing field. The comparison is ordinal and case-sensitive, so "kg" to "KG"
			' counts as a change, and String.Empty and Nothing are treated as different values.
			If (Me._purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not Me._purchaseUnit.Equals(value)) OrElse (value Is Nothing AndAlso Me._purchaseUnit IsNot Nothing)) Then
				Me._purchaseUnit = value
				Me._items = Nothing
				OnPropertyChanged("PurchaseUnit")
			End If
		End Set
	End Property

	Public Overridable Property VendorCode() As String
		Get
			Return Me._vendorCode
		End Get
		Set(ByVal value As String)
			' This uses the same null-aware ordinal test as PurchaseUnit. Moving from the reader
			' fallback Nothing to the dictionary fallback "" meets the first clause, so it fires
			' "VendorCode" even though both mean no code.
			If (Me._vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not Me._vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._vendorCode IsNot Nothing)) Then
				Me._vendorCode = value
				Me._items = Nothing
				OnPropertyChanged("VendorCode")
			End If
		End Set
	End Property

	''' <summary>
	''' Supplies the first half of VendorDescAndCode. Any change shows in that text on its next
	''' read, because VendorDescAndCode is computed each time and never cached.
	''' </summary>
	Public Overridable Property VendorDescription() As String
		Get
			Return Me._vendorDescription
		End Get
		Set(ByVal value As String)
			If (Me._vendorDescription Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not Me._vendorDescription.Equals(value)) OrElse (value Is Nothing AndAlso Me._vendorDescription IsNot Nothing)) Then
				Me._vendorDescription = value
				Me._items = Nothing
				OnPropertyChanged("VendorDescription")
			End If
		End Set
	End Property

	''' <summary>
	''' Stored independently of SumRatio. Changing one ratio does not recompute or notify the other.
	''' </summary>
	Public Overridable Property OrderRatio() As Double
		Get
			Return Me._orderRatio
		End Get
		Set(ByVal value As Double)
			If (CObj(Me._orderRatio) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._orderRatio.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._orderRatio) IsNot Nothing)) Then
				Me._orderRatio = value
				Me._items = Nothing
				OnPropertyChanged("OrderRatio")
			End If
		End Set
	End Property

	''' <summary>
	''' Falls back to False in both data constructors, so a missing value and a real False cannot be
	''' told apart. Two flags are stored next to it, UpdatePerformStockCount and
	''' UpdateEntityItemPerformStockCount.
	''' </summary>
	Public Overridable Property PerformStockCount() As Boolean
		Get
			Return Me._performStockCount
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._performStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._performStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._performStockCount) IsNot Nothing)) Then
				Me._performStockCount = value
				Me._items = Nothing
				OnPropertyChanged("PerformStockCount")
			End If
		End Set
	End Property

	Public Overridable Property RestrictedOrder() As Boolean
		Get
			Return Me._restrictedOrder
		End Get
		Set(ByVal value As Boolean)
			' Boolean values box and compare by value. True to False fires the event, while True
			' to True changes nothing and leaves the snapshot in place.
			If (CObj(Me._restrictedOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._restrictedOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._restrictedOrder) IsNot Nothing)) Then
				Me._restrictedOrder = value
				Me._items = Nothing
				OnPropertyChanged("RestrictedOrder")
			End If
		End Set
	End Property

	Public Overridable Property StockCountUnit2ID() As Short
		Get
			Return Me._stockCountUnit2ID
		End Get
		Set(ByVal value As Short)
			' When read with no value this is Short.MinValue (-32768). Assigning 0 afterwards is
			' therefore a change and fires.
			If (CObj(Me._stockCountUnit2ID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._stockCountUnit2ID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._stockCountUnit2ID) IsNot Nothing)) Then
				Me._stockCountUnit2ID = value
				Me._items = Nothing
				OnPropertyChanged("StockCountUnit2ID")
			End If
		End Set
	End Property

	Public Overridable Property StockCountUnit2Name() As String
		Get
			Return Me._stockCountUnit2Name
		End Get
		Set(ByVal value As String)
			' As with the other strings, Nothing and "" are different values here, so switching
			' between them raises "StockCountUnit2Name".
			If (Me._stockCountUnit2Name Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not Me._stockCountUnit2Name.Equals(value)) OrElse (value Is Nothing AndAlso Me._stockCountUnit2Name IsNot Nothing)) Then
				Me._stockCountUnit2Name = value
				Me._items = Nothing
				OnPropertyChanged("StockCountUnit2Name")
			End If
		End Set
	End Property

	Public Overridable Property MinOrderQty() As Double
		Get
			Return Me._minOrderQty
		End Get
		Set(ByVal value As Double)
			' Min and max are set independently, and nothing here keeps MinOrderQty at or below
			' MaxOrderQty.
			If (CObj(Me._minOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._minOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._minOrderQty) IsNot Nothing)) Then
				Me._minOrderQty = value
				Me._items = Nothing
				OnPropertyChanged("MinOrderQty")
			End If
		End Set
	End Property

	''' <summary>
	''' Stored apart from MinOrderQty, so setting min 10 and max 5 is accepted in either order. A
	''' single flag, UpdateMinMaxOrderQty, stands for both values.
	''' </summary>
	Public Overridable Property MaxOrderQty() As Double
		Get
			Return Me._maxOrderQty
		End Get
		Set(ByVal value As Double)
			If (CObj(Me._maxOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._maxOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._maxOrderQty) IsNot Nothing)) Then
				Me._maxOrderQty = value
				Me._items = Nothing
				OnPropertyChanged("MaxOrderQty")
			End If
		End Set
	End Property

	Public Overridable Property IntroductionDate() As Nullable(Of DateTime)
		Get
			Return Me._introductionDate
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			' Equals boxes the Nullable argument, and a null boxes to Nothing, which never equals
			' a date. So a date to null counts as a change while null to null does not. Two dates
			' with the same ticks compare equal and raise nothing.
			If (Not Me._introductionDate.HasValue AndAlso value.HasValue) OrElse (Me._introductionDate.HasValue AndAlso Not Me._introductionDate.Value.Equals(value)) Then
				' The same three-way rule applies as for the other Nullable setters: null to date,
				' date to another date, and date to null all end up here.
				Me._introductionDate = value
				Me._items = Nothing
				OnPropertyChanged("IntroductionDate")
			End If
		End Set
	End Property

	Public Overridable Property DiscontinueDate() As Nullable(Of DateTime)
		Get
			Return Me._discontinueDate
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			' This shares _discontinueDate with DiscontinueDateNullable and reaches the same
			' decision by a different test. Value.Equals(value) is False when value is Nothing, so
			' date to null fires here just as the lifted <> check fires there.
			If (Not Me._discontinueDate.HasValue AndAlso value.HasValue) OrElse (Me._discontinueDate.HasValue AndAlso Not Me._discontinueDate.Value.Equals(value)) Then
				' DateTime equality compares ticks and ignores Kind. A Utc date and a Local date
				' with the same ticks count as equal and raise nothing.
				Me._discontinueDate = value
				Me._items = Nothing
				OnPropertyChanged("DiscontinueDate")
			End If
		End Set
	End Property

	''' <summary>
	''' Stored independently of PurchasePrice and UpdateWithLastPurchasePrice. Setting one of them
	''' never moves this date.
	''' </summary>
	Public Overridable Property LastPurchaseDate() As Nullable(Of DateTime)
		Get
			Return Me._lastPurchaseDate
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			If (Not Me._lastPurchaseDate.HasValue AndAlso value.HasValue) OrElse (Me._lastPurchaseDate.HasValue AndAlso Not Me._lastPurchaseDate.Value.Equals(value)) Then
				Me._lastPurchaseDate = value
				Me._items = Nothing
				OnPropertyChanged("LastPurchaseDate")
			End If
		End Set
	End Property

	Public Overridable Property BillingVendorID() As Nullable(Of Long)
		Get
			Return Me._billingVendorID
		End Get
		Set(ByVal value As Nullable(Of Long))
			' Same rule as the date setters. A value to Nothing is a change, Nothing to Nothing is
			' not, and 42 to 42 raises nothing.
			If (Not Me._billingVendorID.HasValue AndAlso value.HasValue) OrElse (Me._billingVendorID.HasValue AndAlso Not Me._billingVendorID.Value.Equals(value)) Then
				Me._billingVendorID = value
				Me._items = Nothing
				OnPropertyChanged("BillingVendorID")
			End If
		End Set
	End Property

	''' <summary>
	''' This is independent of BillingVendorID, so a code can remain after the id is cleared, or the
	''' reverse. It falls back to Nothing from a reader but to "" from a dictionary.
	''' </summary>
	Public Overridable Property BillingVendorCode() As String
		Get
			Return Me._billingVendorCode
		End Get
		Set(ByVal value As String)
			If (Me._billingVendorCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not Me._billingVendorCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._billingVendorCode IsNot Nothing)) Then
				Me._billingVendorCode = value
				Me._items = Nothing
				OnPropertyChanged("BillingVendorCode")
			End If
		End Set
	End Property

	''' <summary>
	''' Changing this flag alters neither DiscontinueDate nor DiscontinueDateOverridden. Each of
	''' those three carries its own update flag and its own event.
	''' </summary>
	Public Overridable Property DiscontinueDateOverrideEnabled() As Boolean
		Get
			Return Me._discontinueDateOverrideEnabled
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._discontinueDateOverrideEnabled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._discontinueDateOverrideEnabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._discontinueDateOverrideEnabled) IsNot Nothing)) Then
				Me._discontinueDateOverrideEnabled = value
				Me._items = Nothing
				OnPropertyChanged("DiscontinueDateOverrideEnabled")
			End If
		End Set
	End Property

	Public Overridable Property DiscontinueDateOverridden() As Short
		Get
			Return Me._discontinueDateOverridden
		End Get
		Set(ByVal value As Short)
			' Any Short is accepted. The sentinel -32768 and New()'s 0 are both possible starting
			' points, and a move from either to a real value raises the event.
			If (CObj(Me._discontinueDateOverridden) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._discontinueDateOverridden.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._discontinueDateOverridden) IsNot Nothing)) Then
				Me._discontinueDateOverridden = value
				Me._items = Nothing
				OnPropertyChanged("DiscontinueDateOverridden")
			End If
		End Set
	End Property

	''' <summary>
	''' An unloaded order falls back to Long.MinValue, which sorts ahead of every real value in an
	''' ascending numeric sort.
	''' </summary>
	Public Overridable Property SortOrder() As Long
		Get
			Return Me._sortOrder
		End Get
		Set(ByVal value As Long)
			If (CObj(Me._sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._sortOrder) IsNot Nothing)) Then
				Me._sortOrder = value
				Me._items = Nothing
				OnPropertyChanged("SortOrder")
			End If
		End Set
	End Property

	''' <summary>
	''' Flag and value are independent. Assigning VendorCode leaves this False, and the flag can be
	''' True while VendorCode is Nothing. The same holds for every Update* pair below.
	''' </summary>
	Public Overridable Property UpdateVendorCode() As Boolean
		Get
			Return Me._updateVendorCode
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateVendorCode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateVendorCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateVendorCode) IsNot Nothing)) Then
				Me._updateVendorCode = value
				Me._items = Nothing
				OnPropertyChanged("UpdateVendorCode")
			End If
		End Set
	End Property

	Public Overridable Property UpdateVendorDescription() As Boolean
		Get
			Return Me._updateVendorDescription
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateVendorDescription) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateVendorDescription.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateVendorDescription) IsNot Nothing)) Then
				Me._updateVendorDescription = value
				Me._items = Nothing
				OnPropertyChanged("UpdateVendorDescription")
			End If
		End Set
	End Property

	''' <summary>
	''' Paired with PurchasePrice. Because the reader constructor leaves it False, a freshly loaded
	''' row never arrives with this flag already on.
	''' </summary>
	Public Overridable Property UpdatePurchasePrice() As Boolean
		Get
			Return Me._updatePurchasePrice
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updatePurchasePrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updatePurchasePrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updatePurchasePrice) IsNot Nothing)) Then
				Me._updatePurchasePrice = value
				Me._items = Nothing
				OnPropertyChanged("UpdatePurchasePrice")
			End If
		End Set
	End Property

	''' <summary>
	''' The flag is a Boolean while its value, UpdateWithLastPurchasePrice, is an Integer. Each
	''' keeps its own field and event.
	''' </summary>
	Public Overridable Property UpdateUpdateWithLastPurchasePrice() As Boolean
		Get
			Return Me._updateUpdateWithLastPurchasePrice
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateUpdateWithLastPurchasePrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateUpdateWithLastPurchasePrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateUpdateWithLastPurchasePrice) IsNot Nothing)) Then
				Me._updateUpdateWithLastPurchasePrice = value
				Me._items = Nothing
				OnPropertyChanged("UpdateUpdateWithLastPurchasePrice")
			End If
		End Set
	End Property

	Public Overridable Property UpdatePurchaseUnit() As Boolean
		Get
			Return Me._updatePurchaseUnit
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updatePurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updatePurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updatePurchaseUnit) IsNot Nothing)) Then
				Me._updatePurchaseUnit = value
				Me._items = Nothing
				OnPropertyChanged("UpdatePurchaseUnit")
			End If
		End Set
	End Property

	Public Overridable Property UpdatePerformStockCount() As Boolean
		Get
			Return Me._updatePerformStockCount
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updatePerformStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updatePerformStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updatePerformStockCount) IsNot Nothing)) Then
				Me._updatePerformStockCount = value
				Me._items = Nothing
				OnPropertyChanged("UpdatePerformStockCount")
			End If
		End Set
	End Property

	Public Overridable Property UpdateRestrictedOrder() As Boolean
		Get
			Return Me._updateRestrictedOrder
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateRestrictedOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateRestrictedOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateRestrictedOrder) IsNot Nothing)) Then
				Me._updateRestrictedOrder = value
				Me._items = Nothing
				OnPropertyChanged("UpdateRestrictedOrder")
			End If
		End Set
	End Property

	Public Overridable Property UpdateStockCountUnit2ID() As Boolean
		Get
			Return Me._updateStockCountUnit2ID
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateStockCountUnit2ID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateStockCountUnit2ID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateStockCountUnit2ID) IsNot Nothing)) Then
				Me._updateStockCountUnit2ID = value
				Me._items = Nothing
				OnPropertyChanged("UpdateStockCountUnit2ID")
			End If
		End Set
	End Property

	Public Overridable Property UpdateOrderRatio() As Boolean
		Get
			Return Me._updateOrderRatio
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateOrderRatio) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateOrderRatio.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateOrderRatio) IsNot Nothing)) Then
				Me._updateOrderRatio = value
				Me._items = Nothing
				OnPropertyChanged("UpdateOrderRatio")
			End If
		End Set
	End Property

	''' <summary>
	''' One flag covers both MinOrderQty and MaxOrderQty. No separate flag exists for either bound.
	''' </summary>
	Public Overridable Property UpdateMinMaxOrderQty() As Boolean
		Get
			Return Me._updateMinMaxOrderQty
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateMinMaxOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateMinMaxOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateMinMaxOrderQty) IsNot Nothing)) Then
				Me._updateMinMaxOrderQty = value
				Me._items = Nothing
				OnPropertyChanged("UpdateMinMaxOrderQty")
			End If
		End Set
	End Property

	Public Overridable Property UpdateIntroductionDate() As Boolean
		Get
			Return Me._updateIntroductionDate
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateIntroductionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateIntroductionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateIntroductionDate) IsNot Nothing)) Then
				Me._updateIntroductionDate = value
				Me._items = Nothing
				OnPropertyChanged("UpdateIntroductionDate")
			End If
		End Set
	End Property

	Public Overridable Property UpdateDiscontinueDate() As Boolean
		Get
			Return Me._updateDiscontinueDate
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateDiscontinueDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateDiscontinueDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateDiscontinueDate) IsNot Nothing)) Then
				Me._updateDiscontinueDate = value
				Me._items = Nothing
				OnPropertyChanged("UpdateDiscontinueDate")
			End If
		End Set
	End Property

	''' <summary>
	''' This is the only billing flag, so it stands beside both BillingVendorID and
	''' BillingVendorCode.
	''' </summary>
	Public Overridable Property UpdateBillingVendor() As Boolean
		Get
			Return Me._updateBillingVendor
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateBillingVendor) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateBillingVendor.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateBillingVendor) IsNot Nothing)) Then
				Me._updateBillingVendor = value
				Me._items = Nothing
				OnPropertyChanged("UpdateBillingVendor")
			End If
		End Set
	End Property

	Public Overridable Property UpdateDiscontinueDateOverrideEnabled() As Boolean
		Get
			Return Me._updateDiscontinueDateOverrideEnabled
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateDiscontinueDateOverrideEnabled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateDiscontinueDateOverrideEnabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateDiscontinueDateOverrideEnabled) IsNot Nothing)) Then
				Me._updateDiscontinueDateOverrideEnabled = value
				Me._items = Nothing
				OnPropertyChanged("UpdateDiscontinueDateOverrideEnabled")
			End If
		End Set
	End Property

	''' <summary>
	''' Kept apart from UpdatePurchaseUnit. The two purchase-unit flags are set, stored and
	''' snapshotted independently.
	''' </summary>
	Public Overridable Property UpdateEntityItemPurchaseUnit() As Boolean
		Get
			Return Me._updateEntityItemPurchaseUnit
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateEntityItemPurchaseUnit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateEntityItemPurchaseUnit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateEntityItemPurchaseUnit) IsNot Nothing)) Then
				Me._updateEntityItemPurchaseUnit = value
				Me._items = Nothing
				OnPropertyChanged("UpdateEntityItemPurchaseUnit")
			End If
		End Set
	End Property

	Public Overridable Property UpdateEntityItemStockTakeInner() As Boolean
		Get
			Return Me._updateEntityItemStockTakeInner
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateEntityItemStockTakeInner) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateEntityItemStockTakeInner.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateEntityItemStockTakeInner) IsNot Nothing)) Then
				Me._updateEntityItemStockTakeInner = value
				Me._items = Nothing
				OnPropertyChanged("UpdateEntityItemStockTakeInner")
			End If
		End Set
	End Property

	''' <summary>
	''' Stored and notified the same way as UpdateEntityItemStockTakeInner, but in a field of its
	''' own. Setting one leaves the other as it was.
	''' </summary>
	Public Overridable Property UpdateEntityItemStockTakeInner4() As Boolean
		Get
			Return Me._updateEntityItemStockTakeInner4
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateEntityItemStockTakeInner4) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateEntityItemStockTakeInner4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateEntityItemStockTakeInner4) IsNot Nothing)) Then
				Me._updateEntityItemStockTakeInner4 = value
				Me._items = Nothing
				OnPropertyChanged("UpdateEntityItemStockTakeInner4")
			End If
		End Set
	End Property

	Public Overridable Property UpdateEntityItemPerformStockCount() As Boolean
		Get
			Return Me._updateEntityItemPerformStockCount
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateEntityItemPerformStockCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateEntityItemPerformStockCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateEntityItemPerformStockCount) IsNot Nothing)) Then
				Me._updateEntityItemPerformStockCount = value
				Me._items = Nothing
				OnPropertyChanged("UpdateEntityItemPerformStockCount")
			End If
		End Set
	End Property

	''' <summary>
	''' Paired with the Short DiscontinueDateOverridden. UpdateDiscontinueDateOverrideEnabled is the
	''' separate flag for the Boolean DiscontinueDateOverrideEnabled.
	''' </summary>
	Public Overridable Property UpdateDiscontinueDateOverridden() As Boolean
		Get
			Return Me._updateDiscontinueDateOverridden
		End Get
		Set(ByVal value As Boolean)
			If (CObj(Me._updateDiscontinueDateOverridden) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._updateDiscontinueDateOverridden.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._updateDiscontinueDateOverridden) IsNot Nothing)) Then
				Me._updateDiscontinueDateOverridden = value
				Me._items = Nothing
				OnPropertyChanged("UpdateDiscontinueDateOverridden")
			End If
		End Set
	End Property

	''' <summary>
	''' Not tied to ItemID. Setting a new code leaves the id and ItemDescription unchanged.
	''' </summary>
	Public Overridable Property ItemCode() As String
		Get
			Return Me._itemCode
		End Get
		Set(ByVal value As String)
			If (Me._itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not Me._itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._itemCode IsNot Nothing)) Then
				Me._itemCode = value
				Me._items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property

	Public Overridable Property ItemDescription() As String
		Get
			Return Me._itemDescription
		End Get
		Set(ByVal value As String)
			If (Me._itemDescription Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not Me._itemDescription.Equals(value)) OrElse (value Is Nothing AndAlso Me._itemDescription IsNot Nothing)) Then
				Me._itemDescription = value
				Me._items = Nothing
				OnPropertyChanged("ItemDescription")
			End If
		End Set
	End Property

	Public Overridable Property MultiOrder() As Byte
		Get
			Return Me._multiOrder
		End Get
		Set(ByVal value As Byte)
			' The Byte comparison is by value. Any change within 0 to 255 fires, and assigning 0
			' to a fresh instance does nothing because the field already holds 0.
			If (CObj(Me._multiOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._multiOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._multiOrder) IsNot Nothing)) Then
				Me._multiOrder = value
				Me._items = Nothing
				OnPropertyChanged("MultiOrder")
			End If
		End Set
	End Property

	Public Overridable Property EditVendor() As Boolean
		Get
			Return Me._editVendor
		End Get
		Set(ByVal value As Boolean)
			' A Boolean with False as the data-constructor fallback. A missing value therefore
			' reads the same as an explicit False.
			If (CObj(Me._editVendor) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._editVendor.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._editVendor) IsNot Nothing)) Then
				Me._editVendor = value
				Me._items = Nothing
				OnPropertyChanged("EditVendor")
			End If
		End Set
	End Property

	Public Overridable Property SumRatio() As Double
		Get
			Return Me._sumRatio
		End Get
		Set(ByVal value As Double)
			' The ratio is stored as given, with Double.MinValue as the unset fallback. It is
			' never derived from OrderRatio.
			If (CObj(Me._sumRatio) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not Me._sumRatio.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._sumRatio) IsNot Nothing)) Then
				Me._sumRatio = value
				Me._items = Nothing
				OnPropertyChanged("SumRatio")
			End If
		End Set
	End Property
#End Region


#Region " Constructors "

	''' <summary>
	''' Leaves every numeric field at 0, every string at Nothing and each Nullable without a value.
	''' The instance therefore differs from Empty, whose numbers are MinValue sentinels and whose
	''' strings are "".
	''' </summary>
	Public Sub New()
	End Sub

	' Alllow us to set all the values in our ctor
	Public Sub New(ByVal vendorEntityItemID As Long, ByVal vendorID As Long, ByVal entityID As Long, ByVal itemID As Long, ByVal purchasePrice As Decimal, ByVal standardOrderQty As Double, ByVal includeInStandardOrder As Integer, ByVal updateWithLastPurchasePrice As Integer, ByVal purchaseUnit As String, ByVal vendorCode As String, ByVal vendorDescription As String, ByVal orderRatio As Double, ByVal performStockCount As Boolean, ByVal restrictedOrder As Boolean, ByVal stockCountUnit2ID As Short, ByVal stockCountUnit2Name As String, ByVal minOrderQty As Double, ByVal maxOrderQty As Double, ByVal introductionDate As Nullable(Of DateTime), ByVal discontinueDate As Nullable(Of DateTime), ByVal lastPurchaseDate As Nullable(Of DateTime), ByVal billingVendorID As Nullable(Of Long), ByVal billingVendorCode As String, ByVal discontinueDateOverrideEnabled As Boolean, ByVal discontinueDateOverridden As Short, ByVal sortOrder As Long, ByVal updateVendorCode As Boolean, ByVal updateVendorDescription As Boolean, ByVal updatePurchasePrice As Boolean, ByVal updateUpdateWithLastPurchasePrice As Boolean, ByVal updatePurchaseUnit As Boolean, ByVal updatePerformStockCount As Boolean, ByVal updateRestrictedOrder As Boolean, ByVal updateStockCountUnit2ID As Boolean, ByVal updateOrderRatio As Boolean, ByVal updateMinMaxOrderQty As Boolean, ByVal updateIntroductionDate As Boolean, ByVal updateDiscontinueDate As Boolean, ByVal updateBillingVendor As Boolean, ByVal updateDiscontinueDateOverrideEnabled As Boolean, ByVal updateEntityItemPurchaseUnit As Boolean, ByVal updateEntityItemStockTakeInner As Boolean, ByVal updateEntityItemStockTakeInner4 As Boolean, ByVal updateEntityItemPerformStockCount As Boolean, ByVal updateDiscontinueDateOverridden As Boolean, ByVal itemCode As String, ByVal itemDescription As String, ByVal multiOrder As Byte, ByVal editVendor As Boolean, ByVal sumRatio As Double)
		' Assigns fields directly, so no change events fire. _items is still Nothing and is built
		' on the first read of Items.
		Me._vendorEntityItemID = vendorEntityItemID
		' Parameters follow field order, and many neighbours share a type, such as the long run of
		' Boolean flags. Two swapped arguments still compile and land in each other's fields.
		Me._vendorID = vendorID
		Me._entityID = entityID
		Me._itemID = itemID
		Me._purchasePrice = purchasePrice
		Me._standardOrderQty = standardOrderQty
		Me._includeInStandardOrder = includeInStandardOrder
		Me._updateWithLastPurchasePrice = updateWithLastPurchasePrice
		Me._purchaseUnit = purchaseUnit
		Me._vendorCode = vendorCode
		Me._vendorDescription = vendorDescription
		Me._orderRatio = orderRatio
		Me._performStockCount = performStockCount
		Me._restrictedOrder = restrictedOrder
		Me._stockCountUnit2ID = stockCountUnit2ID
		Me._stockCountUnit2Name = stockCountUnit2Name
		Me._minOrderQty = minOrderQty
		Me._maxOrderQty = maxOrderQty
		' Nullable arguments are stored as passed, so Nothing leaves these dates and the billing
		' id without a value.
		Me._introductionDate = introductionDate
		Me._discontinueDate = discontinueDate
		Me._lastPurchaseDate = lastPurchaseDate
		Me._billingVendorID = billingVendorID
		Me._billingVendorCode = billingVendorCode
		Me._discontinueDateOverrideEnabled = discontinueDateOverrideEnabled
		Me._discontinueDateOverridden = discontinueDateOverridden
		Me._sortOrder = sortOrder
		Me._updateVendorCode = updateVendorCode
		Me._updateVendorDescription = updateVendorDescription
		Me._updatePurchasePrice = updatePurchasePrice
		Me._updateUpdateWithLastPurchasePrice = updateUpdateWithLastPurchasePrice
		Me._updatePurchaseUnit = updatePurchaseUnit
		Me._updatePerformStockCount = updatePerformStockCount
		Me._updateRestrictedOrder = updateRestrictedOrder
		Me._updateStockCountUnit2ID = updateStockCountUnit2ID
		Me._updateOrderRatio = updateOrderRatio
		Me._updateMinMaxOrderQty = updateMinMaxOrderQty
		Me._updateIntroductionDate = updateIntroductionDate
		Me._updateDiscontinueDate = updateDiscontinueDate
		Me._updateBillingVendor = updateBillingVendor
		Me._updateDiscontinueDateOverrideEnabled = updateDiscontinueDateOverrideEnabled
		' All five of these flags come straight from the caller, which is the one way besides the
		' setters and the dictionary constructor to start an instance with any of them True.
		Me._updateEntityItemPurchaseUnit = updateEntityItemPurchaseUnit
		Me._updateEntityItemStockTakeInner = updateEntityItemStockTakeInner
		Me._updateEntityItemStockTakeInner4 = updateEntityItemStockTakeInner4
		Me._updateEntityItemPerformStockCount = updateEntityItemPerformStockCount
		Me._updateDiscontinueDateOverridden = updateDiscontinueDateOverridden
		Me._itemCode = itemCode
		Me._itemDescription = itemDescription
		Me._multiOrder = multiOrder
		Me._editVendor = editVendor
		Me._sumRatio = sumRatio
	End Sub

'create from a reader
	Public Sub New(ByVal reader As IDataReader)
		' Closes the reader once this row is read, so this overload suits a single-row result
		' only. A loop over several rows needs the overload with closeAfterRead set to False.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads from the reader's current row. Pass False when the caller will go on reading rows from
	''' the same reader. Fields are assigned directly, so no change events fire.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' The third argument is the fallback for this column. Numeric fields fall back to
		' MinValue, the same sentinel Empty uses, so "not set" checks should compare against
		' MinValue rather than 0.
		Me._vendorEntityItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorEntityItemID", Long.MinValue)
		' Each column is looked up by name, so the result set's column names must match these
		' strings. On a name mismatch, TryGetValueFromReader applies the fallback given as the
		' third argument.
		Me._vendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
		Me._entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		Me._itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
		Me._purchasePrice = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PurchasePrice", Decimal.MinValue)
		Me._standardOrderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "StandardOrderQty", Double.MinValue)
		Me._includeInStandardOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "IncludeInStandardOrder", Integer.MinValue)
		Me._updateWithLastPurchasePrice = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "UpdateWithLastPurchasePrice", Integer.MinValue)
		' String columns fall back to Nothing here but to String.Empty in the dictionary
		' constructor. Code fed from either source has to treat both as "no value".
		Me._purchaseUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing) ' not null
		Me._vendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing) ' not null
		Me._vendorDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "VendorDescription", Nothing) ' not null
		Me._orderRatio = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "OrderRatio", Double.MinValue)
		' Booleans fall back to False, unlike the numeric MinValue sentinels, so for these columns
		' an unset value cannot be detected afterwards.
		Me._performStockCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "PerformStockCount", False) ' not null
		Me._restrictedOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "RestrictedOrder", False) ' not null
		Me._stockCountUnit2ID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Short)(reader, "StockCountUnit2ID", Short.MinValue)
		Me._stockCountUnit2Name = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StockCountUnit2Name", Nothing)
		Me._minOrderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "MinOrderQty", Double.MinValue)
		Me._maxOrderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxOrderQty", Double.MinValue)
		' Date and BillingVendorID columns fall back to Nothing, leaving the Nullable without a
		' value.
		Me._introductionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "IntroductionDate", Nothing)
		' DiscontinueDateNullable needs no read of its own, because it returns this same field.
		Me._discontinueDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "DiscontinueDate", Nothing)
		Me._lastPurchaseDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "LastPurchaseDate", Nothing)
		Me._billingVendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "BillingVendorID", Nothing)
		Me._billingVendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "BillingVendorCode", Nothing)
		Me._discontinueDateOverrideEnabled = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DiscontinueDateOverrideEnabled", False) ' not null
		' The fallback is Short.MinValue (-32768), matching what Empty assigns to
		' DiscontinueDateOverridden.
		Me._discontinueDateOverridden = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Short)(reader, "DiscontinueDateOverridden", Short.MinValue)
		Me._sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "SortOrder", Long.MinValue)
		' The Update* flags are not read from the reader and stay False. ReaderPropertyInformation
		' leaves them out to match.
		Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
		Me._itemDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "ItemDescription", Nothing)
		' The fallback is 0, which for a Byte is also Byte.MinValue. It matches Empty, but a
		' stored zero looks the same.
		Me._multiOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "MultiOrder", CType(0, Byte)) ' not null
		Me._editVendor = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EditVendor", False) ' not null
		Me._sumRatio = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "SumRatio", Double.MinValue)
		' The reader is closed only after every field is read. If any read throws first, the close
		' is skipped and the reader stays open for the caller to deal with. With closeAfterRead
		' False, the caller always keeps ownership and must close it.
		If (closeAfterRead) Then
			reader.Close()
		End If
	End Sub


	' create from IDictionary object
	Public Sub New(ByVal dictionary As IDictionary)
		' Keys are the property names, the same ones Items produces, so an Items dictionary passed
		' back here restores the same field values. Unlike the reader constructor, this one also
		' reads the Update* flags.
		Me._vendorEntityItemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorEntityItemID", Long.MinValue)
		' Keys are matched by exact string. A key missing from the dictionary leaves the field at
		' the fallback given as the third argument.
		Me._vendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
		Me._entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		Me._itemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
		Me._purchasePrice = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PurchasePrice", Decimal.MinValue)
		Me._standardOrderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StandardOrderQty", Double.MinValue)
		Me._includeInStandardOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "IncludeInStandardOrder", Integer.MinValue)
		Me._updateWithLastPurchasePrice = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "UpdateWithLastPurchasePrice", Integer.MinValue)
		' String keys fall back to String.Empty here, not Nothing as in the reader constructor.
		Me._purchaseUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty) ' not null
		Me._vendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty) ' not null
		Me._vendorDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorDescription", String.Empty) ' not null
		Me._orderRatio = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OrderRatio", Double.MinValue)
		Me._performStockCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PerformStockCount", False) ' not null
		Me._restrictedOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "RestrictedOrder", False) ' not null
		Me._stockCountUnit2ID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "StockCountUnit2ID", Short.MinValue)
		Me._stockCountUnit2Name = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockCountUnit2Name", String.Empty)
		Me._minOrderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinOrderQty", Double.MinValue)
		Me._maxOrderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxOrderQty", Double.MinValue)
		' Dates and the billing id fall back to Nothing here as well, so the reader and dictionary
		' paths agree on those fields even though they differ on strings.
		Me._introductionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "IntroductionDate", Nothing)
		Me._discontinueDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "DiscontinueDate", Nothing)
		Me._lastPurchaseDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "LastPurchaseDate", Nothing)
		Me._billingVendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "BillingVendorID", Nothing)
		Me._billingVendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BillingVendorCode", String.Empty)
		Me._discontinueDateOverrideEnabled = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DiscontinueDateOverrideEnabled", False) ' not null
		Me._discontinueDateOverridden = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "DiscontinueDateOverridden", Short.MinValue)
		Me._sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SortOrder", Long.MinValue)
		' The Update* flags fall back to False, so a dictionary built before a flag existed still
		' loads, with that flag off.
		Me._updateVendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorCode", False)
		Me._updateVendorDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateVendorDescription", False)
		Me._updatePurchasePrice = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdatePurchasePrice", False)
		Me._updateUpdateWithLastPurchasePrice = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateUpdateWithLastPurchasePrice", False)
		Me._updatePurchaseUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdatePurchaseUnit", False)
		Me._updatePerformStockCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdatePerformStockCount", False)
		Me._updateRestrictedOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateRestrictedOrder", False)
		Me._updateStockCountUnit2ID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateStockCountUnit2ID", False)
		Me._updateOrderRatio = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateOrderRatio", False)
		Me._updateMinMaxOrderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateMinMaxOrderQty", False)
		Me._updateIntroductionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateIntroductionDate", False)
		Me._updateDiscontinueDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateDiscontinueDate", False)
		Me._updateBillingVendor = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateBillingVendor", False)
		Me._updateDiscontinueDateOverrideEnabled = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateDiscontinueDateOverrideEnabled", False)
		Me._updateEntityItemPurchaseUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemPurchaseUnit", False)
		Me._updateEntityItemStockTakeInner = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemStockTakeInner", False)
		Me._updateEntityItemStockTakeInner4 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemStockTakeInner4", False)
		Me._updateEntityItemPerformStockCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateEntityItemPerformStockCount", False)
		Me._updateDiscontinueDateOverridden = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "UpdateDiscontinueDateOverridden", False)
		Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
		Me._itemDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", String.Empty)
		' MultiOrder falls back to 0, as in the reader constructor.
		Me._multiOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "MultiOrder", CType(0, Byte)) ' not null
		Me._editVendor = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EditVendor", False) ' not null
		Me._sumRatio = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SumRatio", Double.MinValue)
	End Sub


	' copy ctor
	Public Sub New(ByVal source As VendorEntityItem)
		' Copies through the property setters. Each value that differs from the field's default
		' (0, False or Nothing) raises its change event on the new instance and clears _items,
		' while values equal to the default raise nothing. source must not be Nothing, because its
		' first property read dereferences it.
		Me.VendorEntityItemID = source.VendorEntityItemID
		Me.VendorID = source.VendorID
		Me.EntityID = source.EntityID
		Me.ItemID = source.ItemID
		Me.PurchasePrice = source.PurchasePrice
		Me.StandardOrderQty = source.StandardOrderQty
		Me.IncludeInStandardOrder = source.IncludeInStandardOrder
		Me.UpdateWithLastPurchasePrice = source.UpdateWithLastPurchasePrice
		' Strings pass by reference. Since strings are immutable, a later assignment on either
		' instance does not affect the other.
		Me.PurchaseUnit = source.PurchaseUnit
		Me.VendorCode = source.VendorCode
		Me.VendorDescription = source.VendorDescription
		Me.OrderRatio = source.OrderRatio
		Me.PerformStockCount = source.PerformStockCount
		Me.RestrictedOrder = source.RestrictedOrder
		Me.StockCountUnit2ID = source.StockCountUnit2ID
		Me.StockCountUnit2Name = source.StockCountUnit2Name
		Me.MinOrderQty = source.MinOrderQty
		Me.MaxOrderQty = source.MaxOrderQty
		Me.IntroductionDate = source.IntroductionDate
		' A single copy through DiscontinueDate also fills DiscontinueDateNullable, because both
		' read and write the same field.
		Me.DiscontinueDate = source.DiscontinueDate
		Me.LastPurchaseDate = source.LastPurchaseDate
		Me.BillingVendorID = source.BillingVendorID
		Me.BillingVendorCode = source.BillingVendorCode
		Me.DiscontinueDateOverrideEnabled = source.DiscontinueDateOverrideEnabled
		Me.DiscontinueDateOverridden = source.DiscontinueDateOverridden
		Me.SortOrder = source.SortOrder
		' Unlike the reader constructor, this copies every Update* flag, so pending update choices
		' carry over to the new instance.
		Me.UpdateVendorCode = source.UpdateVendorCode
		Me.UpdateVendorDescription = source.UpdateVendorDescription
		Me.UpdatePurchasePrice = source.UpdatePurchasePrice
		Me.UpdateUpdateWithLastPurchasePrice = source.UpdateUpdateWithLastPurchasePrice
		Me.UpdatePurchaseUnit = source.UpdatePurchaseUnit
		Me.UpdatePerformStockCount = source.UpdatePerformStockCount
		Me.UpdateRestrictedOrder = source.UpdateRestrictedOrder
		Me.UpdateStockCountUnit2ID = source.UpdateStockCountUnit2ID
		Me.UpdateOrderRatio = source.UpdateOrderRatio
		Me.UpdateMinMaxOrderQty = source.UpdateMinMaxOrderQty
		Me.UpdateIntroductionDate = source.UpdateIntroductionDate
		Me.UpdateDiscontinueDate = source.UpdateDiscontinueDate
		Me.UpdateBillingVendor = source.UpdateBillingVendor
		Me.UpdateDiscontinueDateOverrideEnabled = source.UpdateDiscontinueDateOverrideEnabled
		Me.UpdateEntityItemPurchaseUnit = source.UpdateEntityItemPurchaseUnit
		Me.UpdateEntityItemStockTakeInner = source.UpdateEntityItemStockTakeInner
		Me.UpdateEntityItemStockTakeInner4 = source.UpdateEntityItemStockTakeInner4
		Me.UpdateEntityItemPerformStockCount = source.UpdateEntityItemPerformStockCount
		Me.UpdateDiscontinueDateOverridden = source.UpdateDiscontinueDateOverridden
		' The text fields come last, after the flags, in the same order as the field list. Any
		' field added to the class needs a line here as well, or its copy silently keeps the
		' default.
		Me.ItemCode = source.ItemCode
		Me.ItemDescription = source.ItemDescription
		Me.MultiOrder = source.MultiOrder
		Me.EditVendor = source.EditVendor
		Me.SumRatio = source.SumRatio
	End Sub
#End Region

#Region "ICollapsible Members"
	''' <summary>
	''' XmlIgnore keeps this derived snapshot out of XML serialization, since it can be rebuilt from
	''' the fields.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Dictionary.Add throws on a duplicate key, so each name may appear only once. Keys
			' must match the property names and the keys the dictionary constructor reads, or a
			' round trip through New(IDictionary) falls back to defaults for the mismatched ones.
			If Me._items Is Nothing Then
				' A fresh dictionary replaces the old one on each rebuild. A caller still holding
				' the previous dictionary keeps its old values.
				Me._items = New Dictionary(Of String, Object)
				' Values are boxed when the snapshot is built. A later field change shows up here
				' only after a setter has cleared _items.
				Me._items.Add("VendorEntityItemID", _vendorEntityItemID)
				Me._items.Add("VendorID", _vendorID)
				Me._items.Add("EntityID", _entityID)
				Me._items.Add("ItemID", _itemID)
				Me._items.Add("PurchasePrice", _purchasePrice)
				Me._items.Add("StandardOrderQty", _standardOrderQty)
				Me._items.Add("IncludeInStandardOrder", _includeInStandardOrder)
				Me._items.Add("UpdateWithLastPurchasePrice", _updateWithLastPurchasePrice)
				' Dictionary values may be Nothing, so a string field that was never set is stored
				' under its key as Nothing rather than being left out.
				Me._items.Add("PurchaseUnit", _purchaseUnit)
				Me._items.Add("VendorCode", _vendorCode)
				Me._items.Add("VendorDescription", _vendorDescription)
				Me._items.Add("OrderRatio", _orderRatio)
				Me._items.Add("PerformStockCount", _performStockCount)
				Me._items.Add("RestrictedOrder", _restrictedOrder)
				Me._items.Add("StockCountUnit2ID", _stockCountUnit2ID)
				Me._items.Add("StockCountUnit2Name", _stockCountUnit2Name)
				Me._items.Add("MinOrderQty", _minOrderQty)
				Me._items.Add("MaxOrderQty", _maxOrderQty)
				' A Nullable with no value boxes to Nothing, and one with a value boxes to a plain
				' DateTime. Readers of the dictionary see either Nothing or a DateTime, never a
				' Nullable object.
				Me._items.Add("IntroductionDate", _introductionDate)
				Me._items.Add("DiscontinueDate", _discontinueDate)
				Me._items.Add("LastPurchaseDate", _lastPurchaseDate)
				Me._items.Add("BillingVendorID", _billingVendorID)
				Me._items.Add("BillingVendorCode", _billingVendorCode)
				Me._items.Add("DiscontinueDateOverrideEnabled", _discontinueDateOverrideEnabled)
				Me._items.Add("DiscontinueDateOverridden", _discontinueDateOverridden)
				Me._items.Add("SortOrder", _sortOrder)
				' The Update* flags are included here even though ReaderPropertyInformation leaves
				' them out. The snapshot therefore carries them through a dictionary round trip.
				Me._items.Add("UpdateVendorCode", _updateVendorCode)
				Me._items.Add("UpdateVendorDescription", _updateVendorDescription)
				Me._items.Add("UpdatePurchasePrice", _updatePurchasePrice)
				Me._items.Add("UpdateUpdateWithLastPurchasePrice", _updateUpdateWithLastPurchasePrice)
				Me._items.Add("UpdatePurchaseUnit", _updatePurchaseUnit)
				Me._items.Add("UpdatePerformStockCount", _updatePerformStockCount)
				Me._items.Add("UpdateRestrictedOrder", _updateRestrictedOrder)
				Me._items.Add("UpdateStockCountUnit2ID", _updateStockCountUnit2ID)
				Me._items.Add("UpdateOrderRatio", _updateOrderRatio)
				Me._items.Add("UpdateMinMaxOrderQty", _updateMinMaxOrderQty)
				Me._items.Add("UpdateIntroductionDate", _updateIntroductionDate)
				Me._items.Add("UpdateDiscontinueDate", _updateDiscontinueDate)
				Me._items.Add("UpdateBillingVendor", _updateBillingVendor)
				Me._items.Add("UpdateDiscontinueDateOverrideEnabled", _updateDiscontinueDateOverrideEnabled)
				Me._items.Add("UpdateEntityItemPurchaseUnit", _updateEntityItemPurchaseUnit)
				Me._items.Add("UpdateEntityItemStockTakeInner", _updateEntityItemStockTakeInner)
				Me._items.Add("UpdateEntityItemStockTakeInner4", _updateEntityItemStockTakeInner4)
				Me._items.Add("UpdateEntityItemPerformStockCount", _updateEntityItemPerformStockCount)
				Me._items.Add("UpdateDiscontinueDateOverridden", _updateDiscontinueDateOverridden)
				Me._items.Add("ItemCode", _itemCode)
				Me._items.Add("ItemDescription", _itemDescription)
				Me._items.Add("MultiOrder", _multiOrder)
				Me._items.Add("EditVendor", _editVendor)
				' This is the last of the entries. EntityIds and DiscontinueDateNullable have no
				' key, so a dictionary round trip loses the list and gets the nullable date
				' through DiscontinueDate.
				Me._items.Add("SumRatio", _sumRatio)
			End If
			' Returns the cached dictionary itself, so edits made to it are seen by every later
			' reader until a setter clears it.
			Return Me._items
		End Get
	End Property
#End Region

#Region " Shared members "
	''' <summary>
	''' Starts as Nothing and is filled on the first read of Empty. After that it is kept for the
	''' life of the application domain.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorEntityItem
	''' <summary>
	''' Every caller gets the same shared instance, so any change made through it is seen by all
	''' later users of Empty.
	''' </summary>
	Public Shared ReadOnly Property Empty() As VendorEntityItem
		Get
			If _empty Is Nothing Then
				' The instance is created with New(), so every numeric field starts at 0 and is
				' then overwritten below. The values that Empty exposes come from this block, not
				' from the constructor.
				Dim emptyInstance As New VendorEntityItem
				' Values go through the setters. Those equal to the defaults (False, Nothing, 0)
				' raise no event, while the MinValue ones do. The sentinels match the constructor
				' fallbacks, with strings as String.Empty the way the dictionary constructor sets
				' them.
				With emptyInstance
					.VendorEntityItemID = Long.MinValue
					.VendorID = Long.MinValue
					.EntityID = Long.MinValue
					.ItemID = Long.MinValue
					.PurchasePrice = Decimal.MinValue
					.StandardOrderQty = Double.MinValue
					.IncludeInStandardOrder = Integer.MinValue
					.UpdateWithLastPurchasePrice = Integer.MinValue
					' Nothing to "" counts as a change under the string setters' rule, so each
					' String.Empty assignment here raises an event even though both mean no text.
					.PurchaseUnit = String.Empty
					.VendorCode = String.Empty
					.VendorDescription = String.Empty
					.OrderRatio = Double.MinValue
					.PerformStockCount = False
					.RestrictedOrder = False
					.StockCountUnit2ID = Short.MinValue
					.StockCountUnit2Name = String.Empty
					.MinOrderQty = Double.MinValue
					.MaxOrderQty = Double.MinValue
					' Assigning Nothing to a Nullable leaves it without a value, so these three
					' dates and BillingVendorID stay unset.
					.IntroductionDate = Nothing
					.DiscontinueDate = Nothing
					.LastPurchaseDate = Nothing
					.BillingVendorID = Nothing
					.BillingVendorCode = String.Empty
					.DiscontinueDateOverrideEnabled = False
					' Short.MinValue (-32768) is the same sentinel the reader and dictionary
					' constructors fall back to.
					.DiscontinueDateOverridden = Short.MinValue
					.SortOrder = Long.MinValue
					.UpdateVendorCode = False
					.UpdateVendorDescription = False
					.UpdatePurchasePrice = False
					.UpdateUpdateWithLastPurchasePrice = False
					.UpdatePurchaseUnit = False
					.UpdatePerformStockCount = False
					.UpdateRestrictedOrder = False
					.UpdateStockCountUnit2ID = False
					.UpdateOrderRatio = False
					.UpdateMinMaxOrderQty = False
					.UpdateIntroductionDate = False
					.UpdateDiscontinueDate = False
					.UpdateBillingVendor = False
					.UpdateDiscontinueDateOverrideEnabled = False
					.UpdateEntityItemPurchaseUnit = False
					.UpdateEntityItemStockTakeInner = False
					.UpdateEntityItemStockTakeInner4 = False
					.UpdateEntityItemPerformStockCount = False
					.UpdateDiscontinueDateOverridden = False
					.ItemCode = String.Empty
					.ItemDescription = String.Empty
					' 0 matches both the field default and the data-constructor fallback. For this
					' field alone, Empty looks the same as an instance made with New().
					.MultiOrder = 0
					.EditVendor = False
					.SumRatio = Double.MinValue
				End With
				' Cached once fully set. Later reads skip the With block and return this same
				' object.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Each name must match a public property exactly. Type.GetProperty returns Nothing for an
	''' unknown name, and that Nothing is what gets added, so renaming a property means updating its
	''' string here. Order follows field order.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		' A new collection is built on every call, so a caller can add or remove entries without
		' affecting other callers.
		Dim col As New PropertyInfoCollection
		' The type is fixed to VendorEntityItem. Properties declared only in a subclass are never
		' listed, even when this is called on behalf of one.
		With GetType(VendorEntityItem)
			' GetProperty matches public properties by exact, case-sensitive name. A misspelled
			' string quietly adds Nothing instead of raising an error here.
			col.Add(.GetProperty("VendorEntityItemID"))
			col.Add(.GetProperty("VendorID"))
			col.Add(.GetProperty("EntityID"))
			col.Add(.GetProperty("ItemID"))
			col.Add(.GetProperty("PurchasePrice"))
			col.Add(.GetProperty("StandardOrderQty"))
			col.Add(.GetProperty("IncludeInStandardOrder"))
			col.Add(.GetProperty("UpdateWithLastPurchasePrice"))
			col.Add(.GetProperty("PurchaseUnit"))
			col.Add(.GetProperty("VendorCode"))
			col.Add(.GetProperty("VendorDescription"))
			col.Add(.GetProperty("OrderRatio"))
			col.Add(.GetProperty("PerformStockCount"))
			col.Add(.GetProperty("RestrictedOrder"))
			col.Add(.GetProperty("StockCountUnit2ID"))
			col.Add(.GetProperty("StockCountUnit2Name"))
			col.Add(.GetProperty("MinOrderQty"))
			col.Add(.GetProperty("MaxOrderQty"))
			col.Add(.GetProperty("IntroductionDate"))
			col.Add(.GetProperty("DiscontinueDate"))
			' DiscontinueDateNullable is not listed, and neither are VendorDescAndCode, EntityIds
			' or Items. Only DiscontinueDate represents the discontinue date.
			col.Add(.GetProperty("LastPurchaseDate"))
			col.Add(.GetProperty("BillingVendorID"))
			col.Add(.GetProperty("BillingVendorCode"))
			col.Add(.GetProperty("DiscontinueDateOverrideEnabled"))
			col.Add(.GetProperty("DiscontinueDateOverridden"))
			col.Add(.GetProperty("SortOrder"))
			' The Update* flags appear here but not in ReaderPropertyInformation. These two lists
			' differ only in these twenty entries.
			col.Add(.GetProperty("UpdateVendorCode"))
			col.Add(.GetProperty("UpdateVendorDescription"))
			col.Add(.GetProperty("UpdatePurchasePrice"))
			col.Add(.GetProperty("UpdateUpdateWithLastPurchasePrice"))
			col.Add(.GetProperty("UpdatePurchaseUnit"))
			col.Add(.GetProperty("UpdatePerformStockCount"))
			col.Add(.GetProperty("UpdateRestrictedOrder"))
			col.Add(.GetProperty("UpdateStockCountUnit2ID"))
			col.Add(.GetProperty("UpdateOrderRatio"))
			col.Add(.GetProperty("UpdateMinMaxOrderQty"))
			col.Add(.GetProperty("UpdateIntroductionDate"))
			col.Add(.GetProperty("UpdateDiscontinueDate"))
			col.Add(.GetProperty("UpdateBillingVendor"))
			col.Add(.GetProperty("UpdateDiscontinueDateOverrideEnabled"))
			col.Add(.GetProperty("UpdateEntityItemPurchaseUnit"))
			col.Add(.GetProperty("UpdateEntityItemStockTakeInner"))
			col.Add(.GetProperty("UpdateEntityItemStockTakeInner4"))
			col.Add(.GetProperty("UpdateEntityItemPerformStockCount"))
			col.Add(.GetProperty("UpdateDiscontinueDateOverridden"))
			col.Add(.GetProperty("ItemCode"))
			col.Add(.GetProperty("ItemDescription"))
			col.Add(.GetProperty("MultiOrder"))
			col.Add(.GetProperty("EditVendor"))
			col.Add(.GetProperty("SumRatio"))
			' Returned from inside the With block. The collection holds the PropertyInfo entries
			' in the order they were added.
			Return col
		End With
	End Function


	''' <summary>
	''' Same list minus the Update* flags. It matches the columns the reader constructor reads.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' As with PropertyInformation, every call builds a new collection with its own entries.
		Dim col As New PropertyInfoCollection
		With GetType(VendorEntityItem)
			col.Add(.GetProperty("VendorEntityItemID"))
			col.Add(.GetProperty("VendorID"))
			col.Add(.GetProperty("EntityID"))
			col.Add(.GetProperty("ItemID"))
			col.Add(.GetProperty("PurchasePrice"))
			col.Add(.GetProperty("StandardOrderQty"))
			col.Add(.GetProperty("IncludeInStandardOrder"))
			col.Add(.GetProperty("UpdateWithLastPurchasePrice"))
			col.Add(.GetProperty("PurchaseUnit"))
			col.Add(.GetProperty("VendorCode"))
			col.Add(.GetProperty("VendorDescription"))
			col.Add(.GetProperty("OrderRatio"))
			col.Add(.GetProperty("PerformStockCount"))
			col.Add(.GetProperty("RestrictedOrder"))
			col.Add(.GetProperty("StockCountUnit2ID"))
			col.Add(.GetProperty("StockCountUnit2Name"))
			col.Add(.GetProperty("MinOrderQty"))
			col.Add(.GetProperty("MaxOrderQty"))
			col.Add(.GetProperty("IntroductionDate"))
			col.Add(.GetProperty("DiscontinueDate"))
			col.Add(.GetProperty("LastPurchaseDate"))
			col.Add(.GetProperty("BillingVendorID"))
			col.Add(.GetProperty("BillingVendorCode"))
			col.Add(.GetProperty("DiscontinueDateOverrideEnabled"))
			col.Add(.GetProperty("DiscontinueDateOverridden"))
			col.Add(.GetProperty("SortOrder"))
			' The list jumps from SortOrder straight to ItemCode, skipping the Update* flags that
			' the reader constructor never reads.
			col.Add(.GetProperty("ItemCode"))
			col.Add(.GetProperty("ItemDescription"))
			col.Add(.GetProperty("MultiOrder"))
			col.Add(.GetProperty("EditVendor"))
			col.Add(.GetProperty("SumRatio"))
			' Names here must stay in line with the reader constructor. A column read there but
			' missing here, or the reverse, leaves the two descriptions of a row out of step.
			Return col
		End With
	End Function

#End Region ' shared members

End Class
