' Holds one point-of-sale sales item record as a serializable entity built on EntityBase, with 31
' fields that each have a matching property. An instance is filled in one of three ways: left at
' field defaults, passed every value positionally, or read from a dictionary whose keys are the
' property names. Every property setter compares the new value with the stored one and, only on a
' difference, stores it, drops the cached Items dictionary and raises OnPropertyChanged. Items
' rebuilds that name-to-value dictionary on the next read. The shared Empty instance and the
' constructor's dictionary fallbacks use the same sentinel values: MinValue for numbers,
' String.Empty for strings and Nothing for nullables.
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data


Namespace BaseSystem.ServerManager
''' <summary>
''' Marked Serializable, so runtime serialization copies every instance field, including the cached
''' _items dictionary. XmlSerializer instead works through the public read/write properties and
''' skips Items because of its XmlIgnore attribute.
''' </summary>
<Serializable()> _
Public Class LivelinkPosItem
Inherits EntityBase

#Region " Fields "

	''' <summary>
	''' Every backing field is hidden from debugger variable windows, so the debugger shows the
	''' matching public property instead. That gives one visible entry per value rather than two.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _salesItemId As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _salesItemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _nonSalesItem As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _isUndefinedSalesItem As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _adjItemSales_Incl As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _adjItemSales_Excl As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _orgItemSales_Incl As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _orgItemSales_Excl As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _taxRate As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _itemDiscount As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _applyGST As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _salesItemType As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _inventoryLink As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _inventoryLinkID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _salesItemCategoryID As Long
	''' <summary>
	''' The Nullable fields keep "no value" apart from zero. For example, a SequenceNo with no value
	''' is not the same as a SequenceNo of 0, and the nullable setters below treat the two as
	''' different.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _sequenceNo As Nullable (Of Int32)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _locationNumber As Nullable (Of Byte)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _taxCodeID As Nullable (Of Int16)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _transactionSalesItemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _pollCount As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _pollAmount As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _pollItemPLUCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _pollItemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _salesMainId As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _itemParentId As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _calculatedSalesUnitPrice As Nullable (Of Decimal)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _orgSalesUnitPrice As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _priceLevel As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _usageQuantity As Nullable (Of Double)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _noOfCovers As Double = 0.00
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Dim _refundQuantity As Nullable (Of Int32)

	''' <summary>
	''' Lazily built snapshot of all field values, keyed by property name. It is set to Nothing by
	''' any setter that really changes a value and rebuilt on the next read of Items.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

''' <summary>
''' Leaves every field at its language default: 0 for numbers, False for booleans, Nothing for
''' strings and for nullables. These are not the MinValue and String.Empty sentinels that Empty and
''' the dictionary constructor use, so a freshly built item does not compare equal to Empty field by
''' field.
''' </summary>
Public Sub New()

	' Intentionally left blank

End Sub

''' <summary>
''' Writes the backing fields directly rather than going through the properties. No
''' OnPropertyChanged is raised, and _items stays Nothing until Items is first read. The parameters
''' must be supplied in the same order as the fields are declared.
''' </summary>
Public Sub New(ByVal salesItemId As Long, _
   ByVal salesItemCode As String, _
   ByVal nonSalesItem As Boolean, _
   ByVal isUndefinedSalesItem As Boolean, _
   ByVal adjItemSales_Incl As Decimal, _
   ByVal adjItemSales_Excl As Decimal, _
   ByVal orgItemSales_Incl As Decimal, _
   ByVal orgItemSales_Excl As Decimal, _
   ByVal taxRate As Double, _
   ByVal itemDiscount As Decimal, _
   ByVal applyGST As Integer, _
   ByVal salesItemType As String, _
   ByVal inventoryLink As String, _
   ByVal inventoryLinkID As Long, _
   ByVal salesItemCategoryID As Long, _
   ByVal sequenceNo As Nullable (Of Int32), _
   ByVal locationNumber As Nullable (Of Byte), _
   ByVal taxCodeID As Nullable (Of Int16), _
   ByVal transactionSalesItemID As Long, _
   ByVal pollCount As Double, _
   ByVal pollAmount As Double, _
   ByVal pollItemPLUCode As String, _
   ByVal pollItemID As Long, _
   ByVal salesMainId As Long, _
   ByVal itemParentId As Long, _
   ByVal calculatedSalesUnitPrice As Nullable (Of Decimal), _
   ByVal orgSalesUnitPrice As Decimal, _
   ByVal priceLevel As String, _
   ByVal usageQuantity As Nullable (Of Double), _
   ByVal noOfCovers As Double, _
   ByVal refundQuantity As Nullable (Of Int32))

		Me._salesItemId = salesItemId
		Me._salesItemCode = salesItemCode
		Me._nonSalesItem = nonSalesItem
		Me._isUndefinedSalesItem = isUndefinedSalesItem
		Me._adjItemSales_Incl = adjItemSales_Incl
		Me._adjItemSales_Excl = adjItemSales_Excl
		Me._orgItemSales_Incl = orgItemSales_Incl
		Me._orgItemSales_Excl = orgItemSales_Excl
		Me._taxRate = taxRate
		Me._itemDiscount = itemDiscount
		Me._applyGST = applyGST
		Me._salesItemType = salesItemType
		Me._inventoryLink = inventoryLink
		Me._inventoryLinkID = inventoryLinkID
		Me._salesItemCategoryID = salesItemCategoryID
		Me._sequenceNo = sequenceNo
		Me._locationNumber = locationNumber
		Me._taxCodeID = taxCodeID
		Me._transactionSalesItemID = transactionSalesItemID
		Me._pollCount = pollCount
		Me._pollAmount = pollAmount
		Me._pollItemPLUCode = pollItemPLUCode
		Me._pollItemID = pollItemID
		Me._salesMainId = salesMainId
		Me._itemParentId = itemParentId
		Me._calculatedSalesUnitPrice = calculatedSalesUnitPrice
		Me._orgSalesUnitPrice = orgSalesUnitPrice
		Me._priceLevel = priceLevel
		Me._usageQuantity = usageQuantity
		Me._noOfCovers = noOfCovers
		Me._refundQuantity = refundQuantity

End Sub

''' <summary>
''' Reads each field from the dictionary under its property name, passing DataHelper a typed
''' fallback for the missing case. The key strings match the ones Items writes. Like the positional
''' constructor, it assigns fields directly, so no change notifications fire.
''' </summary>
Public Sub New(ByVal dictionary As IDictionary)

		Me._salesItemId = DataHelper.TryGetValueFromDictionary (Of Long) (dictionary, "SalesItemId", Long.MinValue)
		Me._salesItemCode = DataHelper.TryGetValueFromDictionary (Of String) (dictionary, "SalesItemCode", String.Empty)
		Me._nonSalesItem = DataHelper.TryGetValueFromDictionary (Of Boolean) (dictionary, "NonSalesItem", False)
		Me._isUndefinedSalesItem = DataHelper.TryGetValueFromDictionary (Of Boolean) (dictionary, "IsUndefinedSalesItem", False)
		Me._adjItemSales_Incl = DataHelper.TryGetValueFromDictionary (Of Decimal) (dictionary, "AdjItemSales_Incl", Decimal.MinValue)
		Me._adjItemSales_Excl = DataHelper.TryGetValueFromDictionary (Of Decimal) (dictionary, "AdjItemSales_Excl", Decimal.MinValue)
		Me._orgItemSales_Incl = DataHelper.TryGetValueFromDictionary (Of Decimal) (dictionary, "OrgItemSales_Incl", Decimal.MinValue)
		Me._orgItemSales_Excl = DataHelper.TryGetValueFromDictionary (Of Decimal) (dictionary, "OrgItemSales_Excl", Decimal.MinValue)
		Me._taxRate = DataHelper.TryGetValueFromDictionary (Of Double) (dictionary, "TaxRate", Double.MinValue)
		Me._itemDiscount = DataHelper.TryGetValueFromDictionary (Of Decimal) (dictionary, "ItemDiscount", Decimal.MinValue)
		Me._applyGST = DataHelper.TryGetValueFromDictionary (Of Integer) (dictionary, "ApplyGST", Integer.MinValue)
		Me._salesItemType = DataHelper.TryGetValueFromDictionary (Of String) (dictionary, "SalesItemType", String.Empty)
		Me._inventoryLink = DataHelper.TryGetValueFromDictionary (Of String) (dictionary, "InventoryLink", String.Empty)
		Me._inventoryLinkID = DataHelper.TryGetValueFromDictionary (Of Long) (dictionary, "InventoryLinkID", Long.MinValue)
		Me._salesItemCategoryID = DataHelper.TryGetValueFromDictionary (Of Long) (dictionary, "SalesItemCategoryID", Long.MinValue)
		' The nullable fields fall back to Nothing rather than a MinValue sentinel, so an absent
		' key leaves them without a value.
		Me._sequenceNo = DataHelper.TryGetValueFromDictionary (Of Nullable (Of Int32)) (dictionary, "SequenceNo", Nothing)
		Me._locationNumber = DataHelper.TryGetValueFromDictionary (Of Nullable (Of Byte)) (dictionary, "LocationNumber", Nothing)
		Me._taxCodeID = DataHelper.TryGetValueFromDictionary (Of Nullable (Of Int16)) (dictionary, "TaxCodeID", Nothing)
		Me._transactionSalesItemID = DataHelper.TryGetValueFromDictionary (Of Long) (dictionary, "TransactionSalesItemID", Long.MinValue)
		Me._pollCount = DataHelper.TryGetValueFromDictionary (Of Double) (dictionary, "PollCount", Double.MinValue)
		Me._pollAmount = DataHelper.TryGetValueFromDictionary (Of Double) (dictionary, "PollAmount", Double.MinValue)
		Me._pollItemPLUCode = DataHelper.TryGetValueFromDictionary (Of String) (dictionary, "PollItemPLUCode", String.Empty)
		Me._pollItemID = DataHelper.TryGetValueFromDictionary (Of Long) (dictionary, "PollItemID", Long.MinValue)
		Me._salesMainId = DataHelper.TryGetValueFromDictionary (Of Long) (dictionary, "SalesMainId", Long.MinValue)
		Me._itemParentId = DataHelper.TryGetValueFromDictionary (Of Long) (dictionary, "ItemParentId", Long.MinValue)
		Me._calculatedSalesUnitPrice = DataHelper.TryGetValueFromDictionary (Of Nullable (Of Decimal)) (dictionary, "CalculatedSalesUnitPrice", Nothing)
		Me._orgSalesUnitPrice = DataHelper.TryGetValueFromDictionary (Of Decimal) (dictionary, "OrgSalesUnitPrice", Decimal.MinValue)
		Me._priceLevel = DataHelper.TryGetValueFromDictionary (Of String) (dictionary, "PriceLevel", String.Empty)
		Me._usageQuantity = DataHelper.TryGetValueFromDictionary (Of Nullable (Of Double)) (dictionary, "UsageQuantity", Nothing)
		' NoOfCovers falls back to 0.00, unlike the other Double fields, which fall back to
		' Double.MinValue. This matches the field initializer and the value Empty assigns.
		Me._noOfCovers = DataHelper.TryGetValueFromDictionary (Of Double) (dictionary, "NoOfCovers", 0.00)
		Me._refundQuantity = DataHelper.TryGetValueFromDictionary (Of Nullable (Of Int32)) (dictionary, "RefundQuantity", Nothing)

End Sub

#End Region

#Region " Properties "
''' <summary>
''' Every value-type property follows this same pattern: store only on a real change, clear the
''' Items cache, then notify. Any new property added to the class needs the same three steps in the
''' same order to keep Items in step with the fields.
''' </summary>
Public Overridable Property SalesItemId () As Long
  Get
	Return _salesItemId
  End Get
  Set (ByVal Value As Long)
	' Boxing a Long with CObj never gives Nothing, so every Is Nothing test here is False and only
	' the Equals comparison decides. For example, with a stored 5, setting 5 does nothing, while
	' setting 7 stores 7, clears _items and raises "SalesItemId".
	If (CObj(Me._salesItemId) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._salesItemId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._salesItemId) Is Nothing)) Then
		Me._salesItemId = Value
		' The cache must be dropped because Items holds copies of the field values. Without this
		' line, Items would go on reporting the old value after the change.
		Me._items = Nothing
		' The notification comes after both the store and the cache reset, so a handler that reads
		' SalesItemId or Items already sees the new value.
		OnPropertyChanged("SalesItemId")
	End If
  End Set
End Property

Public Overridable Property SalesItemCode () As String
  Get
	Return _salesItemCode
  End Get
  Set (ByVal Value As String)
	' For reference-type strings, all three null cases are covered. Nothing to a value fires
	' through the first test, so Equals is never called on Nothing. A value to Nothing fires
	' through the last test. Nothing to Nothing does nothing. Two non-null strings are compared
	' with String.Equals, which is ordinal and case-sensitive, so "abc" to "ABC" counts as a
	' change.
	If (Me._salesItemCode Is Nothing AndAlso Not Value Is Nothing) OrElse _
	  ((Not Value Is Nothing AndAlso Not Me._salesItemCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._salesItemCode Is Nothing)) Then
		Me._salesItemCode = Value
		Me._items = Nothing
		OnPropertyChanged("SalesItemCode")
	End If
  End Set
End Property

Public Overridable Property NonSalesItem () As Boolean
  Get
	Return _nonSalesItem
  End Get
  Set (ByVal Value As Boolean)
	' Same value-type pattern as SalesItemId. Assigning False to a field that is already False
	' raises no event.
	If (CObj(Me._nonSalesItem) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._nonSalesItem.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._nonSalesItem) Is Nothing)) Then
		Me._nonSalesItem = Value
		Me._items = Nothing
		OnPropertyChanged("NonSalesItem")
	End If
  End Set
End Property

Public Overridable Property IsUndefinedSalesItem () As Boolean
  Get
	Return _isUndefinedSalesItem
  End Get
  Set (ByVal Value As Boolean)
	If (CObj(Me._isUndefinedSalesItem) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._isUndefinedSalesItem.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._isUndefinedSalesItem) Is Nothing)) Then
		Me._isUndefinedSalesItem = Value
		Me._items = Nothing
		OnPropertyChanged("IsUndefinedSalesItem")
	End If
  End Set
End Property

Public Overridable Property AdjItemSales_Incl () As Decimal
  Get
	Return _adjItemSales_Incl
  End Get
  Set (ByVal Value As Decimal)
	' Decimal.Equals compares numeric value and ignores scale. If the field holds 1.0 and 1.00 is
	' assigned, nothing changes and the stored value keeps its original scale of 1.0.
	If (CObj(Me._adjItemSales_Incl) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._adjItemSales_Incl.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._adjItemSales_Incl) Is Nothing)) Then
		Me._adjItemSales_Incl = Value
		Me._items = Nothing
		OnPropertyChanged("AdjItemSales_Incl")
	End If
  End Set
End Property

Public Overridable Property AdjItemSales_Excl () As Decimal
  Get
	Return _adjItemSales_Excl
  End Get
  Set (ByVal Value As Decimal)
	If (CObj(Me._adjItemSales_Excl) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._adjItemSales_Excl.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._adjItemSales_Excl) Is Nothing)) Then
		Me._adjItemSales_Excl = Value
		Me._items = Nothing
		OnPropertyChanged("AdjItemSales_Excl")
	End If
  End Set
End Property

Public Overridable Property OrgItemSales_Incl () As Decimal
  Get
	Return _orgItemSales_Incl
  End Get
  Set (ByVal Value As Decimal)
	If (CObj(Me._orgItemSales_Incl) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._orgItemSales_Incl.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._orgItemSales_Incl) Is Nothing)) Then
		Me._orgItemSales_Incl = Value
		Me._items = Nothing
		OnPropertyChanged("OrgItemSales_Incl")
	End If
  End Set
End Property

Public Overridable Property OrgItemSales_Excl () As Decimal
  Get
	Return _orgItemSales_Excl
  End Get
  Set (ByVal Value As Decimal)
	If (CObj(Me._orgItemSales_Excl) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._orgItemSales_Excl.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._orgItemSales_Excl) Is Nothing)) Then
		Me._orgItemSales_Excl = Value
		Me._items = Nothing
		OnPropertyChanged("OrgItemSales_Excl")
	End If
  End Set
End Property

Public Overridable Property TaxRate () As Double
  Get
	Return _taxRate
  End Get
  Set (ByVal Value As Double)
	' Double.Equals treats NaN as equal to NaN, so assigning NaN to a field that already holds NaN
	' raises no event. It also treats 0.0 and -0.0 as equal.
	If (CObj(Me._taxRate) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._taxRate.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._taxRate) Is Nothing)) Then
		Me._taxRate = Value
		Me._items = Nothing
		OnPropertyChanged("TaxRate")
	End If
  End Set
End Property

Public Overridable Property ItemDiscount () As Decimal
  Get
	Return _itemDiscount
  End Get
  Set (ByVal Value As Decimal)
	If (CObj(Me._itemDiscount) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._itemDiscount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._itemDiscount) Is Nothing)) Then
		Me._itemDiscount = Value
		Me._items = Nothing
		OnPropertyChanged("ItemDiscount")
	End If
  End Set
End Property

Public Overridable Property ApplyGST () As Integer
  Get
	Return _applyGST
  End Get
  Set (ByVal Value As Integer)
	If (CObj(Me._applyGST) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._applyGST.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._applyGST) Is Nothing)) Then
		Me._applyGST = Value
		Me._items = Nothing
		OnPropertyChanged("ApplyGST")
	End If
  End Set
End Property

Public Overridable Property SalesItemType () As String
  Get
	Return _salesItemType
  End Get
  Set (ByVal Value As String)
	' Same string pattern as SalesItemCode.
	If (Me._salesItemType Is Nothing AndAlso Not Value Is Nothing) OrElse _
	  ((Not Value Is Nothing AndAlso Not Me._salesItemType.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._salesItemType Is Nothing)) Then
		Me._salesItemType = Value
		Me._items = Nothing
		OnPropertyChanged("SalesItemType")
	End If
  End Set
End Property

Public Overridable Property InventoryLink () As String
  Get
	Return _inventoryLink
  End Get
  Set (ByVal Value As String)
	If (Me._inventoryLink Is Nothing AndAlso Not Value Is Nothing) OrElse _
	  ((Not Value Is Nothing AndAlso Not Me._inventoryLink.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._inventoryLink Is Nothing)) Then
		Me._inventoryLink = Value
		Me._items = Nothing
		OnPropertyChanged("InventoryLink")
	End If
  End Set
End Property

Public Overridable Property InventoryLinkID () As Long
  Get
	Return _inventoryLinkID
  End Get
  Set (ByVal Value As Long)
	If (CObj(Me._inventoryLinkID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._inventoryLinkID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._inventoryLinkID) Is Nothing)) Then
		Me._inventoryLinkID = Value
		Me._items = Nothing
		OnPropertyChanged("InventoryLinkID")
	End If
  End Set
End Property

Public Overridable Property SalesItemCategoryID () As Long
  Get
	Return _salesItemCategoryID
  End Get
  Set (ByVal Value As Long)
	If (CObj(Me._salesItemCategoryID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._salesItemCategoryID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._salesItemCategoryID) Is Nothing)) Then
		Me._salesItemCategoryID = Value
		Me._items = Nothing
		OnPropertyChanged("SalesItemCategoryID")
	End If
  End Set
End Property

Public Overridable Property SequenceNo () As Nullable (Of Int32)
  Get
	Return _sequenceNo
  End Get
  Set (ByVal Value As Nullable (Of Int32))
	' The nullable pattern fires when a value arrives where there was none, or when a stored value
	' differs from the new one. With the field holding 3: setting 3 does nothing, setting 4 fires,
	' and setting Nothing also fires. Setting Nothing when the field already has no value does
	' nothing.
	If (Not Me._sequenceNo.HasValue AndAlso Value.HasValue) OrElse _
		(Me._sequenceNo.HasValue AndAlso Not Me._sequenceNo.Value.Equals(CObj(Value))) Then
		Me._sequenceNo = Value
		Me._items = Nothing
		OnPropertyChanged("SequenceNo")
	End If
  End Set
End Property

Public Overridable Property LocationNumber () As Nullable (Of Byte)
  Get
	Return _locationNumber
  End Get
  Set (ByVal Value As Nullable (Of Byte))
	If (Not Me._locationNumber.HasValue AndAlso Value.HasValue) OrElse _
		(Me._locationNumber.HasValue AndAlso Not Me._locationNumber.Value.Equals(CObj(Value))) Then
		Me._locationNumber = Value
		Me._items = Nothing
		OnPropertyChanged("LocationNumber")
	End If
  End Set
End Property

Public Overridable Property TaxCodeID () As Nullable (Of Int16)
  Get
	Return _taxCodeID
  End Get
  Set (ByVal Value As Nullable (Of Int16))
	If (Not Me._taxCodeID.HasValue AndAlso Value.HasValue) OrElse _
		(Me._taxCodeID.HasValue AndAlso Not Me._taxCodeID.Value.Equals(CObj(Value))) Then
		Me._taxCodeID = Value
		Me._items = Nothing
		OnPropertyChanged("TaxCodeID")
	End If
  End Set
End Property

Public Overridable Property TransactionSalesItemID () As Long
  Get
	Return _transactionSalesItemID
  End Get
  Set (ByVal Value As Long)
	If (CObj(Me._transactionSalesItemID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._transactionSalesItemID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._transactionSalesItemID) Is Nothing)) Then
		Me._transactionSalesItemID = Value
		Me._items = Nothing
		OnPropertyChanged("TransactionSalesItemID")
	End If
  End Set
End Property

Public Overridable Property PollCount () As Double
  Get
	Return _pollCount
  End Get
  Set (ByVal Value As Double)
	If (CObj(Me._pollCount) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._pollCount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._pollCount) Is Nothing)) Then
		Me._pollCount = Value
		Me._items = Nothing
		OnPropertyChanged("PollCount")
	End If
  End Set
End Property

Public Overridable Property PollAmount () As Double
  Get
	Return _pollAmount
  End Get
  Set (ByVal Value As Double)
	If (CObj(Me._pollAmount) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._pollAmount.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._pollAmount) Is Nothing)) Then
		Me._pollAmount = Value
		Me._items = Nothing
		OnPropertyChanged("PollAmount")
	End If
  End Set
End Property

Public Overridable Property PollItemPLUCode () As String
  Get
	Return _pollItemPLUCode
  End Get
  Set (ByVal Value As String)
	If (Me._pollItemPLUCode Is Nothing AndAlso Not Value Is Nothing) OrElse _
	  ((Not Value Is Nothing AndAlso Not Me._pollItemPLUCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._pollItemPLUCode Is Nothing)) Then
		Me._pollItemPLUCode = Value
		Me._items = Nothing
		OnPropertyChanged("PollItemPLUCode")
	End If
  End Set
End Property

Public Overridable Property PollItemID () As Long
  Get
	Return _pollItemID
  End Get
  Set (ByVal Value As Long)
	If (CObj(Me._pollItemID) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._pollItemID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._pollItemID) Is Nothing)) Then
		Me._pollItemID = Value
		Me._items = Nothing
		OnPropertyChanged("PollItemID")
	End If
  End Set
End Property

Public Overridable Property SalesMainId () As Long
  Get
	Return _salesMainId
  End Get
  Set (ByVal Value As Long)
	If (CObj(Me._salesMainId) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._salesMainId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._salesMainId) Is Nothing)) Then
		Me._salesMainId = Value
		Me._items = Nothing
		OnPropertyChanged("SalesMainId")
	End If
  End Set
End Property

Public Overridable Property ItemParentId () As Long
  Get
	Return _itemParentId
  End Get
  Set (ByVal Value As Long)
	If (CObj(Me._itemParentId) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._itemParentId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._itemParentId) Is Nothing)) Then
		Me._itemParentId = Value
		Me._items = Nothing
		OnPropertyChanged("ItemParentId")
	End If
  End Set
End Property

Public Overridable Property CalculatedSalesUnitPrice () As Nullable (Of Decimal)
  Get
	Return _calculatedSalesUnitPrice
  End Get
  Set (ByVal Value As Nullable (Of Decimal))
	' Same nullable pattern as SequenceNo. Because it uses Decimal equality, changing only the
	' scale, such as 2.5 to 2.50, is not treated as a change.
	If (Not Me._calculatedSalesUnitPrice.HasValue AndAlso Value.HasValue) OrElse _
		(Me._calculatedSalesUnitPrice.HasValue AndAlso Not Me._calculatedSalesUnitPrice.Value.Equals(CObj(Value))) Then
		Me._calculatedSalesUnitPrice = Value
		Me._items = Nothing
		OnPropertyChanged("CalculatedSalesUnitPrice")
	End If
  End Set
End Property

Public Overridable Property OrgSalesUnitPrice () As Decimal
  Get
	Return _orgSalesUnitPrice
  End Get
  Set (ByVal Value As Decimal)
	If (CObj(Me._orgSalesUnitPrice) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._orgSalesUnitPrice.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._orgSalesUnitPrice) Is Nothing)) Then
		Me._orgSalesUnitPrice = Value
		Me._items = Nothing
		OnPropertyChanged("OrgSalesUnitPrice")
	End If
  End Set
End Property

Public Overridable Property PriceLevel () As String
  Get
	Return _priceLevel
  End Get
  Set (ByVal Value As String)
	If (Me._priceLevel Is Nothing AndAlso Not Value Is Nothing) OrElse _
	  ((Not Value Is Nothing AndAlso Not Me._priceLevel.Equals(Value)) OrElse (Value Is Nothing AndAlso Not Me._priceLevel Is Nothing)) Then
		Me._priceLevel = Value
		Me._items = Nothing
		OnPropertyChanged("PriceLevel")
	End If
  End Set
End Property

Public Overridable Property UsageQuantity () As Nullable (Of Double)
  Get
	Return _usageQuantity
  End Get
  Set (ByVal Value As Nullable (Of Double))
	' Same nullable pattern as SequenceNo, using Double equality, so a stored NaN followed by
	' another NaN raises no event.
	If (Not Me._usageQuantity.HasValue AndAlso Value.HasValue) OrElse _
		(Me._usageQuantity.HasValue AndAlso Not Me._usageQuantity.Value.Equals(CObj(Value))) Then
		Me._usageQuantity = Value
		Me._items = Nothing
		OnPropertyChanged("UsageQuantity")
	End If
  End Set
End Property

Public Overridable Property NoOfCovers () As Double
  Get
	Return _noOfCovers
  End Get
  Set (ByVal Value As Double)
	' Same value-type pattern as SalesItemId. Setting 0.00 on a new instance, which already holds
	' 0.00 from the field initializer, raises no event.
	If (CObj(Me._noOfCovers) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse _
	  ((Not CObj(Value) Is Nothing AndAlso Not Me._noOfCovers.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(Me._noOfCovers) Is Nothing)) Then
		Me._noOfCovers = Value
		Me._items = Nothing
		OnPropertyChanged("NoOfCovers")
	End If
  End Set
End Property

Public Overridable Property RefundQuantity () As Nullable (Of Int32)
  Get
	Return _refundQuantity
  End Get
  Set (ByVal Value As Nullable (Of Int32))
	If (Not Me._refundQuantity.HasValue AndAlso Value.HasValue) OrElse _
		(Me._refundQuantity.HasValue AndAlso Not Me._refundQuantity.Value.Equals(CObj(Value))) Then
		Me._refundQuantity = Value
		Me._items = Nothing
		OnPropertyChanged("RefundQuantity")
	End If
  End Set
End Property

#End Region

#Region " Methods "

''' <summary>
''' Overrides the base Items member with a dictionary of all 31 values, keyed by the same names the
''' dictionary constructor reads. XmlIgnore keeps XML serialization from writing it out.
''' </summary>
<XmlIgnore()> _
Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
  Get
	' The dictionary is built only when no cached copy exists. Each setter clears the cache, so
	' one build serves every read until the next real change.
	If _items Is Nothing Then
	  _items = New Dictionary(Of String, Object)
		' Value-type fields are boxed into the dictionary as they are added. These entries are
		' copies, so changing an entry does not change the field, and a later field change does
		' not alter a dictionary that was handed out earlier.
		_items.Add("SalesItemId", _salesItemId)
		_items.Add("SalesItemCode", _salesItemCode)
		_items.Add("NonSalesItem", _nonSalesItem)
		_items.Add("IsUndefinedSalesItem", _isUndefinedSalesItem)
		_items.Add("AdjItemSales_Incl", _adjItemSales_Incl)
		_items.Add("AdjItemSales_Excl", _adjItemSales_Excl)
		_items.Add("OrgItemSales_Incl", _orgItemSales_Incl)
		_items.Add("OrgItemSales_Excl", _orgItemSales_Excl)
		_items.Add("TaxRate", _taxRate)
		_items.Add("ItemDiscount", _itemDiscount)
		_items.Add("ApplyGST", _applyGST)
		_items.Add("SalesItemType", _salesItemType)
		_items.Add("InventoryLink", _inventoryLink)
		_items.Add("InventoryLinkID", _inventoryLinkID)
		_items.Add("SalesItemCategoryID", _salesItemCategoryID)
		' Boxing a Nullable with no value stores Nothing under its key. A Nullable with a value
		' stores the bare Int32, Byte, Int16, Decimal or Double.
		_items.Add("SequenceNo", _sequenceNo)
		_items.Add("LocationNumber", _locationNumber)
		_items.Add("TaxCodeID", _taxCodeID)
		_items.Add("TransactionSalesItemID", _transactionSalesItemID)
		_items.Add("PollCount", _pollCount)
		_items.Add("PollAmount", _pollAmount)
		_items.Add("PollItemPLUCode", _pollItemPLUCode)
		_items.Add("PollItemID", _pollItemID)
		_items.Add("SalesMainId", _salesMainId)
		_items.Add("ItemParentId", _itemParentId)
		_items.Add("CalculatedSalesUnitPrice", _calculatedSalesUnitPrice)
		_items.Add("OrgSalesUnitPrice", _orgSalesUnitPrice)
		_items.Add("PriceLevel", _priceLevel)
		_items.Add("UsageQuantity", _usageQuantity)
		_items.Add("NoOfCovers", _noOfCovers)
		_items.Add("RefundQuantity", _refundQuantity)
	End If
	' Returns the cached instance itself, not a copy. Entries a caller adds or edits stay visible
	' to later reads until some setter clears the cache and a fresh dictionary is built.
	Return _items
  End Get
End Property

''' <summary>
''' Backing store for the shared Empty instance. It starts as Nothing and is filled on the first
''' read of Empty.
''' </summary>
<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private Shared _empty As LivelinkPosItem
''' <summary>
''' Creates one shared sentinel item on first access and returns that same object on every call. Its
''' properties have public setters, so assigning to Empty's properties changes what every later
''' caller of Empty sees.
''' </summary>
Public Shared ReadOnly Property Empty () As LivelinkPosItem
  Get
	If _empty Is Nothing Then
	  _empty = New LivelinkPosItem
		With _empty
			' Assigning through the properties rather than the fields runs the change checks. On
			' the new instance, each MinValue and each String.Empty differs from the field's
			' starting value, so each of those raises OnPropertyChanged.
			.SalesItemId = Long.MinValue
			.SalesItemCode = String.Empty
			.NonSalesItem = False
			.IsUndefinedSalesItem = False
			.AdjItemSales_Incl = Decimal.MinValue
			.AdjItemSales_Excl = Decimal.MinValue
			.OrgItemSales_Incl = Decimal.MinValue
			.OrgItemSales_Excl = Decimal.MinValue
			.TaxRate = Double.MinValue
			.ItemDiscount = Decimal.MinValue
			.ApplyGST = Integer.MinValue
			.SalesItemType = String.Empty
			.InventoryLink = String.Empty
			.InventoryLinkID = Long.MinValue
			.SalesItemCategoryID = Long.MinValue
			' The nullables already hold no value on a new instance, so these three assignments,
			' like the ones to UsageQuantity, RefundQuantity and CalculatedSalesUnitPrice, leave
			' the fields unchanged and raise no event.
			.SequenceNo = Nothing
			.LocationNumber = Nothing
			.TaxCodeID = Nothing
			.TransactionSalesItemID = Long.MinValue
			.PollCount = Double.MinValue
			.PollAmount = Double.MinValue
			.PollItemPLUCode = String.Empty
			.PollItemID = Long.MinValue
			.SalesMainId = Long.MinValue
			.ItemParentId = Long.MinValue
			.CalculatedSalesUnitPrice = Nothing
			.OrgSalesUnitPrice = Decimal.MinValue
			.PriceLevel = String.Empty
			.UsageQuantity = Nothing
			.NoOfCovers = 0.00
			.RefundQuantity = Nothing
		End With
	End If
	Return _empty
  End Get
End Property

''' <summary>
''' Builds a new collection of PropertyInfo objects for the 31 properties, in field declaration
''' order. Shadows hides any same-named shared member on EntityBase when the call is made through
''' LivelinkPosItem.
''' </summary>
Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
  Dim infoColl As PropertyInfoCollection = New PropertyInfoCollection()
  Dim propertyType As Type = GetType(LivelinkPosItem)
  ' GetProperty matches by exact, case-sensitive name among public properties. If a property is
  ' renamed without updating its string here, the collection receives Nothing in that slot.
  infoColl.Add(propertyType.GetProperty("SalesItemId"))
  infoColl.Add(propertyType.GetProperty("SalesItemCode"))
  infoColl.Add(propertyType.GetProperty("NonSalesItem"))
  infoColl.Add(propertyType.GetProperty("IsUndefinedSalesItem"))
  infoColl.Add(propertyType.GetProperty("AdjItemSales_Incl"))
  infoColl.Add(propertyType.GetProperty("AdjItemSales_Excl"))
  infoColl.Add(propertyType.GetProperty("OrgItemSales_Incl"))
  infoColl.Add(propertyType.GetProperty("OrgItemSales_Excl"))
  infoColl.Add(propertyType.GetProperty("TaxRate"))
  infoColl.Add(propertyType.GetProperty("ItemDiscount"))
  infoColl.Add(propertyType.GetProperty("ApplyGST"))
  infoColl.Add(propertyType.GetProperty("SalesItemType"))
  infoColl.Add(propertyType.GetProperty("InventoryLink"))
  infoColl.Add(propertyType.GetProperty("InventoryLinkID"))
  infoColl.Add(propertyType.GetProperty("SalesItemCategoryID"))
  infoColl.Add(propertyType.GetProperty("SequenceNo"))
  infoColl.Add(propertyType.GetProperty("LocationNumber"))
  infoColl.Add(propertyType.GetProperty("TaxCodeID"))
  infoColl.Add(propertyType.GetProperty("TransactionSalesItemID"))
  infoColl.Add(propertyType.GetProperty("PollCount"))
  infoColl.Add(propertyType.GetProperty("PollAmount"))
  infoColl.Add(propertyType.GetProperty("PollItemPLUCode"))
  infoColl.Add(propertyType.GetProperty("PollItemID"))
  infoColl.Add(propertyType.GetProperty("SalesMainId"))
  infoColl.Add(propertyType.GetProperty("ItemParentId"))
  infoColl.Add(propertyType.GetProperty("CalculatedSalesUnitPrice"))
  infoColl.Add(propertyType.GetProperty("OrgSalesUnitPrice"))
  infoColl.Add(propertyType.GetProperty("PriceLevel"))
  infoColl.Add(propertyType.GetProperty("UsageQuantity"))
  infoColl.Add(propertyType.GetProperty("NoOfCovers"))
  infoColl.Add(propertyType.GetProperty("RefundQuantity"))
  Return infoColl
End Function

''' <summary>
''' Gives reader-based loading exactly the same property list. Each call builds a fresh collection
''' through PropertyInformation, so callers may change the result without affecting other callers.
''' </summary>
Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
  Return PropertyInformation()
End Function

#End Region

End Class
End Namespace
