' Holds one flat record of 31 named values (identifiers, dates, text codes, quantities, rates and
' tax amounts) and exposes each one through a change-notifying property. A record is filled in one
' of two ways: field by field through the long constructor, or from a DataRow, an IDataReader or
' an IDictionary, where each lookup goes through DataHelper with a fallback chosen per type. Every
' setter that sees a real change clears the _items cache and then calls the inherited
' OnPropertyChanged, so Items is rebuilt from the current fields the next time it is read. A
' shared Empty instance carries the fallback values, and PropertyInformation lists the same 31
' properties by reflection.
Imports System
Imports System.Collections.Generic

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

#Region "Entity Comments"
''' <summary>
''' Serializable makes the runtime formatters copy every instance field, including the _items cache;
''' the Shared _empty field belongs to the type, not to any instance, so it is not part of a
''' serialized record.
''' </summary>
<Serializable()> _
Public Class ReceiveDetailReport
	Inherits EntityBase
	
#Region "Fields"

	''' <summary>
	''' Backing fields for the public properties; DebuggerBrowsable hides them in the debugger so
	''' each value shows once, under its property. The constructors write these fields directly,
	''' which skips both the change test and the cache clearing the setters perform.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _suppliercode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _contactPhone As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pO_Number As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _blanketOrderNo As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sYourreference As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderDate As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveryDate As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTax_amt As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overWriteTax As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overWrittenTaxAmt As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _classCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ordered As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _received As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _outstand As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _unit_rate As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cTN_Qty As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _value As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _addedOnReceive As Double
	''' <summary>
	''' These two are the only Int64 fields, so their loading fallback is Int64.MinValue rather than
	''' Integer.MinValue.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _locationSortOrder As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _travelPath As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _group As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subGroup As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sItem_cd As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sDescription As String
	''' <summary>
	''' Lazily built name-to-value snapshot returned by Items; Nothing means it must be rebuilt on
	''' the next read. Every setter that changes a value resets it to Nothing, while the
	''' constructors leave it at its initial Nothing. It has no DebuggerBrowsable attribute, so it
	''' stays visible while debugging.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"

	''' <summary>
	''' Every property follows one pattern: the getter returns the field, and the setter stores,
	''' clears the cache and notifies only when the new value differs from the old, so assigning an
	''' equal value raises no event.
	''' </summary>
	Public Overridable Property EntityID() As Integer
		Get
			Return _entityID
		End Get
		Set(ByVal value As Integer)
			' For a value type such as Integer, CObj boxes the value, and a boxed value is never
			' Nothing, so the first and third clauses are always False and the test comes down to
			' Equals returning False. Example: with _entityID = 5, assigning 5 makes Equals True
			' and nothing happens; assigning 6 stores 6, clears _items and raises "EntityID".
			If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _entityID.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
				' VB names are case-insensitive, so Value here is the setter's parameter, not the
				' Value property of this class.
				_entityID = Value
				' The cache is cleared before OnPropertyChanged, so anything that reads Items
				' from inside that call sees the new value.
				_items = Nothing
				' The string passed is a literal copy of the property name, so renaming the
				' property means changing this text as well.
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	''' <summary>
	''' Date.Equals compares ticks only, so two dates that differ only in their Kind count as equal
	''' and raise no event.
	''' </summary>
	Public Overridable Property StartDate() As Date
		Get
			Return _startDate
		End Get
		Set(ByVal value As Date)
			If (CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _startDate.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing)) Then
				_startDate = Value
				_items = Nothing
				OnPropertyChanged("StartDate")
			End If
		End Set
	End Property

	Public Overridable Property EndDate() As Date
		Get
			Return _endDate
		End Get
		Set(ByVal value As Date)
			If (CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _endDate.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing)) Then
				_endDate = Value
				_items = Nothing
				OnPropertyChanged("EndDate")
			End If
		End Set
	End Property

	Public Overridable Property Entity() As String
		Get
			Return _entity
		End Get
		Set(ByVal value As String)
			' String setters use String.Equals, which is ordinal and case-sensitive, so changing
			' "abc" to "ABC" raises "Entity", and so does replacing Nothing with String.Empty. The
			' clause order keeps _entity.Equals from running on a Nothing field: Nothing-to-text
			' is caught by the first clause, and Nothing over Nothing fails all three clauses and
			' raises nothing.
			If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _entity.Equals(value) = False) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
				_entity = Value
				_items = Nothing
				OnPropertyChanged("Entity")
			End If
		End Set
	End Property

	''' <summary>
	''' This all-lowercase name is repeated verbatim in the notification string, the Items key, the
	''' three loaders and the reflection lookup; the dictionary keys and Type.GetProperty are
	''' case-sensitive, so every spelling must change together.
	''' </summary>
	Public Overridable Property suppliercode() As String
		Get
			Return _suppliercode
		End Get
		Set(ByVal value As String)
			If (_suppliercode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _suppliercode.Equals(value) = False) OrElse (value Is Nothing AndAlso _suppliercode IsNot Nothing)) Then
				_suppliercode = Value
				_items = Nothing
				OnPropertyChanged("suppliercode")
			End If
		End Set
	End Property

	Public Overridable Property VendorName() As String
		Get
			Return _vendorName
		End Get
		Set(ByVal value As String)
			If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _vendorName.Equals(value) = False) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing)) Then
				_vendorName = Value
				_items = Nothing
				OnPropertyChanged("VendorName")
			End If
		End Set
	End Property

	Public Overridable Property ContactPhone() As String
		Get
			Return _contactPhone
		End Get
		Set(ByVal value As String)
			If (_contactPhone Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _contactPhone.Equals(value) = False) OrElse (value Is Nothing AndAlso _contactPhone IsNot Nothing)) Then
				_contactPhone = Value
				_items = Nothing
				OnPropertyChanged("ContactPhone")
			End If
		End Set
	End Property

	''' <summary>
	''' When DataHelper falls back, a loaded record holds Integer.MinValue (-2147483648) here rather
	''' than 0, the same value Empty assigns.
	''' </summary>
	Public Overridable Property PO_Number() As Integer
		Get
			Return _pO_Number
		End Get
		Set(ByVal value As Integer)
			If (CObj(_pO_Number) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _pO_Number.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_pO_Number) IsNot Nothing)) Then
				_pO_Number = Value
				_items = Nothing
				OnPropertyChanged("PO_Number")
			End If
		End Set
	End Property

	Public Overridable Property BlanketOrderNo() As String
		Get
			Return _blanketOrderNo
		End Get
		Set(ByVal value As String)
			If (_blanketOrderNo Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _blanketOrderNo.Equals(value) = False) OrElse (value Is Nothing AndAlso _blanketOrderNo IsNot Nothing)) Then
				_blanketOrderNo = Value
				_items = Nothing
				OnPropertyChanged("BlanketOrderNo")
			End If
		End Set
	End Property

	Public Overridable Property sYourreference() As String
		Get
			Return _sYourreference
		End Get
		Set(ByVal value As String)
			If (_sYourreference Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _sYourreference.Equals(value) = False) OrElse (value Is Nothing AndAlso _sYourreference IsNot Nothing)) Then
				_sYourreference = Value
				_items = Nothing
				OnPropertyChanged("sYourreference")
			End If
		End Set
	End Property

	Public Overridable Property OrderDate() As Date
		Get
			Return _orderDate
		End Get
		Set(ByVal value As Date)
			If (CObj(_orderDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _orderDate.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderDate) IsNot Nothing)) Then
				_orderDate = Value
				_items = Nothing
				OnPropertyChanged("OrderDate")
			End If
		End Set
	End Property

	Public Overridable Property DeliveryDate() As Date
		Get
			Return _deliveryDate
		End Get
		Set(ByVal value As Date)
			If (CObj(_deliveryDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _deliveryDate.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_deliveryDate) IsNot Nothing)) Then
				_deliveryDate = Value
				_items = Nothing
				OnPropertyChanged("DeliveryDate")
			End If
		End Set
	End Property

	''' <summary>
	''' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so storing NaN twice, or
	''' -0.0 over 0.0, raises no event, even though the = operator calls NaN unequal to itself.
	''' </summary>
	Public Overridable Property mTax_amt() As Double
		Get
			Return _mTax_amt
		End Get
		Set(ByVal value As Double)
			If (CObj(_mTax_amt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _mTax_amt.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_mTax_amt) IsNot Nothing)) Then
				_mTax_amt = Value
				_items = Nothing
				OnPropertyChanged("mTax_amt")
			End If
		End Set
	End Property

	Public Overridable Property OverWriteTax() As Integer
		Get
			Return _overWriteTax
		End Get
		Set(ByVal value As Integer)
			If (CObj(_overWriteTax) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _overWriteTax.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_overWriteTax) IsNot Nothing)) Then
				_overWriteTax = Value
				_items = Nothing
				OnPropertyChanged("OverWriteTax")
			End If
		End Set
	End Property

	Public Overridable Property OverWrittenTaxAmt() As Double
		Get
			Return _overWrittenTaxAmt
		End Get
		Set(ByVal value As Double)
			If (CObj(_overWrittenTaxAmt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _overWrittenTaxAmt.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_overWrittenTaxAmt) IsNot Nothing)) Then
				_overWrittenTaxAmt = Value
				_items = Nothing
				OnPropertyChanged("OverWrittenTaxAmt")
			End If
		End Set
	End Property

	Public Overridable Property ItemCode() As String
		Get
			Return _itemCode
		End Get
		Set(ByVal value As String)
			If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _itemCode.Equals(value) = False) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
				_itemCode = Value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property

	Public Overridable Property ClassCode() As String
		Get
			Return _classCode
		End Get
		Set(ByVal value As String)
			If (_classCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _classCode.Equals(value) = False) OrElse (value Is Nothing AndAlso _classCode IsNot Nothing)) Then
				_classCode = Value
				_items = Nothing
				OnPropertyChanged("ClassCode")
			End If
		End Set
	End Property

	Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal value As String)
			If (_description Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _description.Equals(value) = False) OrElse (value Is Nothing AndAlso _description IsNot Nothing)) Then
				_description = Value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

	''' <summary>
	''' None of these quantity setters derives one value from another; each one stores only what it
	''' is given.
	''' </summary>
	Public Overridable Property Ordered() As Double
		Get
			Return _ordered
		End Get
		Set(ByVal value As Double)
			If (CObj(_ordered) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _ordered.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_ordered) IsNot Nothing)) Then
				_ordered = Value
				_items = Nothing
				OnPropertyChanged("Ordered")
			End If
		End Set
	End Property

	Public Overridable Property Received() As Double
		Get
			Return _received
		End Get
		Set(ByVal value As Double)
			If (CObj(_received) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _received.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_received) IsNot Nothing)) Then
				_received = Value
				_items = Nothing
				OnPropertyChanged("Received")
			End If
		End Set
	End Property

	Public Overridable Property Outstand() As Double
		Get
			Return _outstand
		End Get
		Set(ByVal value As Double)
			If (CObj(_outstand) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _outstand.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_outstand) IsNot Nothing)) Then
				_outstand = Value
				_items = Nothing
				OnPropertyChanged("Outstand")
			End If
		End Set
	End Property

	Public Overridable Property Unit_rate() As Double
		Get
			Return _unit_rate
		End Get
		Set(ByVal value As Double)
			If (CObj(_unit_rate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _unit_rate.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_unit_rate) IsNot Nothing)) Then
				_unit_rate = Value
				_items = Nothing
				OnPropertyChanged("Unit_rate")
			End If
		End Set
	End Property

	''' <summary>
	''' CTN_Qty is held as text, so its fallbacks are string ones (Nothing from a row or reader,
	''' String.Empty from a dictionary or in Empty) rather than Double.MinValue.
	''' </summary>
	Public Overridable Property CTN_Qty() As String
		Get
			Return _cTN_Qty
		End Get
		Set(ByVal value As String)
			If (_cTN_Qty Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _cTN_Qty.Equals(value) = False) OrElse (value Is Nothing AndAlso _cTN_Qty IsNot Nothing)) Then
				_cTN_Qty = Value
				_items = Nothing
				OnPropertyChanged("CTN_Qty")
			End If
		End Set
	End Property

	''' <summary>
	''' Inside this property the setter's parameter is also called value, and in the assignment
	''' below that name resolves to the parameter, so the setter stores the argument and does not
	''' call itself.
	''' </summary>
	Public Overridable Property Value() As Double
		Get
			Return _value
		End Get
		Set(ByVal value As Double)
			If (CObj(_value) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _value.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_value) IsNot Nothing)) Then
				_value = value
				_items = Nothing
				OnPropertyChanged("Value")
			End If
		End Set
	End Property

	Public Overridable Property AddedOnReceive() As Double
		Get
			Return _addedOnReceive
		End Get
		Set(ByVal value As Double)
			If (CObj(_addedOnReceive) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _addedOnReceive.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_addedOnReceive) IsNot Nothing)) Then
				_addedOnReceive = Value
				_items = Nothing
				OnPropertyChanged("AddedOnReceive")
			End If
		End Set
	End Property

	Public Overridable Property LocationSortOrder() As Int64
		Get
			Return _locationSortOrder
		End Get
		Set(ByVal value As Int64)
			If (CObj(_locationSortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _locationSortOrder.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_locationSortOrder) IsNot Nothing)) Then
				_locationSortOrder = Value
				_items = Nothing
				OnPropertyChanged("LocationSortOrder")
			End If
		End Set
	End Property

	Public Overridable Property TravelPath() As Int64
		Get
			Return _travelPath
		End Get
		Set(ByVal value As Int64)
			If (CObj(_travelPath) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso _travelPath.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso CObj(_travelPath) IsNot Nothing)) Then
				_travelPath = Value
				_items = Nothing
				OnPropertyChanged("TravelPath")
			End If
		End Set
	End Property

	''' <summary>
	''' The brackets escape the VB keyword Group and are not part of the name, so reflection and the
	''' notification string both see "Group".
	''' </summary>
	Public Overridable Property [Group]() As String
		Get
			Return _group
		End Get
		Set(ByVal value As String)
			If (_group Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _group.Equals(value) = False) OrElse (value Is Nothing AndAlso _group IsNot Nothing)) Then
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
		Set(ByVal value As String)
			If (_subGroup Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _subGroup.Equals(value) = False) OrElse (value Is Nothing AndAlso _subGroup IsNot Nothing)) Then
				_subGroup = Value
				_items = Nothing
				OnPropertyChanged("SubGroup")
			End If
		End Set
	End Property

	''' <summary>
	''' sItem_cd is the only string whose fallback is Nothing in every loader and in Empty; every
	''' other string falls back to String.Empty in the dictionary constructor and in Empty.
	''' </summary>
	Public Overridable Property sItem_cd() As String
		Get
			Return _sItem_cd
		End Get
		Set(ByVal value As String)
			If (_sItem_cd Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _sItem_cd.Equals(value) = False) OrElse (value Is Nothing AndAlso _sItem_cd IsNot Nothing)) Then
				_sItem_cd = Value
				_items = Nothing
				OnPropertyChanged("sItem_cd")
			End If
		End Set
	End Property

	Public Overridable Property sDescription() As String
		Get
			Return _sDescription
		End Get
		Set(ByVal value As String)
			If (_sDescription Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso _sDescription.Equals(value) = False) OrElse (value Is Nothing AndAlso _sDescription IsNot Nothing)) Then
				_sDescription = Value
				_items = Nothing
				OnPropertyChanged("sDescription")
			End If
		End Set
	End Property
	#End Region

#Region "Constructors"

	''' <summary>
	''' Leaves every field at its language default: 0 for numbers and Nothing for strings, which
	''' differ from the MinValue and String.Empty values that Empty and the loaders use; dates hold
	''' Date's default rather than MxConstants.DATETIME_NULL.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns every argument straight to its field, in declaration order, with no change test, no
	''' OnPropertyChanged and no cache clearing; _items is still Nothing, so the first read of Items
	''' reflects these values.
	''' </summary>
	Public Sub New( _
			ByVal entityID As Integer, _
			ByVal startDate As Date, _
			ByVal endDate As Date, _
			ByVal entity As String, _
			ByVal suppliercode As String, _
			ByVal vendorName As String, _
			ByVal contactPhone As String, _
			ByVal pO_Number As Integer, _
			ByVal blanketOrderNo As String, _
			ByVal sYourreference As String, _
			ByVal orderDate As Date, _
			ByVal deliveryDate As Date, _
			ByVal mTax_amt As Double, _
			ByVal overWriteTax As Integer, _
			ByVal overWrittenTaxAmt As Double, _
			ByVal itemCode As String, _
			ByVal classCode As String, _
			ByVal description As String, _
			ByVal ordered As Double, _
			ByVal received As Double, _
			ByVal outstand As Double, _
			ByVal unit_rate As Double, _
			ByVal cTN_Qty As String, _
			ByVal value As Double, _
			ByVal addedOnReceive As Double, _
			ByVal locationSortOrder As Int64, _
			ByVal travelPath As Int64, _
			ByVal group As String, _
			ByVal subGroup As String, _
			ByVal sItem_cd As String, _
			ByVal sDescription As String)

		Me._entityID = entityID
		Me._startDate = startDate
		Me._endDate = endDate
		Me._entity = entity
		Me._suppliercode = suppliercode
		Me._vendorName = vendorName
		Me._contactPhone = contactPhone
		Me._pO_Number = pO_Number
		Me._blanketOrderNo = blanketOrderNo
		Me._sYourreference = sYourreference
		Me._orderDate = orderDate
		Me._deliveryDate = deliveryDate
		Me._mTax_amt = mTax_amt
		Me._overWriteTax = overWriteTax
		Me._overWrittenTaxAmt = overWrittenTaxAmt
		Me._itemCode = itemCode
		Me._classCode = classCode
		Me._description = description
		Me._ordered = ordered
		Me._received = received
		Me._outstand = outstand
		Me._unit_rate = unit_rate
		Me._cTN_Qty = cTN_Qty
		Me._value = value
		Me._addedOnReceive = addedOnReceive
		Me._locationSortOrder = locationSortOrder
		Me._travelPath = travelPath
		Me._group = group
		Me._subGroup = subGroup
		Me._sItem_cd = sItem_cd
		Me._sDescription = sDescription
	End Sub

	''' <summary>
	''' Reads each column by name through DataHelper and supplies a fallback per type:
	''' Integer.MinValue, Int64.MinValue or Double.MinValue for numbers, MxConstants.DATETIME_NULL
	''' for dates and Nothing for strings. When the fallback is used is decided inside DataHelper;
	''' this constructor only provides it.
	''' </summary>
	Public Sub New(ByVal row As DataRow)

		Me._entityID = DataHelper.TryGetValueFromRow(Of Integer)(row, "EntityID", Integer.MinValue)
		Me._startDate = DataHelper.TryGetValueFromRow(Of Date)(row, "StartDate", MxConstants.DATETIME_NULL)
		Me._endDate = DataHelper.TryGetValueFromRow(Of Date)(row, "EndDate", MxConstants.DATETIME_NULL)
		Me._entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
		Me._suppliercode = DataHelper.TryGetValueFromRow(Of String)(row, "suppliercode", Nothing)
		Me._vendorName = DataHelper.TryGetValueFromRow(Of String)(row, "VendorName", Nothing)
		Me._contactPhone = DataHelper.TryGetValueFromRow(Of String)(row, "ContactPhone", Nothing)
		Me._pO_Number = DataHelper.TryGetValueFromRow(Of Integer)(row, "PO_Number", Integer.MinValue)
		Me._blanketOrderNo = DataHelper.TryGetValueFromRow(Of String)(row, "BlanketOrderNo", Nothing)
		Me._sYourreference = DataHelper.TryGetValueFromRow(Of String)(row, "sYourreference", Nothing)
		Me._orderDate = DataHelper.TryGetValueFromRow(Of Date)(row, "OrderDate", MxConstants.DATETIME_NULL)
		Me._deliveryDate = DataHelper.TryGetValueFromRow(Of Date)(row, "DeliveryDate", MxConstants.DATETIME_NULL)
		' Double.MinValue is about -1.797E308, the most negative finite Double, so a fallback
		' amount is a huge negative number rather than 0.
		Me._mTax_amt = DataHelper.TryGetValueFromRow(Of Double)(row, "mTax_amt", Double.MinValue)
		Me._overWriteTax = DataHelper.TryGetValueFromRow(Of Integer)(row, "OverWriteTax", Integer.MinValue)
		Me._overWrittenTaxAmt = DataHelper.TryGetValueFromRow(Of Double)(row, "OverWrittenTaxAmt", Double.MinValue)
		Me._itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
		Me._classCode = DataHelper.TryGetValueFromRow(Of String)(row, "ClassCode", Nothing)
		Me._description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
		Me._ordered = DataHelper.TryGetValueFromRow(Of Double)(row, "Ordered", Double.MinValue)
		Me._received = DataHelper.TryGetValueFromRow(Of Double)(row, "Received", Double.MinValue)
		Me._outstand = DataHelper.TryGetValueFromRow(Of Double)(row, "Outstand", Double.MinValue)
		Me._unit_rate = DataHelper.TryGetValueFromRow(Of Double)(row, "Unit_rate", Double.MinValue)
		Me._cTN_Qty = DataHelper.TryGetValueFromRow(Of String)(row, "CTN_Qty", Nothing)
		Me._value = DataHelper.TryGetValueFromRow(Of Double)(row, "Value", Double.MinValue)
		Me._addedOnReceive = DataHelper.TryGetValueFromRow(Of Double)(row, "AddedOnReceive", Double.MinValue)
		Me._locationSortOrder = DataHelper.TryGetValueFromRow(Of Int64)(row, "LocationSortOrder", Int64.MinValue)
		Me._travelPath = DataHelper.TryGetValueFromRow(Of Int64)(row, "TravelPath", Int64.MinValue)
		Me._group = DataHelper.TryGetValueFromRow(Of String)(row, "Group", Nothing)
		Me._subGroup = DataHelper.TryGetValueFromRow(Of String)(row, "SubGroup", Nothing)
		Me._sItem_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
		Me._sDescription = DataHelper.TryGetValueFromRow(Of String)(row, "sDescription", Nothing)

	End Sub

	''' <summary>
	''' MyClass.New passes True, so the reader is closed as soon as this one record has been read; a
	''' caller that wants more rows from the same reader must use the two-argument overload with
	''' False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		MyClass.New(reader, True)
	End Sub

	''' <summary>
	''' Uses the same column names and fallbacks as the DataRow constructor, but reads through
	''' TryGetValueFromReader, taking the values from the row the reader currently holds.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		Me._entityID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "EntityID", Integer.MinValue)
		Me._startDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
		Me._endDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
		Me._entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
		Me._suppliercode = DataHelper.TryGetValueFromReader(Of String)(reader, "suppliercode", Nothing)
		Me._vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
		Me._contactPhone = DataHelper.TryGetValueFromReader(Of String)(reader, "ContactPhone", Nothing)
		Me._pO_Number = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PO_Number", Integer.MinValue)
		Me._blanketOrderNo = DataHelper.TryGetValueFromReader(Of String)(reader, "BlanketOrderNo", Nothing)
		Me._sYourreference = DataHelper.TryGetValueFromReader(Of String)(reader, "sYourreference", Nothing)
		Me._orderDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "OrderDate", MxConstants.DATETIME_NULL)
		Me._deliveryDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "DeliveryDate", MxConstants.DATETIME_NULL)
		Me._mTax_amt = DataHelper.TryGetValueFromReader(Of Double)(reader, "mTax_amt", Double.MinValue)
		Me._overWriteTax = DataHelper.TryGetValueFromReader(Of Integer)(reader, "OverWriteTax", Integer.MinValue)
		Me._overWrittenTaxAmt = DataHelper.TryGetValueFromReader(Of Double)(reader, "OverWrittenTaxAmt", Double.MinValue)
		Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
		Me._classCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ClassCode", Nothing)
		Me._description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		Me._ordered = DataHelper.TryGetValueFromReader(Of Double)(reader, "Ordered", Double.MinValue)
		Me._received = DataHelper.TryGetValueFromReader(Of Double)(reader, "Received", Double.MinValue)
		Me._outstand = DataHelper.TryGetValueFromReader(Of Double)(reader, "Outstand", Double.MinValue)
		Me._unit_rate = DataHelper.TryGetValueFromReader(Of Double)(reader, "Unit_rate", Double.MinValue)
		Me._cTN_Qty = DataHelper.TryGetValueFromReader(Of String)(reader, "CTN_Qty", Nothing)
		Me._value = DataHelper.TryGetValueFromReader(Of Double)(reader, "Value", Double.MinValue)
		Me._addedOnReceive = DataHelper.TryGetValueFromReader(Of Double)(reader, "AddedOnReceive", Double.MinValue)
		Me._locationSortOrder = DataHelper.TryGetValueFromReader(Of Int64)(reader, "LocationSortOrder", Int64.MinValue)
		Me._travelPath = DataHelper.TryGetValueFromReader(Of Int64)(reader, "TravelPath", Int64.MinValue)
		Me._group = DataHelper.TryGetValueFromReader(Of String)(reader, "Group", Nothing)
		Me._subGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "SubGroup", Nothing)
		Me._sItem_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
		Me._sDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)

		' The reader is closed only after all 31 fields are read; if any DataHelper call throws,
		' this line is never reached and the reader stays open even when closeAfterRead is True.
		If closeAfterRead Then
			reader.Close()
		End If

	End Sub

	''' <summary>
	''' Uses the same keys as the other loaders, but strings fall back to String.Empty instead of
	''' Nothing, except sItem_cd. As a result, a string that falls back reads as Nothing from a
	''' DataRow or reader but as String.Empty from a dictionary.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)

		Me._entityID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "EntityID", Integer.MinValue)
		Me._startDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
		Me._endDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
		Me._entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
		Me._suppliercode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "suppliercode", String.Empty)
		Me._vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
		Me._contactPhone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ContactPhone", String.Empty)
		Me._pO_Number = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PO_Number", Integer.MinValue)
		Me._blanketOrderNo = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BlanketOrderNo", String.Empty)
		Me._sYourreference = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sYourreference", String.Empty)
		Me._orderDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
		Me._deliveryDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DeliveryDate", MxConstants.DATETIME_NULL)
		Me._mTax_amt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "mTax_amt", Double.MinValue)
		Me._overWriteTax = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "OverWriteTax", Integer.MinValue)
		Me._overWrittenTaxAmt = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OverWrittenTaxAmt", Double.MinValue)
		Me._itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
		Me._classCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClassCode", String.Empty)
		Me._description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		Me._ordered = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Ordered", Double.MinValue)
		Me._received = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Received", Double.MinValue)
		Me._outstand = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Outstand", Double.MinValue)
		Me._unit_rate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Unit_rate", Double.MinValue)
		Me._cTN_Qty = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CTN_Qty", String.Empty)
		Me._value = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Value", Double.MinValue)
		Me._addedOnReceive = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AddedOnReceive", Double.MinValue)
		Me._locationSortOrder = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "LocationSortOrder", Int64.MinValue)
		Me._travelPath = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "TravelPath", Int64.MinValue)
		Me._group = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Group", String.Empty)
		Me._subGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SubGroup", String.Empty)
		Me._sItem_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sItem_cd", Nothing)
		Me._sDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sDescription", String.Empty)

	End Sub
#End Region

#Region "Methods"

	''' <summary>
	''' XmlIgnore keeps this dictionary out of XML serialization, so the XML output carries the
	''' individual properties but not Items.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' The dictionary is built only when the cache is Nothing. Its keys are the property
			' names with their exact casing, and its values are the fields as they stood at build
			' time, with value types boxed. It stays in step with the fields only because every
			' setter resets _items. Until that happens, the same instance is returned on every
			' read, so a caller that edits it changes what later readers see.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				' Dictionary.Add throws on a duplicate key, so all 31 names below must stay
				' distinct; a new field needs one new line here with its own key.
				_items.Add("EntityID", Me._entityID)
				_items.Add("StartDate", Me._startDate)
				_items.Add("EndDate", Me._endDate)
				_items.Add("Entity", Me._entity)
				_items.Add("suppliercode", Me._suppliercode)
				_items.Add("VendorName", Me._vendorName)
				_items.Add("ContactPhone", Me._contactPhone)
				_items.Add("PO_Number", Me._pO_Number)
				_items.Add("BlanketOrderNo", Me._blanketOrderNo)
				_items.Add("sYourreference", Me._sYourreference)
				_items.Add("OrderDate", Me._orderDate)
				_items.Add("DeliveryDate", Me._deliveryDate)
				_items.Add("mTax_amt", Me._mTax_amt)
				_items.Add("OverWriteTax", Me._overWriteTax)
				_items.Add("OverWrittenTaxAmt", Me._overWrittenTaxAmt)
				_items.Add("ItemCode", Me._itemCode)
				_items.Add("ClassCode", Me._classCode)
				_items.Add("Description", Me._description)
				_items.Add("Ordered", Me._ordered)
				_items.Add("Received", Me._received)
				_items.Add("Outstand", Me._outstand)
				_items.Add("Unit_rate", Me._unit_rate)
				_items.Add("CTN_Qty", Me._cTN_Qty)
				_items.Add("Value", Me._value)
				_items.Add("AddedOnReceive", Me._addedOnReceive)
				_items.Add("LocationSortOrder", Me._locationSortOrder)
				_items.Add("TravelPath", Me._travelPath)
				_items.Add("Group", Me._group)
				_items.Add("SubGroup", Me._subGroup)
				_items.Add("sItem_cd", Me._sItem_cd)
				_items.Add("sDescription", Me._sDescription)
			End If

			Return _items
		End Get
	End Property

	''' <summary>
	''' Shared cache behind Empty; it stays Nothing until the first read and is then reused for the
	''' life of the application domain.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ReceiveDetailReport
	''' <summary>
	''' Returns one shared instance filled with the loading fallbacks: MinValue for numbers,
	''' DATETIME_NULL for dates, and String.Empty for every string except sItem_cd. The instance is
	''' mutable, so setting a property on it changes the object that every later caller of Empty
	''' receives.
	''' </summary>
	Public Shared ReadOnly Property Empty() As ReceiveDetailReport
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New ReceiveDetailReport
				' Values go through the setters, not the fields, so each assignment that differs
				' from the language default fires OnPropertyChanged on the new instance. Example:
				' EntityID goes from 0 to Integer.MinValue and raises "EntityID", while sItem_cd
				' assigns Nothing over Nothing and raises nothing.
				With emptyInstance
					.EntityID = Integer.MinValue
					.StartDate = MxConstants.DATETIME_NULL
					.EndDate = MxConstants.DATETIME_NULL
					.Entity = String.Empty
					.suppliercode = String.Empty
					.VendorName = String.Empty
					.ContactPhone = String.Empty
					.PO_Number = Integer.MinValue
					.BlanketOrderNo = String.Empty
					.sYourreference = String.Empty
					.OrderDate = MxConstants.DATETIME_NULL
					.DeliveryDate = MxConstants.DATETIME_NULL
					.mTax_amt = Double.MinValue
					.OverWriteTax = Integer.MinValue
					.OverWrittenTaxAmt = Double.MinValue
					.ItemCode = String.Empty
					.ClassCode = String.Empty
					.Description = String.Empty
					.Ordered = Double.MinValue
					.Received = Double.MinValue
					.Outstand = Double.MinValue
					.Unit_rate = Double.MinValue
					.CTN_Qty = String.Empty
					.Value = Double.MinValue
					.AddedOnReceive = Double.MinValue
					.LocationSortOrder = Int64.MinValue
					.TravelPath = Int64.MinValue
					.Group = String.Empty
					.SubGroup = String.Empty
					.sItem_cd = Nothing
					.sDescription = String.Empty
				End With
				' _empty is assigned only after the With block ends, so all the filling above
				' happens on a local that no other code can reach yet.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

#Region "Property Information"

	''' <summary>
	''' Builds a new collection on each call by looking up the 31 properties by name, in the same
	''' order as the fields, the constructors and Items. Type.GetProperty matches the name
	''' case-sensitively and returns Nothing when no public property has that name, so renaming a
	''' property without changing its string here passes Nothing to Add.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection

		Dim propertyInfoCollection As New PropertyInfoCollection
		With propertyInfoCollection
			' GetType names this class directly, and the function is Shared with no instance, so
			' the lookup never depends on a derived type.
			Dim reportType As Type = GetType(ReceiveDetailReport)
			.Add(reportType.GetProperty("EntityID"))
			.Add(reportType.GetProperty("StartDate"))
			.Add(reportType.GetProperty("EndDate"))
			.Add(reportType.GetProperty("Entity"))
			.Add(reportType.GetProperty("suppliercode"))
			.Add(reportType.GetProperty("VendorName"))
			.Add(reportType.GetProperty("ContactPhone"))
			.Add(reportType.GetProperty("PO_Number"))
			.Add(reportType.GetProperty("BlanketOrderNo"))
			.Add(reportType.GetProperty("sYourreference"))
			.Add(reportType.GetProperty("OrderDate"))
			.Add(reportType.GetProperty("DeliveryDate"))
			.Add(reportType.GetProperty("mTax_amt"))
			.Add(reportType.GetProperty("OverWriteTax"))
			.Add(reportType.GetProperty("OverWrittenTaxAmt"))
			.Add(reportType.GetProperty("ItemCode"))
			.Add(reportType.GetProperty("ClassCode"))
			.Add(reportType.GetProperty("Description"))
			.Add(reportType.GetProperty("Ordered"))
			.Add(reportType.GetProperty("Received"))
			.Add(reportType.GetProperty("Outstand"))
			.Add(reportType.GetProperty("Unit_rate"))
			.Add(reportType.GetProperty("CTN_Qty"))
			.Add(reportType.GetProperty("Value"))
			.Add(reportType.GetProperty("AddedOnReceive"))
			.Add(reportType.GetProperty("LocationSortOrder"))
			.Add(reportType.GetProperty("TravelPath"))
			.Add(reportType.GetProperty("Group"))
			.Add(reportType.GetProperty("SubGroup"))
			.Add(reportType.GetProperty("sItem_cd"))
			.Add(reportType.GetProperty("sDescription"))
		End With
		' The caller owns the returned collection; because a new one is built on every call,
		' changes to it do not reach other callers.
		Return propertyInfoCollection

	End Function

	''' <summary>
	''' Delegates to PropertyInformation, so callers of either function get a freshly built list of
	''' the same 31 properties in the same order.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
	#End Region

End Class
#End Region
