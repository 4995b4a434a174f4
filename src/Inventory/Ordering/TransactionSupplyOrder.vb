Imports System.Data.SqlClient
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

Namespace Inventory.Ordering
	''' <summary>
	''' One line of a supply order. Every value lives in a private field behind an Overridable
	''' property, and the type can be loaded from a DataRow, an IDataReader or an IDictionary. Each
	''' load uses MinValue-style fallbacks to mark a value the source did not supply, so check a
	''' number against its type's MinValue before doing arithmetic with it.
	''' </summary>
	<Serializable()> _
	Public Class TransactionSupplyOrder
		Inherits Brinofen.Common.Domain.EntityBase
	
#Region " Properties "
		''' <summary>
		''' Hidden from the debugger so watch windows show each value once, through its property.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSupplyOrderDetailID As Int64
		''' <summary>
		''' Each private field backs one Overridable property with the same name, apart from the
		''' leading underscore and the case of its first letter. The fields are declared in the same
		''' order as the properties, the constructor assignments, the Items keys and the
		''' PropertyInformation entries. Keep all five in step when a field is added or moved. Only
		''' the property setters call OnPropertyChanged and clear _items. The constructors write
		''' these fields directly.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTransaction_typ As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTransaction_num As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iDetail_num As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iStatus_typ As Int32
		''' <summary>
		''' String fields start as Nothing after New(). Depending on which constructor built the
		''' object, an unsupplied string can be Nothing or String.Empty. Test with
		''' String.IsNullOrEmpty rather than Is Nothing when the instance may come from any of them.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sItem_cd As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sLocation_cd As String
		''' <summary>
		''' _iApply_dt, _iEntry_dt and _supplyOrderDate are DateTime values. After New() they hold
		''' DateTime.MinValue. The three loading constructors and Empty fall back to
		''' MxConstants.DATETIME_NULL instead. To detect a missing date on a loaded instance,
		''' compare against that constant, not against the DateTime default.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iApply_dt As DateTime
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iEntry_dt As DateTime
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sDescription As String
		''' <summary>
		''' The Double quantity fields read 0 after New() and Double.MinValue when a load had no
		''' value for them. On a loaded instance, 0 therefore means a real zero, while on an
		''' instance from New() it can also mean the value was never set.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOrdered_qty As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fShipped_qty As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fBackorder_qty As Double
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fReturned_qty As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSellUnit_cd As String
		''' <summary>
		''' Amounts are Decimal while quantities and percentages are Double. Visual Basic widens
		''' Decimal to Double, so an expression such as _fOrdered_qty * _mUnitPrice_amt yields a
		''' Double. Convert the quantity with CDec first to keep a money result in Decimal.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mSellUnitPrice_amt As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mSellUnitExtended_amt As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sUnit_cd As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mUnitPrice_amt As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mExtended_amt As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sTax_cd As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sJob_cd As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sRevenueAcct_cd As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mCost_amt As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTax_amt As Decimal
		''' <summary>
		''' _fTax_pc and _fDiscount_pc sit beside the Decimal _mTax_amt and _mDiscount_amt. No
		''' member of this class keeps an amount and its percentage consistent, so each of the four
		''' is stored exactly as supplied, and changing one leaves its partner unchanged.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fTax_pc As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mDiscount_amt As Decimal
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fDiscount_pc As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sIVUnit_cd As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fInIVUnit_qty As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iItem_typ As Int32
		''' <summary>
		''' _fConversionRate and _fInIVUnit_qty are stored like the other Double values. No member
		''' shown here multiplies or divides by the rate, so setting either one never recalculates
		''' the other or any unit quantity.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fConversionRate As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iLine_id As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iKit_id As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iSourceDetail_num As Int32
		''' <summary>
		''' _entityID and _itemID are Int64, like the detail identifier, with Int64.MinValue as
		''' their load fallback. The other numeric identifiers, such as _iLine_id, _iKit_id and
		''' _iSourceDetail_num, are Int32 and fall back to Int32.MinValue.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Int64
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _supplyOrderDate As DateTime 
		''' <summary>
		''' _iTaxableFlag holds an Int32, not a Boolean. A test of the form value &lt;&gt; 0 treats
		''' the Int32.MinValue load fallback as non-zero, so check for the fallback first if a
		''' missing value must not count as set.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTaxableFlag As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Int32 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lotNumber As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorShippedQty As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _authorisedOrderQty As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overReceive As Double 
		''' <summary>
		''' The underscore makes _short an ordinary identifier, so the field needs no brackets. The
		''' property and the constructor parameter must be written [Short].
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _short As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _damaged As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lowQuality As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overShelf As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comments As String
		''' <summary>
		''' _addedOnReceive is the only Boolean field. Every load falls back to False, which is also
		''' its default after New() and its value in Empty. False therefore cannot tell a value that
		''' was not supplied from a supplied False.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _addedOnReceive As Boolean
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _displayReceiveUnit As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiveUnit As String
		''' <summary>
		''' _itemCode and _description are separate fields from _sItem_cd and _sDescription, each
		''' with its own property, event name and Items key. Only the DataRow constructor copies
		''' values from one pair into the other.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _locationSortOrder As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _travelPath As Int32
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _group As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subGroup As String
		''' <summary>
		''' _vendorItemSortOrder is Int64 while _sortOrder and _locationSortOrder are Int32.
		''' Comparing them widens the Int32 values. Its Int64.MinValue fallback sorts before any
		''' other Int64 in an ascending sort, so lines loaded without it come first.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorItemSortOrder As Int64
		''' <summary>
		''' The two captured quantities are plain Double fields with the same Double.MinValue
		''' fallback as the other quantities. No member here adds them to _fShipped_qty or
		''' _fReturned_qty or checks them against any other figure.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _capturedReceiveQty As Double 
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _capturedReturnQty As Double 
		''' <summary>
		''' Cache behind Items. Nothing means it must be rebuilt, and every setter that changes a
		''' value resets it to Nothing.
		''' </summary>
		Private _items As Dictionary(Of String, Object)

		''' <summary>
		''' Every property is Overridable. An override that replaces this setter must still assign
		''' the field, set _items to Nothing and call OnPropertyChanged with the same name.
		''' Otherwise Items keeps serving the old value until some other property changes.
		''' </summary>
		Public Overridable Property TransactionSupplyOrderDetailID() As Int64
			Get
				' The getter returns the raw field with no substitution. An instance loaded
				' without this column returns Int64.MinValue, not 0 and not an error, so test for
				' that value before using the result as a key.
				Return _transactionSupplyOrderDetailID
			End Get
			Set(ByVal value As Int64)
				' For Int32, Int64, Double, Decimal, DateTime and Boolean, CObj boxes the value,
				' so neither side is ever Nothing. Only the Equals test decides whether the setter
				' fires. Example: the field holds 5 and 5 is assigned, so there is no event and
				' the cache is kept. Assign 6 and the field changes, PropertyChanged is raised and
				' Items is rebuilt on its next read.
				If (CObj(_transactionSupplyOrderDetailID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
					(Not CObj(value) Is Nothing AndAlso Not _transactionSupplyOrderDetailID.Equals(value) OrElse _
					(CObj(value) Is Nothing AndAlso Not CObj(_transactionSupplyOrderDetailID) Is Nothing)) Then
					' The field is written before _items is cleared and before OnPropertyChanged
					' runs. If a handler reads this property or Items during the event, it gets
					' the new value and a dictionary rebuilt from it. Clearing the cache after the
					' event instead would let a handler cache the old snapshot and keep it.
					_transactionSupplyOrderDetailID = value
					' Items holds a copy of the field values made when it was built. Dropping it
					' on every real change makes the next read of Items rebuild from the current
					' fields. A setter that skips this line would leave Items reporting the old
					' value.
					_items = Nothing
					' The text passed is the property name exactly, the same string used as the
					' Items key and the PropertyInformation lookup. Renaming the property without
					' updating all three leaves the event, the dictionary and the reflection list
					' naming different things.
					OnPropertyChanged("TransactionSupplyOrderDetailID")
				End If
			End Set
		End Property
		''' <summary>
		''' Same change test as the detail identifier, on an Int32. Example: after a DataRow load
		''' without this column the field is Int32.MinValue. Assigning 0 fails Equals, so the field
		''' becomes 0, Items is dropped and OnPropertyChanged receives "iTransaction_typ".
		''' </summary>
		Public Overridable Property iTransaction_typ() As Int32
			Get
				Return _iTransaction_typ
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iTransaction_typ) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iTransaction_typ.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iTransaction_typ) Is Nothing)) Then
					_iTransaction_typ = Value
					_items = Nothing
					OnPropertyChanged("iTransaction_typ")
				End If
			End Set
		End Property
		Public Overridable Property iTransaction_num() As Int32
			Get
				Return _iTransaction_num
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iTransaction_num) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iTransaction_num.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iTransaction_num) Is Nothing)) Then
					_iTransaction_num = Value
					_items = Nothing
					' The event name differs from "iTransaction_typ" only in its suffix. A
					' copy-and-paste slip between the two would notify listeners of the wrong
					' property while the field still changes correctly.
					OnPropertyChanged("iTransaction_num")
				End If
			End Set
		End Property
		Public Overridable Property iDetail_num() As Int32
			Get
				Return _iDetail_num
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iDetail_num) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iDetail_num.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iDetail_num) Is Nothing)) Then
					_iDetail_num = Value
					_items = Nothing
					OnPropertyChanged("iDetail_num")
				End If
			End Set
		End Property
		''' <summary>
		''' No range check is made. Int32.MinValue, negative numbers and any other Int32 are stored
		''' and trigger the event like any other change, so validating a status code is left to the
		''' caller.
		''' </summary>
		Public Overridable Property iStatus_typ() As Int32
			Get
				Return _iStatus_typ
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iStatus_typ) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iStatus_typ.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iStatus_typ) Is Nothing)) Then
					_iStatus_typ = Value
					_items = Nothing
					OnPropertyChanged("iStatus_typ")
				End If
			End Set
		End Property
		''' <summary>
		''' String.Equals is ordinal and case-sensitive, so "ab" to "AB" counts as a change and
		''' raises the event. Nothing to Nothing does not, and Nothing to String.Empty does.
		''' </summary>
		Public Overridable Property sItem_cd() As String
			Get
				Return _sItem_cd
			End Get
			Set(ByVal Value As String)
				' Tracing the test: field Nothing and Value "A" makes the first clause True, which
				' short-circuits. Field "A" and Value "A" leaves every clause False. Field "A" and
				' Value Nothing makes only the third clause True. Equals is called only when Value
				' is not Nothing and the first clause was False, which means the field is not
				' Nothing either, so it never runs on a Nothing field.
				If (_sItem_cd Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sItem_cd.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sItem_cd Is Nothing)) Then
					_sItem_cd = Value
					_items = Nothing
					OnPropertyChanged("sItem_cd")
				End If
			End Set
		End Property
		''' <summary>
		''' On an instance from the dictionary constructor this field starts as String.Empty.
		''' Assigning Nothing is then a change: the first clause is False, the middle clause stops
		''' at Value Is Nothing, and the third clause is True.
		''' </summary>
		Public Overridable Property sLocation_cd() As String
			Get
				Return _sLocation_cd
			End Get
			Set(ByVal Value As String)
				If (_sLocation_cd Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sLocation_cd.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sLocation_cd Is Nothing)) Then
					_sLocation_cd = Value
					_items = Nothing
					OnPropertyChanged("sLocation_cd")
				End If
			End Set
		End Property
		''' <summary>
		''' DateTime.Equals compares ticks only. Assigning the same instant with a different Kind
		''' raises no event and keeps the old Kind in the field.
		''' </summary>
		Public Overridable Property iApply_dt() As DateTime
			Get
				Return _iApply_dt
			End Get
			Set(ByVal Value As DateTime)
				If (CObj(_iApply_dt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iApply_dt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iApply_dt) Is Nothing)) Then
					' Example: a loaded instance holding MxConstants.DATETIME_NULL changes when
					' any other instant is assigned. Assigning the same constant again raises
					' nothing, because Equals reports the two values as equal.
					_iApply_dt = Value
					_items = Nothing
					OnPropertyChanged("iApply_dt")
				End If
			End Set
		End Property
		Public Overridable Property iEntry_dt() As DateTime
			Get
				Return _iEntry_dt
			End Get
			Set(ByVal Value As DateTime)
				If (CObj(_iEntry_dt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iEntry_dt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iEntry_dt) Is Nothing)) Then
					_iEntry_dt = Value
					_items = Nothing
					OnPropertyChanged("iEntry_dt")
				End If
			End Set
		End Property
		''' <summary>
		''' OnPropertyChanged here receives "sDescription" only. A listener watching Description is
		''' not notified, even on an instance built from a DataRow where the two started with equal
		''' content.
		''' </summary>
		Public Overridable Property sDescription() As String
			Get
				Return _sDescription
			End Get
			Set(ByVal Value As String)
				If (_sDescription Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sDescription.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sDescription Is Nothing)) Then
					_sDescription = Value
					_items = Nothing
					OnPropertyChanged("sDescription")
				End If
			End Set
		End Property
		''' <summary>
		''' Double.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0. Reassigning either
		''' pair raises no event.
		''' </summary>
		Public Overridable Property fOrdered_qty() As Double 
			Get
				Return _fOrdered_qty
			End Get
			Set(ByVal Value As Double )
				' Example: after a load without this column the field is Double.MinValue.
				' Assigning 12.5 calls OnPropertyChanged, and assigning 12.5 again does nothing.
				' No check keeps the quantity non-negative or relates it to the shipped, backorder
				' or returned quantities.
				If (CObj(_fOrdered_qty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _fOrdered_qty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_fOrdered_qty) Is Nothing)) Then
					_fOrdered_qty = Value
					_items = Nothing
					OnPropertyChanged("fOrdered_qty")
				End If
			End Set
		End Property
		Public Overridable Property fShipped_qty() As Double 
			Get
				Return _fShipped_qty
			End Get
			Set(ByVal Value As Double )
				If (CObj(_fShipped_qty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _fShipped_qty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_fShipped_qty) Is Nothing)) Then
					_fShipped_qty = Value
					_items = Nothing
					OnPropertyChanged("fShipped_qty")
				End If
			End Set
		End Property
		''' <summary>
		''' fBackorder_qty is stored, not derived. Changing fOrdered_qty or fShipped_qty leaves it
		''' as it was, and setting it does not touch either of them.
		''' </summary>
		Public Overridable Property fBackorder_qty() As Double 
			Get
				Return _fBackorder_qty
			End Get
			Set(ByVal Value As Double )
				If (CObj(_fBackorder_qty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _fBackorder_qty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_fBackorder_qty) Is Nothing)) Then
					_fBackorder_qty = Value
					_items = Nothing
					OnPropertyChanged("fBackorder_qty")
				End If
			End Set
		End Property
		Public Overridable Property fReturned_qty() As Double 
			Get
				Return _fReturned_qty
			End Get
			Set(ByVal Value As Double )
				If (CObj(_fReturned_qty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _fReturned_qty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_fReturned_qty) Is Nothing)) Then
					_fReturned_qty = Value
					_items = Nothing
					OnPropertyChanged("fReturned_qty")
				End If
			End Set
		End Property
		''' <summary>
		''' sSellUnit_cd, sUnit_cd and sIVUnit_cd are three independent unit codes. Setting one does
		''' not change the others, any price or any quantity.
		''' </summary>
		Public Overridable Property sSellUnit_cd() As String
			Get
				Return _sSellUnit_cd
			End Get
			Set(ByVal Value As String)
				If (_sSellUnit_cd Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sSellUnit_cd.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sSellUnit_cd Is Nothing)) Then
					_sSellUnit_cd = Value
					_items = Nothing
					OnPropertyChanged("sSellUnit_cd")
				End If
			End Set
		End Property
		''' <summary>
		''' Decimal.Equals compares numeric value. Assigning 1.00 over 1.0 raises no event, and the
		''' field keeps the old scale.
		''' </summary>
		Public Overridable Property mSellUnitPrice_amt() As Decimal
			Get
				Return _mSellUnitPrice_amt
			End Get
			Set(ByVal Value As Decimal)
				If (CObj(_mSellUnitPrice_amt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _mSellUnitPrice_amt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_mSellUnitPrice_amt) Is Nothing)) Then
					_mSellUnitPrice_amt = Value
					_items = Nothing
					OnPropertyChanged("mSellUnitPrice_amt")
				End If
			End Set
		End Property
		''' <summary>
		''' Nothing in this class derives the extended amount from price and quantity. Setting
		''' mSellUnitPrice_amt or a quantity leaves this value as it was, so whoever changes one
		''' must also set the other.
		''' </summary>
		Public Overridable Property mSellUnitExtended_amt() As Decimal
			Get
				Return _mSellUnitExtended_amt
			End Get
			Set(ByVal Value As Decimal)
				If (CObj(_mSellUnitExtended_amt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _mSellUnitExtended_amt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_mSellUnitExtended_amt) Is Nothing)) Then
					_mSellUnitExtended_amt = Value
					_items = Nothing
					OnPropertyChanged("mSellUnitExtended_amt")
				End If
			End Set
		End Property
		Public Overridable Property sUnit_cd() As String
			Get
				Return _sUnit_cd
			End Get
			Set(ByVal Value As String)
				If (_sUnit_cd Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sUnit_cd.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sUnit_cd Is Nothing)) Then
					_sUnit_cd = Value
					_items = Nothing
					OnPropertyChanged("sUnit_cd")
				End If
			End Set
		End Property
		Public Overridable Property mUnitPrice_amt() As Decimal
			Get
				Return _mUnitPrice_amt
			End Get
			Set(ByVal Value As Decimal)
				If (CObj(_mUnitPrice_amt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _mUnitPrice_amt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_mUnitPrice_amt) Is Nothing)) Then
					_mUnitPrice_amt = Value
					_items = Nothing
					OnPropertyChanged("mUnitPrice_amt")
				End If
			End Set
		End Property
		''' <summary>
		''' Like mSellUnitExtended_amt, this is stored as given. Example: on a line with
		''' fOrdered_qty 10 and mExtended_amt 20, changing mUnitPrice_amt from 2 to 3 leaves
		''' mExtended_amt at 20 until it is assigned separately.
		''' </summary>
		Public Overridable Property mExtended_amt() As Decimal
			Get
				Return _mExtended_amt
			End Get
			Set(ByVal Value As Decimal)
				If (CObj(_mExtended_amt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _mExtended_amt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_mExtended_amt) Is Nothing)) Then
					_mExtended_amt = Value
					_items = Nothing
					OnPropertyChanged("mExtended_amt")
				End If
			End Set
		End Property
		Public Overridable Property sTax_cd() As String
			Get
				Return _sTax_cd
			End Get
			Set(ByVal Value As String)
				If (_sTax_cd Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sTax_cd.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sTax_cd Is Nothing)) Then
					_sTax_cd = Value
					_items = Nothing
					OnPropertyChanged("sTax_cd")
				End If
			End Set
		End Property
		Public Overridable Property sJob_cd() As String
			Get
				Return _sJob_cd
			End Get
			Set(ByVal Value As String)
				If (_sJob_cd Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sJob_cd.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sJob_cd Is Nothing)) Then
					_sJob_cd = Value
					_items = Nothing
					OnPropertyChanged("sJob_cd")
				End If
			End Set
		End Property
		Public Overridable Property sRevenueAcct_cd() As String
			Get
				Return _sRevenueAcct_cd
			End Get
			Set(ByVal Value As String)
				If (_sRevenueAcct_cd Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sRevenueAcct_cd.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sRevenueAcct_cd Is Nothing)) Then
					_sRevenueAcct_cd = Value
					_items = Nothing
					OnPropertyChanged("sRevenueAcct_cd")
				End If
			End Set
		End Property
		Public Overridable Property mCost_amt() As Decimal
			Get
				Return _mCost_amt
			End Get
			Set(ByVal Value As Decimal)
				If (CObj(_mCost_amt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _mCost_amt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_mCost_amt) Is Nothing)) Then
					_mCost_amt = Value
					_items = Nothing
					OnPropertyChanged("mCost_amt")
				End If
			End Set
		End Property
		''' <summary>
		''' The tax amount and fTax_pc are set through separate setters and each raises its own
		''' event. A listener that recomputes from both may run once after the first assignment,
		''' while the pair is still inconsistent.
		''' </summary>
		Public Overridable Property mTax_amt() As Decimal
			Get
				Return _mTax_amt
			End Get
			Set(ByVal Value As Decimal)
				If (CObj(_mTax_amt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _mTax_amt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_mTax_amt) Is Nothing)) Then
					_mTax_amt = Value
					_items = Nothing
					OnPropertyChanged("mTax_amt")
				End If
			End Set
		End Property
		Public Overridable Property fTax_pc() As Double 
			Get
				Return _fTax_pc
			End Get
			Set(ByVal Value As Double )
				If (CObj(_fTax_pc) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _fTax_pc.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_fTax_pc) Is Nothing)) Then
					_fTax_pc = Value
					_items = Nothing
					OnPropertyChanged("fTax_pc")
				End If
			End Set
		End Property
		Public Overridable Property mDiscount_amt() As Decimal
			Get
				Return _mDiscount_amt
			End Get
			Set(ByVal Value As Decimal)
				If (CObj(_mDiscount_amt) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _mDiscount_amt.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_mDiscount_amt) Is Nothing)) Then
					_mDiscount_amt = Value
					_items = Nothing
					OnPropertyChanged("mDiscount_amt")
				End If
			End Set
		End Property
		Public Overridable Property fDiscount_pc() As Double 
			Get
				Return _fDiscount_pc
			End Get
			Set(ByVal Value As Double )
				If (CObj(_fDiscount_pc) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _fDiscount_pc.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_fDiscount_pc) Is Nothing)) Then
					_fDiscount_pc = Value
					_items = Nothing
					OnPropertyChanged("fDiscount_pc")
				End If
			End Set
		End Property
		Public Overridable Property sIVUnit_cd() As String
			Get
				Return _sIVUnit_cd
			End Get
			Set(ByVal Value As String)
				If (_sIVUnit_cd Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _sIVUnit_cd.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _sIVUnit_cd Is Nothing)) Then
					_sIVUnit_cd = Value
					_items = Nothing
					OnPropertyChanged("sIVUnit_cd")
				End If
			End Set
		End Property
		''' <summary>
		''' fInIVUnit_qty and fConversionRate are independent setters. Assigning a new rate raises
		''' only the fConversionRate event and leaves this quantity unchanged.
		''' </summary>
		Public Overridable Property fInIVUnit_qty() As Double 
			Get
				Return _fInIVUnit_qty
			End Get
			Set(ByVal Value As Double )
				If (CObj(_fInIVUnit_qty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _fInIVUnit_qty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_fInIVUnit_qty) Is Nothing)) Then
					_fInIVUnit_qty = Value
					_items = Nothing
					OnPropertyChanged("fInIVUnit_qty")
				End If
			End Set
		End Property
		Public Overridable Property iItem_typ() As Int32
			Get
				Return _iItem_typ
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iItem_typ) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iItem_typ.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iItem_typ) Is Nothing)) Then
					_iItem_typ = Value
					_items = Nothing
					OnPropertyChanged("iItem_typ")
				End If
			End Set
		End Property
		Public Overridable Property fConversionRate() As Double 
			Get
				Return _fConversionRate
			End Get
			Set(ByVal Value As Double )
				If (CObj(_fConversionRate) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _fConversionRate.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_fConversionRate) Is Nothing)) Then
					_fConversionRate = Value
					_items = Nothing
					OnPropertyChanged("fConversionRate")
				End If
			End Set
		End Property
		Public Overridable Property iLine_id() As Int32
			Get
				Return _iLine_id
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iLine_id) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iLine_id.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iLine_id) Is Nothing)) Then
					_iLine_id = Value
					_items = Nothing
					OnPropertyChanged("iLine_id")
				End If
			End Set
		End Property
		Public Overridable Property iKit_id() As Int32
			Get
				Return _iKit_id
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iKit_id) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iKit_id.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iKit_id) Is Nothing)) Then
					_iKit_id = Value
					_items = Nothing
					OnPropertyChanged("iKit_id")
				End If
			End Set
		End Property
		Public Overridable Property iSourceDetail_num() As Int32
			Get
				Return _iSourceDetail_num
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iSourceDetail_num) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iSourceDetail_num.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iSourceDetail_num) Is Nothing)) Then
					_iSourceDetail_num = Value
					_items = Nothing
					OnPropertyChanged("iSourceDetail_num")
				End If
			End Set
		End Property
		''' <summary>
		''' EntityID is declared in this class as an Overridable property. Its event name and Items
		''' key are "EntityID", matching the column read by every loading constructor.
		''' </summary>
		Public Overridable Property EntityID() As Int64
			Get
				Return _entityID
			End Get
			Set(ByVal Value As Int64)
				If (CObj(_entityID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _entityID.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing)) Then
					_entityID = Value
					_items = Nothing
					OnPropertyChanged("EntityID")
				End If
			End Set
		End Property
		Public Overridable Property ItemID() As Int64
			Get
				Return _itemID
			End Get
			Set(ByVal Value As Int64)
				If (CObj(_itemID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _itemID.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing)) Then
					_itemID = Value
					_items = Nothing
					OnPropertyChanged("ItemID")
				End If
			End Set
		End Property
		Public Overridable Property SupplyOrderDate() As DateTime 
			Get
				Return _supplyOrderDate
			End Get
			Set(ByVal Value As DateTime)
				If (CObj(_supplyOrderDate) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _supplyOrderDate.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_supplyOrderDate) Is Nothing)) Then
					_supplyOrderDate = Value
					_items = Nothing
					OnPropertyChanged("SupplyOrderDate")
				End If
			End Set
		End Property
		''' <summary>
		''' Any Int32 is accepted, not just 0 and 1. A value such as 2 is stored and calls
		''' OnPropertyChanged like any other change.
		''' </summary>
		Public Overridable Property iTaxableFlag() As Int32
			Get
				Return _iTaxableFlag
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_iTaxableFlag) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _iTaxableFlag.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_iTaxableFlag) Is Nothing)) Then
					_iTaxableFlag = Value
					_items = Nothing
					OnPropertyChanged("iTaxableFlag")
				End If
			End Set
		End Property
		''' <summary>
		''' SortOrder is only stored. Nothing here re-sorts any collection when it changes, so a
		''' list ordered by this value must be re-sorted by the code that holds it.
		''' </summary>
		Public Overridable Property SortOrder() As Int32 
			Get
				Return _sortOrder
			End Get
			Set(ByVal Value As Int32 )
				If (CObj(_sortOrder) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _sortOrder.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing)) Then
					_sortOrder = Value
					_items = Nothing
					OnPropertyChanged("SortOrder")
				End If
			End Set
		End Property
		Public Overridable Property LotNumber() As String
			Get
				Return _lotNumber
			End Get
			Set(ByVal Value As String)
				If (_lotNumber Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _lotNumber.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _lotNumber Is Nothing)) Then
					_lotNumber = Value
					_items = Nothing
					OnPropertyChanged("LotNumber")
				End If
			End Set
		End Property
		''' <summary>
		''' VendorShippedQty, AuthorisedOrderQty, OverReceive, Short, Damaged, LowQuality and
		''' OverShelf are seven independent Double quantities. No member here checks that they add
		''' up to any ordered or shipped figure.
		''' </summary>
		Public Overridable Property VendorShippedQty() As Double 
			Get
				Return _vendorShippedQty
			End Get
			Set(ByVal Value As Double )
				If (CObj(_vendorShippedQty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _vendorShippedQty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_vendorShippedQty) Is Nothing)) Then
					_vendorShippedQty = Value
					_items = Nothing
					OnPropertyChanged("VendorShippedQty")
				End If
			End Set
		End Property
		Public Overridable Property AuthorisedOrderQty() As Double 
			Get
				Return _authorisedOrderQty
			End Get
			Set(ByVal Value As Double )
				If (CObj(_authorisedOrderQty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _authorisedOrderQty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_authorisedOrderQty) Is Nothing)) Then
					_authorisedOrderQty = Value
					_items = Nothing
					OnPropertyChanged("AuthorisedOrderQty")
				End If
			End Set
		End Property
		Public Overridable Property OverReceive() As Double 
			Get
				Return _overReceive
			End Get
			Set(ByVal Value As Double )
				If (CObj(_overReceive) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _overReceive.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_overReceive) Is Nothing)) Then
					_overReceive = Value
					_items = Nothing
					OnPropertyChanged("OverReceive")
				End If
			End Set
		End Property
		''' <summary>
		''' The brackets are needed because Short is a type keyword. The event name and the Items
		''' key are the plain text "Short".
		''' </summary>
		Public Overridable Property [Short]() As Double 
			Get
				' Outside the class this is reached as obj.Short. After a dot the keyword needs no
				' brackets, as the Empty setup shows with .Short.
				Return _short
			End Get
			Set(ByVal Value As Double )
				If (CObj(_short) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _short.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_short) Is Nothing)) Then
					_short = Value
					_items = Nothing
					' The name passed is Short without brackets. Reflection reports the property
					' under that same plain name.
					OnPropertyChanged("Short")
				End If
			End Set
		End Property
		Public Overridable Property Damaged() As Double 
			Get
				Return _damaged
			End Get
			Set(ByVal Value As Double )
				If (CObj(_damaged) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _damaged.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_damaged) Is Nothing)) Then
					_damaged = Value
					_items = Nothing
					OnPropertyChanged("Damaged")
				End If
			End Set
		End Property
		Public Overridable Property LowQuality() As Double 
			Get
				Return _lowQuality
			End Get
			Set(ByVal Value As Double )
				If (CObj(_lowQuality) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _lowQuality.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_lowQuality) Is Nothing)) Then
					_lowQuality = Value
					_items = Nothing
					OnPropertyChanged("LowQuality")
				End If
			End Set
		End Property
		Public Overridable Property OverShelf() As Double 
			Get
				Return _overShelf
			End Get
			Set(ByVal Value As Double )
				If (CObj(_overShelf) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _overShelf.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_overShelf) Is Nothing)) Then
					_overShelf = Value
					_items = Nothing
					OnPropertyChanged("OverShelf")
				End If
			End Set
		End Property
		Public Overridable Property Comments() As String
			Get
				Return _comments
			End Get
			Set(ByVal Value As String)
				If (_comments Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _comments.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _comments Is Nothing)) Then
					_comments = Value
					_items = Nothing
					OnPropertyChanged("Comments")
				End If
			End Set
		End Property
		''' <summary>
		''' After New() the field starts False, so a first assignment of False raises nothing. Only
		''' a flip to True does.
		''' </summary>
		Public Overridable Property AddedOnReceive() As Boolean
			Get
				Return _addedOnReceive
			End Get
			Set(ByVal Value As Boolean)
				' Boolean.Equals compares the two values. With the field True, assigning True
				' again raises nothing, and assigning False calls OnPropertyChanged and clears
				' Items.
				If (CObj(_addedOnReceive) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _addedOnReceive.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_addedOnReceive) Is Nothing)) Then
					_addedOnReceive = Value
					_items = Nothing
					OnPropertyChanged("AddedOnReceive")
				End If
			End Set
		End Property
		Public Overridable Property DisplayReceiveUnit() As String
			Get
				Return _displayReceiveUnit
			End Get
			Set(ByVal Value As String)
				If (_displayReceiveUnit Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _displayReceiveUnit.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _displayReceiveUnit Is Nothing)) Then
					_displayReceiveUnit = Value
					_items = Nothing
					OnPropertyChanged("DisplayReceiveUnit")
				End If
			End Set
		End Property
		Public Overridable Property ReceiveUnit() As String
			Get
				Return _receiveUnit
			End Get
			Set(ByVal Value As String)
				If (_receiveUnit Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _receiveUnit.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _receiveUnit Is Nothing)) Then
					_receiveUnit = Value
					_items = Nothing
					OnPropertyChanged("ReceiveUnit")
				End If
			End Set
		End Property
		''' <summary>
		''' ItemCode and sItem_cd are separate properties. Assigning ItemCode leaves sItem_cd
		''' untouched and raises only the ItemCode event, even on a DataRow-loaded instance where
		''' they began equal.
		''' </summary>
		Public Overridable Property ItemCode() As String
			Get
				Return _itemCode
			End Get
			Set(ByVal Value As String)
				If (_itemCode Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _itemCode.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _itemCode Is Nothing)) Then
					_itemCode = Value
					_items = Nothing
					OnPropertyChanged("ItemCode")
				End If
			End Set
		End Property
		Public Overridable Property Description() As String
			Get
				Return _description
			End Get
			Set(ByVal Value As String)
				If (_description Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _description.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _description Is Nothing)) Then
					_description = Value
					_items = Nothing
					OnPropertyChanged("Description")
				End If
			End Set
		End Property
		Public Overridable Property LocationSortOrder() As Int32
			Get
				Return _locationSortOrder
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_locationSortOrder) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _locationSortOrder.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_locationSortOrder) Is Nothing)) Then
					_locationSortOrder = Value
					_items = Nothing
					OnPropertyChanged("LocationSortOrder")
				End If
			End Set
		End Property
		Public Overridable Property TravelPath() As Int32
			Get
				Return _travelPath
			End Get
			Set(ByVal Value As Int32)
				If (CObj(_travelPath) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _travelPath.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_travelPath) Is Nothing)) Then
					_travelPath = Value
					_items = Nothing
					OnPropertyChanged("TravelPath")
				End If
			End Set
		End Property
		''' <summary>
		''' Group is not a reserved word in Visual Basic, so the brackets here are optional; the
		''' constructor's unbracketed parameter named group compiles. The event name and Items key
		''' are the plain text "Group".
		''' </summary>
		Public Overridable Property [Group]() As String
			Get
				Return _group
			End Get
			Set(ByVal Value As String)
				If (_group Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _group.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _group Is Nothing)) Then
					_group = Value
					_items = Nothing
					OnPropertyChanged("Group")
				End If
			End Set
		End Property
		Public Overridable Property SubGroup() As String
			Get
				Return _subGroup
			End Get
			Set(ByVal Value As String)
				If (_subGroup Is Nothing AndAlso Not Value Is Nothing) OrElse _
					(Not Value Is Nothing AndAlso Not _subGroup.Equals(Value) OrElse _
					(Value Is Nothing AndAlso Not _subGroup Is Nothing)) Then
					_subGroup = Value
					_items = Nothing
					OnPropertyChanged("SubGroup")
				End If
			End Set
		End Property
		''' <summary>
		''' The Equals test compares full 64-bit values. Example: 4294967296 and 0 are different
		''' here, although both give 0 if narrowed to their low 32 bits.
		''' </summary>
		Public Overridable Property VendorItemSortOrder() As Int64
			Get
				Return _vendorItemSortOrder
			End Get
			Set(ByVal Value As Int64)
				If (CObj(_vendorItemSortOrder) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _vendorItemSortOrder.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_vendorItemSortOrder) Is Nothing)) Then
					_vendorItemSortOrder = Value
					_items = Nothing
					OnPropertyChanged("VendorItemSortOrder")
				End If
			End Set
		End Property
		Public Overridable Property CapturedReceiveQty() As Double 
			Get
				Return _capturedReceiveQty
			End Get
			Set(ByVal Value As Double )
				If (CObj(_capturedReceiveQty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _capturedReceiveQty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_capturedReceiveQty) Is Nothing)) Then
					_capturedReceiveQty = Value
					_items = Nothing
					OnPropertyChanged("CapturedReceiveQty")
				End If
			End Set
		End Property
		Public Overridable Property CapturedReturnQty() As Double 
			Get
				Return _capturedReturnQty
			End Get
			Set(ByVal Value As Double )
				If (CObj(_capturedReturnQty) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
					(Not CObj(Value) Is Nothing AndAlso Not _capturedReturnQty.Equals(Value) OrElse _
					(CObj(Value) Is Nothing AndAlso Not CObj(_capturedReturnQty) Is Nothing)) Then
					_capturedReturnQty = Value
					_items = Nothing
					OnPropertyChanged("CapturedReturnQty")
				End If
			End Set
		End Property
#End Region

#Region " Constructors "
		''' <summary>
		''' Fields keep the CLR defaults (0, Nothing, False, DateTime.MinValue), not the MinValue
		''' sentinels used by the loading constructors and Empty. A new instance from here is not
		''' equal in content to Empty.
		''' </summary>
		Public Sub New()
			' No setter runs, so OnPropertyChanged is never called and _items stays Nothing until
			' Items is first read.
			MyBase.New()
		End Sub

		''' <summary>
		''' Assigns every field directly, so no PropertyChanged event is raised and Items is built
		''' fresh on first read. The arguments are taken as given, with no sentinel substitution.
		''' </summary>
		Public Sub New( _
			ByVal transactionSupplyOrderDetailID As Int64, _
			ByVal iTransaction_typ As Int32, _
			ByVal iTransaction_num As Int32, _
			ByVal iDetail_num As Int32, _
			ByVal iStatus_typ As Int32, _
			ByVal sItem_cd As String, _
			ByVal sLocation_cd As String, _
			ByVal iApply_dt As DateTime, _
			ByVal iEntry_dt As DateTime, _
			ByVal sDescription As String, _
			ByVal fOrdered_qty As Double , _
			ByVal fShipped_qty As Double , _
			ByVal fBackorder_qty As Double , _
			ByVal fReturned_qty As Double , _
			ByVal sSellUnit_cd As String, _
			ByVal mSellUnitPrice_amt As Decimal, _
			ByVal mSellUnitExtended_amt As Decimal, _
			ByVal sUnit_cd As String, _
			ByVal mUnitPrice_amt As Decimal, _
			ByVal mExtended_amt As Decimal, _
			ByVal sTax_cd As String, _
			ByVal sJob_cd As String, _
			ByVal sRevenueAcct_cd As String, _
			ByVal mCost_amt As Decimal, _
			ByVal mTax_amt As Decimal, _
			ByVal fTax_pc As Double , _
			ByVal mDiscount_amt As Decimal, _
			ByVal fDiscount_pc As Double , _
			ByVal sIVUnit_cd As String, _
			ByVal fInIVUnit_qty As Double , _
			ByVal iItem_typ As Int32, _
			ByVal fConversionRate As Double , _
			ByVal iLine_id As Int32, _
			ByVal iKit_id As Int32, _
			ByVal iSourceDetail_num As Int32, _
			ByVal entityID As Int64, _
			ByVal itemID As Int64, _
			ByVal supplyOrderDate As DateTime , _
			ByVal iTaxableFlag As Int32, _
			ByVal sortOrder As Int32 , _
			ByVal lotNumber As String, _
			ByVal vendorShippedQty As Double , _
			ByVal authorisedOrderQty As Double , _
			ByVal overReceive As Double , _
			ByVal [short] As Double , _
			ByVal damaged As Double , _
			ByVal lowQuality As Double , _
			ByVal overShelf As Double , _
			ByVal comments As String, _
			ByVal addedOnReceive As Boolean, _
			ByVal displayReceiveUnit As String, _
			ByVal receiveUnit As String, _
			ByVal itemCode As String, _
			ByVal description As String, _
			ByVal locationSortOrder As Int32, _
			ByVal travelPath As Int32, _
			ByVal group As String, _
			ByVal subGroup As String, _
			ByVal vendorItemSortOrder As Int64, _
			ByVal capturedReceiveQty As Double , _
			ByVal capturedReturnQty As Double )

			' Arguments are positional. Two neighbouring parameters of the same type, such as
			' fOrdered_qty and fShipped_qty or mUnitPrice_amt and mExtended_amt, swap without any
			' error if a caller passes them in the wrong order.
			_transactionSupplyOrderDetailID = transactionSupplyOrderDetailID
			_iTransaction_typ = iTransaction_typ
			_iTransaction_num = iTransaction_num
			_iDetail_num = iDetail_num
			_iStatus_typ = iStatus_typ
			' The field keeps the same string reference the caller passed. This is harmless
			' because String is immutable. A Nothing argument stays Nothing here, with no
			' substitution of String.Empty.
			_sItem_cd = sItem_cd
			_sLocation_cd = sLocation_cd
			_iApply_dt = iApply_dt
			_iEntry_dt = iEntry_dt
			_sDescription = sDescription
			_fOrdered_qty = fOrdered_qty
			_fShipped_qty = fShipped_qty
			_fBackorder_qty = fBackorder_qty
			_fReturned_qty = fReturned_qty
			_sSellUnit_cd = sSellUnit_cd
			_mSellUnitPrice_amt = mSellUnitPrice_amt
			_mSellUnitExtended_amt = mSellUnitExtended_amt
			_sUnit_cd = sUnit_cd
			_mUnitPrice_amt = mUnitPrice_amt
			_mExtended_amt = mExtended_amt
			_sTax_cd = sTax_cd
			_sJob_cd = sJob_cd
			_sRevenueAcct_cd = sRevenueAcct_cd
			_mCost_amt = mCost_amt
			_mTax_amt = mTax_amt
			_fTax_pc = fTax_pc
			_mDiscount_amt = mDiscount_amt
			_fDiscount_pc = fDiscount_pc
			_sIVUnit_cd = sIVUnit_cd
			_fInIVUnit_qty = fInIVUnit_qty
			_iItem_typ = iItem_typ
			_fConversionRate = fConversionRate
			_iLine_id = iLine_id
			_iKit_id = iKit_id
			_iSourceDetail_num = iSourceDetail_num
			_entityID = entityID
			_itemID = itemID
			_supplyOrderDate = supplyOrderDate
			_iTaxableFlag = iTaxableFlag
			_sortOrder = sortOrder
			_lotNumber = lotNumber
			_vendorShippedQty = vendorShippedQty
			_authorisedOrderQty = authorisedOrderQty
			_overReceive = overReceive
			' The parameter is bracketed for the same keyword reason as the Short property.
			_short = [short]
			_damaged = damaged
			_lowQuality = lowQuality
			_overShelf = overShelf
			_comments = comments
			_addedOnReceive = addedOnReceive
			_displayReceiveUnit = displayReceiveUnit
			_receiveUnit = receiveUnit
			_itemCode = itemCode
			_description = description
			_locationSortOrder = locationSortOrder
			_travelPath = travelPath
			' Visual Basic identifiers ignore case, so each parameter hides the property it
			' matches: group hides Group, description hides Description, and so on. Writing Group
			' = group would assign the parameter to itself, which is why every assignment targets
			' the underscored field.
			_group = group
			_subGroup = subGroup
			_vendorItemSortOrder = vendorItemSortOrder
			_capturedReceiveQty = capturedReceiveQty
			' _items is never set here, so the first read of Items snapshots exactly these
			' arguments.
			_capturedReturnQty = capturedReturnQty
		End Sub

		''' <summary>
		''' The third argument of each read is the value used when the row gives none: MinValue for
		''' numbers, MxConstants.DATETIME_NULL for dates, Nothing for strings and False for the
		''' flag. Column names must match the strings below exactly.
		''' </summary>
		Public Sub New(ByVal row As DataRow)
			' Populate properties if possible
			_transactionSupplyOrderDetailID = TryGetValueFromRow(Of Int64)(row, "TransactionSupplyOrderDetailID", Int64.MinValue)
			' The generic argument matches the field type, for example Of Int32 for
			' _iTransaction_typ, so the assignment needs no conversion. Changing a field's type
			' means changing its Of argument and fallback in all three loading constructors.
			_iTransaction_typ = TryGetValueFromRow(Of Int32)(row, "iTransaction_typ", Int32.MinValue)
			_iTransaction_num = TryGetValueFromRow(Of Int32)(row, "iTransaction_num", Int32.MinValue)
			_iDetail_num = TryGetValueFromRow(Of Int32)(row, "iDetail_num", Int32.MinValue)
			_iStatus_typ = TryGetValueFromRow(Of Int32)(row, "iStatus_typ", Int32.MinValue)
			_sItem_cd = TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
			_sLocation_cd = TryGetValueFromRow(Of String)(row, "sLocation_cd", Nothing)
			_iApply_dt = TryGetValueFromRow(Of DateTime)(row, "iApply_dt", MxConstants.DATETIME_NULL)
			_iEntry_dt = TryGetValueFromRow(Of DateTime)(row, "iEntry_dt", MxConstants.DATETIME_NULL)
			_sDescription = TryGetValueFromRow(Of String)(row, "sDescription", Nothing)
			' Double.MinValue marks "no value". It survives arithmetic without an error. For
			' example, Double.MinValue + 10 is still about -1.8E308, so a missing quantity shows
			' up as a huge negative total rather than failing.
			_fOrdered_qty = TryGetValueFromRow(Of Double)(row, "fOrdered_qty", Double.MinValue)
			_fShipped_qty = TryGetValueFromRow(Of Double)(row, "fShipped_qty", Double.MinValue)
			_fBackorder_qty = TryGetValueFromRow(Of Double)(row, "fBackorder_qty", Double.MinValue)
			_fReturned_qty = TryGetValueFromRow(Of Double)(row, "fReturned_qty", Double.MinValue)
			_sSellUnit_cd = TryGetValueFromRow(Of String)(row, "sSellUnit_cd", Nothing)
			' Decimal.MinValue marks "no value". Unlike Double, Decimal arithmetic that goes below
			' it throws OverflowException. For example, Decimal.MinValue - 1 throws, so test for
			' the sentinel before subtracting discounts or tax.
			_mSellUnitPrice_amt = TryGetValueFromRow(Of Decimal)(row, "mSellUnitPrice_amt", Decimal.MinValue)
			_mSellUnitExtended_amt = TryGetValueFromRow(Of Decimal)(row, "mSellUnitExtended_amt", Decimal.MinValue)
			_sUnit_cd = TryGetValueFromRow(Of String)(row, "sUnit_cd", Nothing)
			_mUnitPrice_amt = TryGetValueFromRow(Of Decimal)(row, "mUnitPrice_amt", Decimal.MinValue)
			_mExtended_amt = TryGetValueFromRow(Of Decimal)(row, "mExtended_amt", Decimal.MinValue)
			_sTax_cd = TryGetValueFromRow(Of String)(row, "sTax_cd", Nothing)
			_sJob_cd = TryGetValueFromRow(Of String)(row, "sJob_cd", Nothing)
			_sRevenueAcct_cd = TryGetValueFromRow(Of String)(row, "sRevenueAcct_cd", Nothing)
			_mCost_amt = TryGetValueFromRow(Of Decimal)(row, "mCost_amt", Decimal.MinValue)
			_mTax_amt = TryGetValueFromRow(Of Decimal)(row, "mTax_amt", Decimal.MinValue)
			_fTax_pc = TryGetValueFromRow(Of Double)(row, "fTax_pc", Double.MinValue)
			_mDiscount_amt = TryGetValueFromRow(Of Decimal)(row, "mDiscount_amt", Decimal.MinValue)
			_fDiscount_pc = TryGetValueFromRow(Of Double)(row, "fDiscount_pc", Double.MinValue)
			_sIVUnit_cd = TryGetValueFromRow(Of String)(row, "sIVUnit_cd", Nothing)
			_fInIVUnit_qty = TryGetValueFromRow(Of Double)(row, "fInIVUnit_qty", Double.MinValue)
			_iItem_typ = TryGetValueFromRow(Of Int32)(row, "iItem_typ", Int32.MinValue)
			_fConversionRate = TryGetValueFromRow(Of Double)(row, "fConversionRate", Double.MinValue)
			_iLine_id = TryGetValueFromRow(Of Int32)(row, "iLine_id", Int32.MinValue)
			_iKit_id = TryGetValueFromRow(Of Int32)(row, "iKit_id", Int32.MinValue)
			_iSourceDetail_num = TryGetValueFromRow(Of Int32)(row, "iSourceDetail_num", Int32.MinValue)
			' Identifier columns fall back to Int64.MinValue, not 0. A row without EntityID gives
			' an instance whose EntityID can never equal a real identifier of 0.
			_entityID = TryGetValueFromRow(Of Int64)(row, "EntityID", Int64.MinValue)
			_itemID = TryGetValueFromRow(Of Int64)(row, "ItemID", Int64.MinValue)
			_supplyOrderDate = TryGetValueFromRow(Of DateTime)(row, "SupplyOrderDate", MxConstants.DATETIME_NULL)
			_iTaxableFlag = TryGetValueFromRow(Of Int32)(row, "iTaxableFlag", Int32.MinValue)
			_sortOrder = TryGetValueFromRow(Of Int32)(row, "SortOrder", Int32.MinValue)
			_lotNumber = TryGetValueFromRow(Of String)(row, "LotNumber", Nothing)
			_vendorShippedQty = TryGetValueFromRow(Of Double)(row, "VendorShippedQty", Double.MinValue)
			_authorisedOrderQty = TryGetValueFromRow(Of Double)(row, "AuthorisedOrderQty", Double.MinValue)
			_overReceive = TryGetValueFromRow(Of Double)(row, "OverReceive", Double.MinValue)
			' The column string is Short without brackets; only the Visual Basic identifier needs
			' them.
			_short = TryGetValueFromRow(Of Double)(row, "Short", Double.MinValue)
			_damaged = TryGetValueFromRow(Of Double)(row, "Damaged", Double.MinValue)
			_lowQuality = TryGetValueFromRow(Of Double)(row, "LowQuality", Double.MinValue)
			_overShelf = TryGetValueFromRow(Of Double)(row, "OverShelf", Double.MinValue)
			_comments = TryGetValueFromRow(Of String)(row, "Comments", Nothing)
			_addedOnReceive = TryGetValueFromRow(Of Boolean)(row, "AddedOnReceive", False)
			_displayReceiveUnit = TryGetValueFromRow(Of String)(row, "DisplayReceiveUnit", Nothing)
			_receiveUnit = TryGetValueFromRow(Of String)(row, "ReceiveUnit", Nothing)
			_itemCode = TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
			_description = TryGetValueFromRow(Of String)(row, "Description", Nothing)
			_locationSortOrder = TryGetValueFromRow(Of Int32)(row, "LocationSortOrder", Int32.MinValue)
			_travelPath = TryGetValueFromRow(Of Int32)(row, "TravelPath", Int32.MinValue)
			_group = TryGetValueFromRow(Of String)(row, "Group", Nothing)
			_subGroup = TryGetValueFromRow(Of String)(row, "SubGroup", Nothing)
			_vendorItemSortOrder = TryGetValueFromRow(Of Int64)(row, "VendorItemSortOrder", Int64.MinValue)
			_capturedReceiveQty = TryGetValueFromRow(Of Double)(row, "CapturedReceiveQty", Double.MinValue)
			' This is the last field read from the row. At this point every field holds either a
			' row value or its fallback, and only then does NewExtended replace the two display
			' fields.
			_capturedReturnQty = TryGetValueFromRow(Of Double)(row, "CapturedReturnQty", Double.MinValue)
			' This must stay after the ItemCode and Description reads. NewExtended overwrites
			' _itemCode and _description from the sItem_cd and sDescription columns, so for a
			' DataRow load those two properties always mirror the detail columns. Only this
			' constructor calls NewExtended. Reader and dictionary loads keep the ItemCode and
			' Description columns as read.
			Call NewExtended(row)
		End Sub

		' The reader will be closed
		Public Sub New(ByVal reader As IDataReader)
			' Always closes the reader after copying the current row, so this overload suits
			' single-row results only.
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' The reader must already be positioned on a row, after a successful Read(). Only that
		''' current row is copied. Pass False for closeAfterRead to keep the reader open and build
		''' one instance per row in a loop.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			' Populate properties if possible
			_transactionSupplyOrderDetailID = TryGetValueFromReader(Of Int64)(reader, "TransactionSupplyOrderDetailID", Int64.MinValue)
			_iTransaction_typ = TryGetValueFromReader(Of Int32)(reader, "iTransaction_typ", Int32.MinValue)
			_iTransaction_num = TryGetValueFromReader(Of Int32)(reader, "iTransaction_num", Int32.MinValue)
			_iDetail_num = TryGetValueFromReader(Of Int32)(reader, "iDetail_num", Int32.MinValue)
			_iStatus_typ = TryGetValueFromReader(Of Int32)(reader, "iStatus_typ", Int32.MinValue)
			_sItem_cd = TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
			_sLocation_cd = TryGetValueFromReader(Of String)(reader, "sLocation_cd", Nothing)
			_iApply_dt = TryGetValueFromReader(Of DateTime)(reader, "iApply_dt", MxConstants.DATETIME_NULL)
			_iEntry_dt = TryGetValueFromReader(Of DateTime)(reader, "iEntry_dt", MxConstants.DATETIME_NULL)
			_sDescription = TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
			' Quantities use the same Double.MinValue fallback as the DataRow load, so a missing
			' quantity looks the same whichever of the two loads built the instance.
			_fOrdered_qty = TryGetValueFromReader(Of Double)(reader, "fOrdered_qty", Double.MinValue)
			_fShipped_qty = TryGetValueFromReader(Of Double)(reader, "fShipped_qty", Double.MinValue)
			_fBackorder_qty = TryGetValueFromReader(Of Double)(reader, "fBackorder_qty", Double.MinValue)
			_fReturned_qty = TryGetValueFromReader(Of Double)(reader, "fReturned_qty", Double.MinValue)
			_sSellUnit_cd = TryGetValueFromReader(Of String)(reader, "sSellUnit_cd", Nothing)
			_mSellUnitPrice_amt = TryGetValueFromReader(Of Decimal)(reader, "mSellUnitPrice_amt", Decimal.MinValue)
			_mSellUnitExtended_amt = TryGetValueFromReader(Of Decimal)(reader, "mSellUnitExtended_amt", Decimal.MinValue)
			_sUnit_cd = TryGetValueFromReader(Of String)(reader, "sUnit_cd", Nothing)
			_mUnitPrice_amt = TryGetValueFromReader(Of Decimal)(reader, "mUnitPrice_amt", Decimal.MinValue)
			_mExtended_amt = TryGetValueFromReader(Of Decimal)(reader, "mExtended_amt", Decimal.MinValue)
			_sTax_cd = TryGetValueFromReader(Of String)(reader, "sTax_cd", Nothing)
			_sJob_cd = TryGetValueFromReader(Of String)(reader, "sJob_cd", Nothing)
			_sRevenueAcct_cd = TryGetValueFromReader(Of String)(reader, "sRevenueAcct_cd", Nothing)
			_mCost_amt = TryGetValueFromReader(Of Decimal)(reader, "mCost_amt", Decimal.MinValue)
			_mTax_amt = TryGetValueFromReader(Of Decimal)(reader, "mTax_amt", Decimal.MinValue)
			_fTax_pc = TryGetValueFromReader(Of Double)(reader, "fTax_pc", Double.MinValue)
			_mDiscount_amt = TryGetValueFromReader(Of Decimal)(reader, "mDiscount_amt", Decimal.MinValue)
			_fDiscount_pc = TryGetValueFromReader(Of Double)(reader, "fDiscount_pc", Double.MinValue)
			_sIVUnit_cd = TryGetValueFromReader(Of String)(reader, "sIVUnit_cd", Nothing)
			_fInIVUnit_qty = TryGetValueFromReader(Of Double)(reader, "fInIVUnit_qty", Double.MinValue)
			_iItem_typ = TryGetValueFromReader(Of Int32)(reader, "iItem_typ", Int32.MinValue)
			_fConversionRate = TryGetValueFromReader(Of Double)(reader, "fConversionRate", Double.MinValue)
			_iLine_id = TryGetValueFromReader(Of Int32)(reader, "iLine_id", Int32.MinValue)
			_iKit_id = TryGetValueFromReader(Of Int32)(reader, "iKit_id", Int32.MinValue)
			_iSourceDetail_num = TryGetValueFromReader(Of Int32)(reader, "iSourceDetail_num", Int32.MinValue)
			_entityID = TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
			_itemID = TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
			_supplyOrderDate = TryGetValueFromReader(Of DateTime)(reader, "SupplyOrderDate", MxConstants.DATETIME_NULL)
			_iTaxableFlag = TryGetValueFromReader(Of Int32)(reader, "iTaxableFlag", Int32.MinValue)
			_sortOrder = TryGetValueFromReader(Of Int32)(reader, "SortOrder", Int32.MinValue)
			_lotNumber = TryGetValueFromReader(Of String)(reader, "LotNumber", Nothing)
			_vendorShippedQty = TryGetValueFromReader(Of Double)(reader, "VendorShippedQty", Double.MinValue)
			_authorisedOrderQty = TryGetValueFromReader(Of Double)(reader, "AuthorisedOrderQty", Double.MinValue)
			_overReceive = TryGetValueFromReader(Of Double)(reader, "OverReceive", Double.MinValue)
			_short = TryGetValueFromReader(Of Double)(reader, "Short", Double.MinValue)
			_damaged = TryGetValueFromReader(Of Double)(reader, "Damaged", Double.MinValue)
			_lowQuality = TryGetValueFromReader(Of Double)(reader, "LowQuality", Double.MinValue)
			_overShelf = TryGetValueFromReader(Of Double)(reader, "OverShelf", Double.MinValue)
			_comments = TryGetValueFromReader(Of String)(reader, "Comments", Nothing)
			_addedOnReceive = TryGetValueFromReader(Of Boolean)(reader, "AddedOnReceive", False)
			_displayReceiveUnit = TryGetValueFromReader(Of String)(reader, "DisplayReceiveUnit", Nothing)
			_receiveUnit = TryGetValueFromReader(Of String)(reader, "ReceiveUnit", Nothing)
			_itemCode = TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
			_description = TryGetValueFromReader(Of String)(reader, "Description", Nothing)
			_locationSortOrder = TryGetValueFromReader(Of Int32)(reader, "LocationSortOrder", Int32.MinValue)
			_travelPath = TryGetValueFromReader(Of Int32)(reader, "TravelPath", Int32.MinValue)
			_group = TryGetValueFromReader(Of String)(reader, "Group", Nothing)
			_subGroup = TryGetValueFromReader(Of String)(reader, "SubGroup", Nothing)
			_vendorItemSortOrder = TryGetValueFromReader(Of Int64)(reader, "VendorItemSortOrder", Int64.MinValue)
			_capturedReceiveQty = TryGetValueFromReader(Of Double)(reader, "CapturedReceiveQty", Double.MinValue)
			_capturedReturnQty = TryGetValueFromReader(Of Double)(reader, "CapturedReturnQty", Double.MinValue)
			' Closing here means the caller cannot read more rows from this reader afterwards. It
			' is reached only if every read above completed.
			If closeAfterRead Then
				' Only the reader itself is closed here. With closeAfterRead False, the caller
				' keeps the open reader and must close it.
				reader.Close()
			End If
		End Sub

		' The IDictionary collection's keys must match the property names
		Public Sub New(ByVal dictionary As IDictionary)
			' Populate properties if possible
			_transactionSupplyOrderDetailID = TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionSupplyOrderDetailID", Int64.MinValue)
			' Like the other loads, this assigns fields directly: no setter runs,
			' OnPropertyChanged is not called and _items stays Nothing. NewExtended is not called
			' either.
			_iTransaction_typ = TryGetValueFromDictionary(Of Int32)(dictionary, "iTransaction_typ", Int32.MinValue)
			_iTransaction_num = TryGetValueFromDictionary(Of Int32)(dictionary, "iTransaction_num", Int32.MinValue)
			_iDetail_num = TryGetValueFromDictionary(Of Int32)(dictionary, "iDetail_num", Int32.MinValue)
			_iStatus_typ = TryGetValueFromDictionary(Of Int32)(dictionary, "iStatus_typ", Int32.MinValue)
			' Unlike the DataRow and reader loads, string fallbacks here are String.Empty, not
			' Nothing. Code that tests a string property for Nothing will get different results
			' depending on which constructor built the object.
			_sItem_cd = TryGetValueFromDictionary(Of String)(dictionary, "sItem_cd", String.Empty)
			_sLocation_cd = TryGetValueFromDictionary(Of String)(dictionary, "sLocation_cd", String.Empty)
			_iApply_dt = TryGetValueFromDictionary(Of DateTime)(dictionary, "iApply_dt", MxConstants.DATETIME_NULL)
			_iEntry_dt = TryGetValueFromDictionary(Of DateTime)(dictionary, "iEntry_dt", MxConstants.DATETIME_NULL)
			_sDescription = TryGetValueFromDictionary(Of String)(dictionary, "sDescription", String.Empty)
			' Numeric and date fallbacks match the DataRow and reader loads; only the string
			' fallbacks differ. Example: a dictionary with no fOrdered_qty key still yields
			' Double.MinValue, while one with no sItem_cd key yields String.Empty rather than
			' Nothing.
			_fOrdered_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fOrdered_qty", Double.MinValue)
			_fShipped_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fShipped_qty", Double.MinValue)
			_fBackorder_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fBackorder_qty", Double.MinValue)
			_fReturned_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fReturned_qty", Double.MinValue)
			_sSellUnit_cd = TryGetValueFromDictionary(Of String)(dictionary, "sSellUnit_cd", String.Empty)
			_mSellUnitPrice_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mSellUnitPrice_amt", Decimal.MinValue)
			_mSellUnitExtended_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mSellUnitExtended_amt", Decimal.MinValue)
			_sUnit_cd = TryGetValueFromDictionary(Of String)(dictionary, "sUnit_cd", String.Empty)
			_mUnitPrice_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mUnitPrice_amt", Decimal.MinValue)
			_mExtended_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mExtended_amt", Decimal.MinValue)
			_sTax_cd = TryGetValueFromDictionary(Of String)(dictionary, "sTax_cd", String.Empty)
			_sJob_cd = TryGetValueFromDictionary(Of String)(dictionary, "sJob_cd", String.Empty)
			_sRevenueAcct_cd = TryGetValueFromDictionary(Of String)(dictionary, "sRevenueAcct_cd", String.Empty)
			_mCost_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mCost_amt", Decimal.MinValue)
			_mTax_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mTax_amt", Decimal.MinValue)
			_fTax_pc = TryGetValueFromDictionary(Of Double)(dictionary, "fTax_pc", Double.MinValue)
			_mDiscount_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mDiscount_amt", Decimal.MinValue)
			_fDiscount_pc = TryGetValueFromDictionary(Of Double)(dictionary, "fDiscount_pc", Double.MinValue)
			_sIVUnit_cd = TryGetValueFromDictionary(Of String)(dictionary, "sIVUnit_cd", String.Empty)
			_fInIVUnit_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fInIVUnit_qty", Double.MinValue)
			_iItem_typ = TryGetValueFromDictionary(Of Int32)(dictionary, "iItem_typ", Int32.MinValue)
			_fConversionRate = TryGetValueFromDictionary(Of Double)(dictionary, "fConversionRate", Double.MinValue)
			_iLine_id = TryGetValueFromDictionary(Of Int32)(dictionary, "iLine_id", Int32.MinValue)
			_iKit_id = TryGetValueFromDictionary(Of Int32)(dictionary, "iKit_id", Int32.MinValue)
			_iSourceDetail_num = TryGetValueFromDictionary(Of Int32)(dictionary, "iSourceDetail_num", Int32.MinValue)
			_entityID = TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
			_itemID = TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
			_supplyOrderDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "SupplyOrderDate", MxConstants.DATETIME_NULL)
			_iTaxableFlag = TryGetValueFromDictionary(Of Int32)(dictionary, "iTaxableFlag", Int32.MinValue)
			_sortOrder = TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", Int32.MinValue)
			_lotNumber = TryGetValueFromDictionary(Of String)(dictionary, "LotNumber", String.Empty)
			_vendorShippedQty = TryGetValueFromDictionary(Of Double)(dictionary, "VendorShippedQty", Double.MinValue)
			_authorisedOrderQty = TryGetValueFromDictionary(Of Double)(dictionary, "AuthorisedOrderQty", Double.MinValue)
			_overReceive = TryGetValueFromDictionary(Of Double)(dictionary, "OverReceive", Double.MinValue)
			_short = TryGetValueFromDictionary(Of Double)(dictionary, "Short", Double.MinValue)
			_damaged = TryGetValueFromDictionary(Of Double)(dictionary, "Damaged", Double.MinValue)
			_lowQuality = TryGetValueFromDictionary(Of Double)(dictionary, "LowQuality", Double.MinValue)
			_overShelf = TryGetValueFromDictionary(Of Double)(dictionary, "OverShelf", Double.MinValue)
			_comments = TryGetValueFromDictionary(Of String)(dictionary, "Comments", String.Empty)
			_addedOnReceive = TryGetValueFromDictionary(Of Boolean)(dictionary, "AddedOnReceive", False)
			_displayReceiveUnit = TryGetValueFromDictionary(Of String)(dictionary, "DisplayReceiveUnit", String.Empty)
			_receiveUnit = TryGetValueFromDictionary(Of String)(dictionary, "ReceiveUnit", String.Empty)
			_itemCode = TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
			_description = TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
			_locationSortOrder = TryGetValueFromDictionary(Of Int32)(dictionary, "LocationSortOrder", Int32.MinValue)
			_travelPath = TryGetValueFromDictionary(Of Int32)(dictionary, "TravelPath", Int32.MinValue)
			_group = TryGetValueFromDictionary(Of String)(dictionary, "Group", String.Empty)
			_subGroup = TryGetValueFromDictionary(Of String)(dictionary, "SubGroup", String.Empty)
			_vendorItemSortOrder = TryGetValueFromDictionary(Of Int64)(dictionary, "VendorItemSortOrder", Int64.MinValue)
			_capturedReceiveQty = TryGetValueFromDictionary(Of Double)(dictionary, "CapturedReceiveQty", Double.MinValue)
			' No reader or other resource is involved, so nothing is closed or disposed, unlike
			' the reader constructor.
			_capturedReturnQty = TryGetValueFromDictionary(Of Double)(dictionary, "CapturedReturnQty", Double.MinValue)
		End Sub

#End Region

#Region " Database Extended Properties "
		'Place hand modified code between the begin/end flags below.  ___.user files can also 
		' have hand modifications (code behine method stubs, etc.). BEGIN_CODE and ___.user files 
		' are not modified by the generator.  The rest of the file including component, 
		' property and method declarations will be regenerated by the domain object builder.  
		' Declare additional private variables and properties in between the Property and Constructor sections.

		'USERCODE_BEGIN
		Private Sub NewExtended(ByVal row As DataRow)
			' Reads the same columns as _sItem_cd and _sDescription, so after a DataRow load
			' ItemCode equals sItem_cd and Description equals sDescription, and both are Nothing
			' when the fallback is used. Changing either property later does not update the other.
			_itemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
			_description = MxDataUtility.TryGetValueFromRow(Of String)(row, "sDescription", Nothing)
		End Sub

		''' <summary>
		''' XmlIgnore keeps this computed view out of XmlSerializer output, so XML carries only the
		''' real properties. The dictionary is built on demand and reused until any setter changes a
		''' value.
		''' </summary>
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
			Get
				' Constructors assign fields directly and never touch _items, so the first read
				' after any constructor builds the dictionary from scratch.
				If _items Is Nothing Then
					' Dictionary.Add throws ArgumentException on a duplicate key. Adding a field
					' under a name already listed below would make the first read of Items fail,
					' and the half-built dictionary is left in _items.
					_items = New Dictionary(Of String, Object)

					' Keys are the property names exactly as used by OnPropertyChanged,
					' PropertyInformation and the dictionary constructor. That lets this
					' dictionary be passed back to New(IDictionary). A key renamed in one place
					' and not the others breaks that round trip silently. Writing into the
					' returned dictionary does not change the fields, and the next setter change
					' discards those writes.
					_items.Add("TransactionSupplyOrderDetailID", _transactionSupplyOrderDetailID)
					' Value-type fields are boxed as they are added, so each entry holds the
					' number as it was at build time. Later field changes reach the dictionary
					' only through the setter clearing _items and the next read rebuilding it.
					_items.Add("iTransaction_typ", _iTransaction_typ)
					_items.Add("iTransaction_num", _iTransaction_num)
					_items.Add("iDetail_num", _iDetail_num)
					_items.Add("iStatus_typ", _iStatus_typ)
					' String entries hold the same references as the fields. A Nothing field
					' becomes a Nothing value under its key, so the key is present even when there
					' is no value.
					_items.Add("sItem_cd", _sItem_cd)
					_items.Add("sLocation_cd", _sLocation_cd)
					_items.Add("iApply_dt", _iApply_dt)
					_items.Add("iEntry_dt", _iEntry_dt)
					_items.Add("sDescription", _sDescription)
					_items.Add("fOrdered_qty", _fOrdered_qty)
					_items.Add("fShipped_qty", _fShipped_qty)
					_items.Add("fBackorder_qty", _fBackorder_qty)
					_items.Add("fReturned_qty", _fReturned_qty)
					_items.Add("sSellUnit_cd", _sSellUnit_cd)
					_items.Add("mSellUnitPrice_amt", _mSellUnitPrice_amt)
					_items.Add("mSellUnitExtended_amt", _mSellUnitExtended_amt)
					_items.Add("sUnit_cd", _sUnit_cd)
					_items.Add("mUnitPrice_amt", _mUnitPrice_amt)
					_items.Add("mExtended_amt", _mExtended_amt)
					_items.Add("sTax_cd", _sTax_cd)
					_items.Add("sJob_cd", _sJob_cd)
					_items.Add("sRevenueAcct_cd", _sRevenueAcct_cd)
					_items.Add("mCost_amt", _mCost_amt)
					_items.Add("mTax_amt", _mTax_amt)
					_items.Add("fTax_pc", _fTax_pc)
					_items.Add("mDiscount_amt", _mDiscount_amt)
					_items.Add("fDiscount_pc", _fDiscount_pc)
					_items.Add("sIVUnit_cd", _sIVUnit_cd)
					_items.Add("fInIVUnit_qty", _fInIVUnit_qty)
					_items.Add("iItem_typ", _iItem_typ)
					_items.Add("fConversionRate", _fConversionRate)
					_items.Add("iLine_id", _iLine_id)
					_items.Add("iKit_id", _iKit_id)
					_items.Add("iSourceDetail_num", _iSourceDetail_num)
					_items.Add("EntityID", _entityID)
					_items.Add("ItemID", _itemID)
					_items.Add("SupplyOrderDate", _supplyOrderDate)
					_items.Add("iTaxableFlag", _iTaxableFlag)
					_items.Add("SortOrder", _sortOrder)
					_items.Add("LotNumber", _lotNumber)
					_items.Add("VendorShippedQty", _vendorShippedQty)
					_items.Add("AuthorisedOrderQty", _authorisedOrderQty)
					_items.Add("OverReceive", _overReceive)
					' The key is Short without brackets, matching the event name and the
					' PropertyInformation lookup.
					_items.Add("Short", _short)
					_items.Add("Damaged", _damaged)
					_items.Add("LowQuality", _lowQuality)
					_items.Add("OverShelf", _overShelf)
					_items.Add("Comments", _comments)
					' The Boolean is boxed as True or False. Code reading this entry must cast it
					' back to Boolean, since the dictionary's value type is Object.
					_items.Add("AddedOnReceive", _addedOnReceive)
					_items.Add("DisplayReceiveUnit", _displayReceiveUnit)
					_items.Add("ReceiveUnit", _receiveUnit)
					_items.Add("ItemCode", _itemCode)
					_items.Add("Description", _description)
					_items.Add("LocationSortOrder", _locationSortOrder)
					_items.Add("TravelPath", _travelPath)
					_items.Add("Group", _group)
					_items.Add("SubGroup", _subGroup)
					_items.Add("VendorItemSortOrder", _vendorItemSortOrder)
					_items.Add("CapturedReceiveQty", _capturedReceiveQty)
					' The build ends with one entry per field, in declaration order. Dictionary
					' enumeration order is not guaranteed, so look entries up by key rather than
					' by position.
					_items.Add("CapturedReturnQty", _capturedReturnQty)
				End If
				' The same dictionary instance is returned on every read until a setter sets
				' _items to Nothing. The setter replaces the reference rather than clearing the
				' dictionary, so a caller still holding the old dictionary keeps seeing the old
				' values.
				Return _items
			End Get
		End Property
		'USERCODE_END
#End Region

#Region " Database Empty Property "
		' This static read-only property gets a Empty instance of TransactionSupplyOrder.
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionSupplyOrder
		''' <summary>
		''' One shared instance for the whole process, created on first read. Because it is shared,
		''' assigning any property on it changes what every later caller of Empty sees.
		''' </summary>
		Public Overloads Shared ReadOnly Property Empty() As TransactionSupplyOrder
			Get
				' The check runs on every read of Empty. After the first read, _empty is set and
				' the With block is skipped.
				If _empty Is Nothing Then
					' Built through New() and then the setters, so each assignment that differs
					' from the CLR default raises PropertyChanged and clears _items. No outside
					' handler can be attached yet while this With block runs.
					Dim emptyInstance As New TransactionSupplyOrder()
					' With evaluates emptyInstance once. Each .Name assignment inside goes through
					' the property setter, so the full change test runs for each one.
					With emptyInstance
						' Example: New() left this field at 0, so assigning Int64.MinValue fails
						' Equals. The field changes, _items is set to Nothing and
						' OnPropertyChanged receives "TransactionSupplyOrderDetailID".
						.TransactionSupplyOrderDetailID = Int64.MinValue
						.iTransaction_typ = Int32.MinValue
						.iTransaction_num = Int32.MinValue
						.iDetail_num = Int32.MinValue
						.iStatus_typ = Int32.MinValue
						' New() leaves string fields as Nothing, so each String.Empty assignment
						' here counts as a change. Empty therefore has empty strings, matching the
						' dictionary load and not the DataRow or reader loads.
						.sItem_cd = String.Empty
						.sLocation_cd = String.Empty
						' This assignment counts as a change only if MxConstants.DATETIME_NULL
						' differs from the DateTime default that New() left in the field. If they
						' are equal, the setter does nothing.
						.iApply_dt = MxConstants.DATETIME_NULL
						.iEntry_dt = MxConstants.DATETIME_NULL
						.sDescription = String.Empty
						.fOrdered_qty = Double.MinValue
						.fShipped_qty = Double.MinValue
						.fBackorder_qty = Double.MinValue
						.fReturned_qty = Double.MinValue
						.sSellUnit_cd = String.Empty
						.mSellUnitPrice_amt = Decimal.MinValue
						.mSellUnitExtended_amt = Decimal.MinValue
						.sUnit_cd = String.Empty
						.mUnitPrice_amt = Decimal.MinValue
						.mExtended_amt = Decimal.MinValue
						.sTax_cd = String.Empty
						.sJob_cd = String.Empty
						.sRevenueAcct_cd = String.Empty
						.mCost_amt = Decimal.MinValue
						.mTax_amt = Decimal.MinValue
						.fTax_pc = Double.MinValue
						.mDiscount_amt = Decimal.MinValue
						.fDiscount_pc = Double.MinValue
						.sIVUnit_cd = String.Empty
						.fInIVUnit_qty = Double.MinValue
						.iItem_typ = Int32.MinValue
						.fConversionRate = Double.MinValue
						.iLine_id = Int32.MinValue
						.iKit_id = Int32.MinValue
						.iSourceDetail_num = Int32.MinValue
						.EntityID = Int64.MinValue
						.ItemID = Int64.MinValue
						.SupplyOrderDate = MxConstants.DATETIME_NULL
						.iTaxableFlag = Int32.MinValue
						.SortOrder = Int32.MinValue
						.LotNumber = String.Empty
						.VendorShippedQty = Double.MinValue
						.AuthorisedOrderQty = Double.MinValue
						.OverReceive = Double.MinValue
						' After the dot the keyword Short needs no brackets, so this assignment
						' reaches the [Short] property setter.
						.Short = Double.MinValue
						.Damaged = Double.MinValue
						.LowQuality = Double.MinValue
						.OverShelf = Double.MinValue
						.Comments = String.Empty
						' The field is already False after New(), so this assignment raises no
						' event.
						.AddedOnReceive = False
						.DisplayReceiveUnit = String.Empty
						.ReceiveUnit = String.Empty
						' ItemCode and sItem_cd are each set to String.Empty separately here, so
						' on Empty they agree because both were set, not because one was copied
						' from the other as in a DataRow load.
						.ItemCode = String.Empty
						.Description = String.Empty
						.LocationSortOrder = Int32.MinValue
						.TravelPath = Int32.MinValue
						.Group = String.Empty
						.SubGroup = String.Empty
						.VendorItemSortOrder = Int64.MinValue
						.CapturedReceiveQty = Double.MinValue
						.CapturedReturnQty = Double.MinValue
					End With
					' The instance is stored only after every assignment has run, so _empty stays
					' Nothing until then, and later reads return the finished instance.
					_empty = emptyInstance
				End If
				' Every caller receives the same reference, so comparing a value with Empty by
				' reference identifies this shared instance only, not another instance with equal
				' content.
				Return _empty
			End Get
		End Property
#End Region

#Region " Reader Property Information "
		''' <summary>
		''' Builds a new collection on each call, in the same order as the property declarations.
		''' GetProperty looks up a public property by exact name and returns Nothing when none
		''' matches. A renamed property therefore adds a Nothing entry instead of failing here.
		''' </summary>
		Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
			' A new collection is built on each call, so a caller may change its copy without
			' affecting other callers.
			Dim result As New PropertyInfoCollection()
			' GetType(TransactionSupplyOrder) is fixed, so a derived class calling this gets this
			' class's properties, not any added in the derived type.
			Dim type As Type = GetType(TransactionSupplyOrder)

			' Names must match the public property names, which are also the Items keys and the
			' column names read by the constructors.
			result.Add(type.GetProperty("TransactionSupplyOrderDetailID"))
			' GetProperty with only a name is case-sensitive and searches public properties, so
			' "itransaction_typ" would return Nothing, even though Visual Basic itself ignores
			' case in the property name.
			result.Add(type.GetProperty("iTransaction_typ"))
			result.Add(type.GetProperty("iTransaction_num"))
			result.Add(type.GetProperty("iDetail_num"))
			result.Add(type.GetProperty("iStatus_typ"))
			result.Add(type.GetProperty("sItem_cd"))
			result.Add(type.GetProperty("sLocation_cd"))
			result.Add(type.GetProperty("iApply_dt"))
			result.Add(type.GetProperty("iEntry_dt"))
			result.Add(type.GetProperty("sDescription"))
			result.Add(type.GetProperty("fOrdered_qty"))
			result.Add(type.GetProperty("fShipped_qty"))
			result.Add(type.GetProperty("fBackorder_qty"))
			result.Add(type.GetProperty("fReturned_qty"))
			result.Add(type.GetProperty("sSellUnit_cd"))
			result.Add(type.GetProperty("mSellUnitPrice_amt"))
			result.Add(type.GetProperty("mSellUnitExtended_amt"))
			result.Add(type.GetProperty("sUnit_cd"))
			result.Add(type.GetProperty("mUnitPrice_amt"))
			result.Add(type.GetProperty("mExtended_amt"))
			result.Add(type.GetProperty("sTax_cd"))
			result.Add(type.GetProperty("sJob_cd"))
			result.Add(type.GetProperty("sRevenueAcct_cd"))
			result.Add(type.GetProperty("mCost_amt"))
			result.Add(type.GetProperty("mTax_amt"))
			result.Add(type.GetProperty("fTax_pc"))
			result.Add(type.GetProperty("mDiscount_amt"))
			result.Add(type.GetProperty("fDiscount_pc"))
			result.Add(type.GetProperty("sIVUnit_cd"))
			result.Add(type.GetProperty("fInIVUnit_qty"))
			result.Add(type.GetProperty("iItem_typ"))
			result.Add(type.GetProperty("fConversionRate"))
			result.Add(type.GetProperty("iLine_id"))
			result.Add(type.GetProperty("iKit_id"))
			result.Add(type.GetProperty("iSourceDetail_num"))
			result.Add(type.GetProperty("EntityID"))
			result.Add(type.GetProperty("ItemID"))
			result.Add(type.GetProperty("SupplyOrderDate"))
			result.Add(type.GetProperty("iTaxableFlag"))
			result.Add(type.GetProperty("SortOrder"))
			result.Add(type.GetProperty("LotNumber"))
			result.Add(type.GetProperty("VendorShippedQty"))
			result.Add(type.GetProperty("AuthorisedOrderQty"))
			result.Add(type.GetProperty("OverReceive"))
			' GetProperty("Short") finds the bracketed property, because the brackets are not part
			' of its name.
			result.Add(type.GetProperty("Short"))
			result.Add(type.GetProperty("Damaged"))
			result.Add(type.GetProperty("LowQuality"))
			result.Add(type.GetProperty("OverShelf"))
			result.Add(type.GetProperty("Comments"))
			result.Add(type.GetProperty("AddedOnReceive"))
			result.Add(type.GetProperty("DisplayReceiveUnit"))
			result.Add(type.GetProperty("ReceiveUnit"))
			result.Add(type.GetProperty("ItemCode"))
			result.Add(type.GetProperty("Description"))
			result.Add(type.GetProperty("LocationSortOrder"))
			result.Add(type.GetProperty("TravelPath"))
			' Group is found by its plain name, the same text used as its Items key and event
			' name.
			result.Add(type.GetProperty("Group"))
			result.Add(type.GetProperty("SubGroup"))
			result.Add(type.GetProperty("VendorItemSortOrder"))
			result.Add(type.GetProperty("CapturedReceiveQty"))
			result.Add(type.GetProperty("CapturedReturnQty"))

			' The collection holds one entry per property listed above, in the same order as the
			' Items keys.
			Return result
		End Function

		''' <summary>
		''' Returns the same set and order as PropertyInformation. Any column added for reader
		''' mapping must be added there.
		''' </summary>
		Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			' No separate list is kept for readers, so the reader mapping always matches
			' PropertyInformation.
			Return PropertyInformation()
		End Function
#End Region
	End Class
End Namespace
