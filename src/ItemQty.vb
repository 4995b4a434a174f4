' Holds one row of stock figures for an item at an entity: bin, level settings, on-hand, on-order,
' committed, in-transfer and available quantities, two cost amounts, audit fields and the
' inventory and purchase unit names. An instance is filled from a parameter list, from the current
' row of an IDataReader, from a dictionary keyed by the same column names, or by copying another
' instance. Every public setter except StockTakeUnit1 compares the new value, stores it, discards
' the cached Items dictionary and then raises OnPropertyChanged, so Items is rebuilt from current
' fields on its next read. Empty hands out one shared instance filled with MinValue-style markers.
' PropertyInformation lists the synchronized properties by reflection, and the unit overrides at
' the end let the inherited conversion logic choose a display unit and rescale six quantity
' fields.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Interfaces
Imports Brinofen.BusinessObjects.BusinessLogic

''' <summary>
''' Marked Serializable, so binary serialization writes every instance field, including the _items
''' cache. The XmlIgnore on Items keeps that dictionary out of XML output.
''' </summary>
<Serializable()> _
Public Class ItemQty
       Inherits UOMConvertibleBase

#Region " Constructors "

	''' <summary>
	''' Leaves every field at its .NET default (0, Nothing, Date.MinValue) rather than the MinValue
	''' markers that Empty and the reader constructor use. A public parameterless constructor is
	''' also what XmlSerializer needs to rebuild an instance.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Writes the backing fields directly instead of going through the setters. No
	''' OnPropertyChanged is raised during construction, and _items is simply left at Nothing.
	''' Arguments are taken as given, with no range or null checks.
	''' </summary>
	Public Sub New(ByVal itemID As Int64, _
           ByVal entityID As Int64, _
           ByVal iStatus_typ As Int32, _
           ByVal sBin_num As String, _
           ByVal buildToLevel_qty As Double, _
           ByVal minLevel_qty As Double, _
           ByVal maxLevel_qty As Double, _
           ByVal reorderLevel_qty As Double, _
           ByVal fOnOrder_qty As Double, _
           ByVal fOnHand_qty As Double, _
           ByVal fCommToOrder_qty As Double, _
           ByVal fCommToInvoice_qty As Double, _
           ByVal fCommToDM_qty As Double, _
           ByVal fCommToTransfer_qty As Double, _
           ByVal fInTransferOut_qty As Double, _
           ByVal fInTransferIn_qty As Double, _
           ByVal fAvailable_qty As Double, _
           ByVal iLastPhysInv_dt As Date, _
           ByVal mOrderCost_amt As Decimal, _
           ByVal mCarryCost_amt As Decimal, _
           ByVal sComment As String, _
           ByVal dtLastUpdate_dt As Date, _
           ByVal sLastUpdate_id As String, _
		ByVal inventoryUnit As String, _
		ByVal purchaseUnit As String)
		_itemID = itemID
		_entityID = entityID
		_iStatus_typ = iStatus_typ
		_sBin_num = sBin_num
		_buildToLevel_qty = buildToLevel_qty
		_minLevel_qty = minLevel_qty
		_maxLevel_qty = maxLevel_qty
		_reorderLevel_qty = reorderLevel_qty
		_fOnOrder_qty = fOnOrder_qty
		_fOnHand_qty = fOnHand_qty
		_fCommToOrder_qty = fCommToOrder_qty
		_fCommToInvoice_qty = fCommToInvoice_qty
		_fCommToDM_qty = fCommToDM_qty
		_fCommToTransfer_qty = fCommToTransfer_qty
		_fInTransferOut_qty = fInTransferOut_qty
		_fInTransferIn_qty = fInTransferIn_qty
		_fAvailable_qty = fAvailable_qty
		_iLastPhysInv_dt = iLastPhysInv_dt
		_mOrderCost_amt = mOrderCost_amt
		_mCarryCost_amt = mCarryCost_amt
		_sComment = sComment
		_dtLastUpdate_dt = dtLastUpdate_dt
		_sLastUpdate_id = sLastUpdate_id
		_inventoryUnit = inventoryUnit
		_purchaseUnit = purchaseUnit
	End Sub

	''' <summary>
	''' Shorthand for the reader constructor with closeAfterRead = True, so the reader is closed
	''' once this one row has been copied.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Copies only the row the reader is already positioned on and never calls Read, so the caller
	''' must advance the reader first. Each lookup passes the helper a fallback value: MinValue for
	''' the numeric types, DATETIME_NULL for the two dates and Nothing for strings. Strings
	''' therefore fall back to Nothing here, but to String.Empty in the dictionary constructor.
	''' Instances built from the two sources can differ on the same missing data.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_itemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
		_entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
		_iStatus_typ = DataHelper.TryGetValueFromReader(Of Int32)(reader, "iStatus_typ", Int32.MinValue)
		_sBin_num = DataHelper.TryGetValueFromReader(Of String)(reader, "sBin_num", Nothing)
		_buildToLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BuildToLevel_qty", Double.MinValue)
		_minLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MinLevel_qty", Double.MinValue)
		_maxLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxLevel_qty", Double.MinValue)
		_reorderLevel_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "ReorderLevel_qty", Double.MinValue)
		_fOnOrder_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOnOrder_qty", Double.MinValue)
		_fOnHand_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOnHand_qty", Double.MinValue)
		_fCommToOrder_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fCommToOrder_qty", Double.MinValue)
		_fCommToInvoice_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fCommToInvoice_qty", Double.MinValue)
		_fCommToDM_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fCommToDM_qty", Double.MinValue)
		_fCommToTransfer_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fCommToTransfer_qty", Double.MinValue)
		_fInTransferOut_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fInTransferOut_qty", Double.MinValue)
		_fInTransferIn_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fInTransferIn_qty", Double.MinValue)
		_fAvailable_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fAvailable_qty", Double.MinValue)
		_iLastPhysInv_dt = DataHelper.TryGetValueFromReader(Of Date)(reader, "iLastPhysInv_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		_mOrderCost_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mOrderCost_amt", Decimal.MinValue)
		_mCarryCost_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mCarryCost_amt", Decimal.MinValue)
		_sComment = DataHelper.TryGetValueFromReader(Of String)(reader, "sComment", Nothing)
		_dtLastUpdate_dt = DataHelper.TryGetValueFromReader(Of Date)(reader, "dtLastUpdate_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		_sLastUpdate_id = DataHelper.TryGetValueFromReader(Of String)(reader, "sLastUpdate_id", Nothing)
		_inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
		_purchaseUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "PurchaseUnit", Nothing)
		' Closing the reader ends any further Read calls on it. A caller that walks several rows
		' must pass False and close the reader itself after the loop.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Uses the same key names that Items produces, so the dictionary returned by Items can be
	''' passed back here to rebuild an equivalent instance. Unlike the reader constructor, string
	''' fields fall back to String.Empty, not Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_itemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
		_entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
		_iStatus_typ = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "iStatus_typ", Int32.MinValue)
		_sBin_num = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sBin_num", String.Empty)
		_buildToLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BuildToLevel_qty", Double.MinValue)
		_minLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MinLevel_qty", Double.MinValue)
		_maxLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxLevel_qty", Double.MinValue)
		_reorderLevel_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ReorderLevel_qty", Double.MinValue)
		_fOnOrder_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOnOrder_qty", Double.MinValue)
		_fOnHand_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOnHand_qty", Double.MinValue)
		_fCommToOrder_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fCommToOrder_qty", Double.MinValue)
		_fCommToInvoice_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fCommToInvoice_qty", Double.MinValue)
		_fCommToDM_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fCommToDM_qty", Double.MinValue)
		_fCommToTransfer_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fCommToTransfer_qty", Double.MinValue)
		_fInTransferOut_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fInTransferOut_qty", Double.MinValue)
		_fInTransferIn_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fInTransferIn_qty", Double.MinValue)
		_fAvailable_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fAvailable_qty", Double.MinValue)
		_iLastPhysInv_dt = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "iLastPhysInv_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		_mOrderCost_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mOrderCost_amt", Decimal.MinValue)
		_mCarryCost_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mCarryCost_amt", Decimal.MinValue)
		_sComment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sComment", String.Empty)
		_dtLastUpdate_dt = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "dtLastUpdate_dt", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		_sLastUpdate_id = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sLastUpdate_id", String.Empty)
		_inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)
		_purchaseUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit", String.Empty)
	End Sub

       ''' <summary>
       ''' Copies through the public setters rather than the fields. The new instance starts from
       ''' .NET defaults, so each value that differs from its default raises OnPropertyChanged on
       ''' the new object and clears its _items. Strings are shared by reference, which is harmless
       ''' because they are immutable. StockTakeUnit1 is not among the copied values.
       ''' </summary>
       Public Sub New(ByVal source As ItemQty)
           Me.ItemID = source.ItemID
           Me.EntityID = source.EntityID
           Me.iStatus_typ = source.iStatus_typ
           Me.sBin_num = source.sBin_num
           Me.BuildToLevel_qty = source.BuildToLevel_qty
           Me.MinLevel_qty = source.MinLevel_qty
           Me.MaxLevel_qty = source.MaxLevel_qty
           Me.ReorderLevel_qty = source.ReorderLevel_qty
           Me.fOnOrder_qty = source.fOnOrder_qty
           Me.fOnHand_qty = source.fOnHand_qty
           Me.fCommToOrder_qty = source.fCommToOrder_qty
           Me.fCommToInvoice_qty = source.fCommToInvoice_qty
           Me.fCommToDM_qty = source.fCommToDM_qty
           Me.fCommToTransfer_qty = source.fCommToTransfer_qty
           Me.fInTransferOut_qty = source.fInTransferOut_qty
           Me.fInTransferIn_qty = source.fInTransferIn_qty
           Me.fAvailable_qty = source.fAvailable_qty
           Me.iLastPhysInv_dt = source.iLastPhysInv_dt
           Me.mOrderCost_amt = source.mOrderCost_amt
           Me.mCarryCost_amt = source.mCarryCost_amt
           Me.sComment = source.sComment
           Me.dtLastUpdate_dt = source.dtLastUpdate_dt
           Me.sLastUpdate_id = source.sLastUpdate_id
           Me.InventoryUnit = source.InventoryUnit
           Me.PurchaseUnit = source.PurchaseUnit
       End Sub

#End Region

#Region " Object-specific dictionary "
       ''' <summary>
       ''' Built lazily on first read as a snapshot of the current field values, then cached in
       ''' _items. Every setter sets _items to Nothing, so the next read rebuilds the snapshot. The
       ''' cached dictionary itself is returned, and edits a caller makes to it never reach the
       ''' fields. Those edits stay visible until some setter clears the cache.
       ''' </summary>
       <Xml.Serialization.XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
           Get
               If _items Is Nothing Then
                   _items = New System.Collections.Generic.Dictionary(Of String, Object)
                   _items.Add("ItemID", _itemID)
                   _items.Add("EntityID", _entityID)
                   _items.Add("iStatus_typ", _iStatus_typ)
                   _items.Add("sBin_num", _sBin_num)
                   _items.Add("BuildToLevel_qty", _buildToLevel_qty)
                   _items.Add("MinLevel_qty", _minLevel_qty)
                   _items.Add("MaxLevel_qty", _maxLevel_qty)
                   _items.Add("ReorderLevel_qty", _reorderLevel_qty)
                   _items.Add("fOnOrder_qty", _fOnOrder_qty)
                   _items.Add("fOnHand_qty", _fOnHand_qty)
                   _items.Add("fCommToOrder_qty", _fCommToOrder_qty)
                   _items.Add("fCommToInvoice_qty", _fCommToInvoice_qty)
                   _items.Add("fCommToDM_qty", _fCommToDM_qty)
                   _items.Add("fCommToTransfer_qty", _fCommToTransfer_qty)
                   _items.Add("fInTransferOut_qty", _fInTransferOut_qty)
                   _items.Add("fInTransferIn_qty", _fInTransferIn_qty)
                   _items.Add("fAvailable_qty", _fAvailable_qty)
                   _items.Add("iLastPhysInv_dt", _iLastPhysInv_dt)
                   _items.Add("mOrderCost_amt", _mOrderCost_amt)
                   _items.Add("mCarryCost_amt", _mCarryCost_amt)
                   _items.Add("sComment", _sComment)
                   _items.Add("dtLastUpdate_dt", _dtLastUpdate_dt)
                   _items.Add("sLastUpdate_id", _sLastUpdate_id)
                   _items.Add("InventoryUnit", _inventoryUnit)
                   _items.Add("PurchaseUnit", _purchaseUnit)
               End If
               Return _items
           End Get
       End Property
#End Region

#Region " Object-specific Null property "

	''' <summary>
	''' Backing store for the shared Empty instance. It stays Nothing until Empty is first read.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As ItemQty
	''' <summary>
	''' Returns one instance shared by every caller, with numbers at their type's MinValue, dates at
	''' DATETIME_NULL and strings at String.Empty. Its setters are public, so a caller that changes
	''' a property on Empty changes it for all other callers as well.
	''' </summary>
	Public Shared ReadOnly Property Empty() As ItemQty
		Get
			If _empty Is Nothing Then
                   ' The instance is filled in a local variable and only assigned to _empty after
                   ' every property is set. _empty therefore never points at a half-filled object.
                   ' The setters do raise change events here, but no handler can be attached to
                   ' this fresh instance yet.
                   Dim emptyInstance As New ItemQty()
				With emptyInstance
					.ItemID = Int64.MinValue
					.EntityID = Int64.MinValue
					.iStatus_typ = Int32.MinValue
					.sBin_num = String.Empty
					.BuildToLevel_qty = Double.MinValue
					.MinLevel_qty = Double.MinValue
					.MaxLevel_qty = Double.MinValue
					.ReorderLevel_qty = Double.MinValue
					.fOnOrder_qty = Double.MinValue
					.fOnHand_qty = Double.MinValue
					.fCommToOrder_qty = Double.MinValue
					.fCommToInvoice_qty = Double.MinValue
					.fCommToDM_qty = Double.MinValue
					.fCommToTransfer_qty = Double.MinValue
					.fInTransferOut_qty = Double.MinValue
					.fInTransferIn_qty = Double.MinValue
					.fAvailable_qty = Double.MinValue
					.iLastPhysInv_dt = RENVATEC.Utilities.MxConstants.DATETIME_NULL
					.mOrderCost_amt = Decimal.MinValue
					.mCarryCost_amt = Decimal.MinValue
					.sComment = String.Empty
					.dtLastUpdate_dt = RENVATEC.Utilities.MxConstants.DATETIME_NULL
					.sLastUpdate_id = String.Empty
					.InventoryUnit = String.Empty
					.PurchaseUnit = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

#End Region

#Region " Fields "


	''' <summary>
	''' These backing fields are hidden from the debugger's variable windows. The public properties
	''' below expose the same values there.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iStatus_typ As Int32
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sBin_num As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _buildToLevel_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minLevel_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maxLevel_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reorderLevel_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOnOrder_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOnHand_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fCommToOrder_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fCommToInvoice_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fCommToDM_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fCommToTransfer_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fInTransferOut_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fInTransferIn_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fAvailable_qty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iLastPhysInv_dt As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mOrderCost_amt As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mCarryCost_amt As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sComment As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dtLastUpdate_dt As Date
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sLastUpdate_id As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit As String
	''' <summary>
	''' Cache for the Items property. Nothing means it has not been built since the last change, and
	''' every setter except StockTakeUnit1 resets it to Nothing.
	''' </summary>
	Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region " Properties "


	Public Overridable Property ItemID() As Int64
		Get
			Return _itemID
		End Get
		Set(ByVal Value As Int64)
			' Equals on the value type means that assigning the current value again does nothing:
			' no cache reset and no event. For example, setting ItemID to 42 twice raises only one
			' notification.
			If Not _itemID.Equals(Value) Then
				_itemID = Value
                   ' Items is cleared before the event is raised, so a handler that reads
                   ' Items while handling this change sees the new value.
                   ' Every setter below follows the same order.
                   _items = Nothing
                   OnPropertyChanged("ItemID")
               End If
		End Set
	End Property

	Public Overridable Property EntityID() As Int64
		Get
			Return _entityID
		End Get
		Set(ByVal Value As Int64)
			If Not _entityID.Equals(Value) Then
				_entityID = Value
                   _items = Nothing
                   OnPropertyChanged("EntityID")
               End If
		End Set
	End Property

	Public Overridable Property iStatus_typ() As Int32
		Get
			Return _iStatus_typ
		End Get
		Set(ByVal Value As Int32)
			If Not _iStatus_typ.Equals(Value) Then
				_iStatus_typ = Value
                   _items = Nothing
                   OnPropertyChanged("iStatus_typ")
               End If
		End Set
	End Property

	Public Overridable Property sBin_num() As String
		Get
			Return _sBin_num
		End Get
		Set(ByVal Value As String)
			' The three clauses cover old Nothing → new value, both non-null but different, and
			' old value → Nothing. OrElse short-circuits, so _sBin_num.Equals is never called
			' while _sBin_num is Nothing. Tracing "A" → "A" makes every clause false, so no event
			' fires. Tracing Nothing → "" makes the first clause true, so an empty string counts
			' as a change from Nothing. String.Equals is an ordinal, case-sensitive comparison, so
			' "a" → "A" also raises the event.
			If (_sBin_num Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sBin_num.Equals(Value)) OrElse (Value Is Nothing AndAlso _sBin_num IsNot Nothing) Then
				_sBin_num = Value
                   _items = Nothing
                   OnPropertyChanged("sBin_num")
               End If
		End Set
	End Property

	Public Overridable Property BuildToLevel_qty() As Double
		Get
			Return _buildToLevel_qty
		End Get
		Set(ByVal Value As Double)
			' Double.Equals treats NaN as equal to NaN, unlike the = operator. Assigning NaN over
			' NaN therefore raises no event. 0.0 and -0.0 also compare equal, so switching between
			' them is ignored.
			If Not _buildToLevel_qty.Equals(Value) Then
				_buildToLevel_qty = Value
                   _items = Nothing
                   OnPropertyChanged("BuildToLevel_qty")
               End If
		End Set
	End Property

	Public Overridable Property MinLevel_qty() As Double
		Get
			Return _minLevel_qty
		End Get
		Set(ByVal Value As Double)
			If Not _minLevel_qty.Equals(Value) Then
				_minLevel_qty = Value
                   _items = Nothing
                   OnPropertyChanged("MinLevel_qty")
               End If
		End Set
	End Property

	Public Overridable Property MaxLevel_qty() As Double
		Get
			Return _maxLevel_qty
		End Get
		Set(ByVal Value As Double)
			If Not _maxLevel_qty.Equals(Value) Then
				_maxLevel_qty = Value
                   _items = Nothing
                   OnPropertyChanged("MaxLevel_qty")
               End If
		End Set
	End Property

	Public Overridable Property ReorderLevel_qty() As Double
		Get
			Return _reorderLevel_qty
		End Get
		Set(ByVal Value As Double)
			If Not _reorderLevel_qty.Equals(Value) Then
				_reorderLevel_qty = Value
                   _items = Nothing
                   OnPropertyChanged("ReorderLevel_qty")
               End If
		End Set
	End Property

	''' <summary>
	''' One of the six quantities rescaled in place by ConvertValuesToBaseUnits and
	''' ConvertValuesToDisplayUnits. Its meaning depends on which unit conversion last ran.
	''' </summary>
	Public Overridable Property fOnOrder_qty() As Double
		Get
			Return _fOnOrder_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fOnOrder_qty.Equals(Value) Then
				_fOnOrder_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fOnOrder_qty")
               End If
		End Set
	End Property

	''' <summary>
	''' Also rescaled by the two conversion methods, so it must be read together with DisplayUnit or
	''' BaseUnit to know its unit.
	''' </summary>
	Public Overridable Property fOnHand_qty() As Double
		Get
			Return _fOnHand_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fOnHand_qty.Equals(Value) Then
				_fOnHand_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fOnHand_qty")
               End If
		End Set
	End Property

	''' <summary>
	''' This quantity, and the other committed, in-transfer and available quantities after it, are
	''' not touched by either conversion method. They keep the unit they were loaded in, while
	''' on-hand and on-order are rescaled.
	''' </summary>
	Public Overridable Property fCommToOrder_qty() As Double
		Get
			Return _fCommToOrder_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fCommToOrder_qty.Equals(Value) Then
				_fCommToOrder_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fCommToOrder_qty")
               End If
		End Set
	End Property

	Public Overridable Property fCommToInvoice_qty() As Double
		Get
			Return _fCommToInvoice_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fCommToInvoice_qty.Equals(Value) Then
				_fCommToInvoice_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fCommToInvoice_qty")
               End If
		End Set
	End Property

	Public Overridable Property fCommToDM_qty() As Double
		Get
			Return _fCommToDM_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fCommToDM_qty.Equals(Value) Then
				_fCommToDM_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fCommToDM_qty")
               End If
		End Set
	End Property

	Public Overridable Property fCommToTransfer_qty() As Double
		Get
			Return _fCommToTransfer_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fCommToTransfer_qty.Equals(Value) Then
				_fCommToTransfer_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fCommToTransfer_qty")
               End If
		End Set
	End Property

	Public Overridable Property fInTransferOut_qty() As Double
		Get
			Return _fInTransferOut_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fInTransferOut_qty.Equals(Value) Then
				_fInTransferOut_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fInTransferOut_qty")
               End If
		End Set
	End Property

	Public Overridable Property fInTransferIn_qty() As Double
		Get
			Return _fInTransferIn_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fInTransferIn_qty.Equals(Value) Then
				_fInTransferIn_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fInTransferIn_qty")
               End If
		End Set
	End Property

	Public Overridable Property fAvailable_qty() As Double
		Get
			Return _fAvailable_qty
		End Get
		Set(ByVal Value As Double)
			If Not _fAvailable_qty.Equals(Value) Then
				_fAvailable_qty = Value
                   _items = Nothing
                   OnPropertyChanged("fAvailable_qty")
               End If
		End Set
	End Property

	''' <summary>
	''' DateTime.Equals compares ticks only and ignores Kind. A value with the same ticks but a
	''' different Kind is treated as unchanged and is not stored.
	''' </summary>
	Public Overridable Property iLastPhysInv_dt() As Date
		Get
			Return _iLastPhysInv_dt
		End Get
		Set(ByVal Value As Date)
			If Not _iLastPhysInv_dt.Equals(Value) Then
				_iLastPhysInv_dt = Value
                   _items = Nothing
                   OnPropertyChanged("iLastPhysInv_dt")
               End If
		End Set
	End Property

	''' <summary>
	''' Decimal.Equals compares numeric value, not scale. Setting 1.00 over 1.0 is treated as no
	''' change, and the stored value keeps its old scale.
	''' </summary>
	Public Overridable Property mOrderCost_amt() As Decimal
		Get
			Return _mOrderCost_amt
		End Get
		Set(ByVal Value As Decimal)
			If Not _mOrderCost_amt.Equals(Value) Then
				_mOrderCost_amt = Value
                   _items = Nothing
                   OnPropertyChanged("mOrderCost_amt")
               End If
		End Set
	End Property

	Public Overridable Property mCarryCost_amt() As Decimal
		Get
			Return _mCarryCost_amt
		End Get
		Set(ByVal Value As Decimal)
			If Not _mCarryCost_amt.Equals(Value) Then
				_mCarryCost_amt = Value
                   _items = Nothing
                   OnPropertyChanged("mCarryCost_amt")
               End If
		End Set
	End Property

	Public Overridable Property sComment() As String
		Get
			Return _sComment
		End Get
		Set(ByVal Value As String)
			' Same three-way null-aware comparison as sBin_num. Nothing and String.Empty count as
			' different values here.
			If (_sComment Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sComment.Equals(Value)) OrElse (Value Is Nothing AndAlso _sComment IsNot Nothing) Then
				_sComment = Value
                   _items = Nothing
                   OnPropertyChanged("sComment")
               End If
		End Set
	End Property

	Public Overridable Property dtLastUpdate_dt() As Date
		Get
			Return _dtLastUpdate_dt
		End Get
		Set(ByVal Value As Date)
			If Not _dtLastUpdate_dt.Equals(Value) Then
				_dtLastUpdate_dt = Value
                   _items = Nothing
                   OnPropertyChanged("dtLastUpdate_dt")
               End If
		End Set
	End Property

	Public Overridable Property sLastUpdate_id() As String
		Get
			Return _sLastUpdate_id
		End Get
		Set(ByVal Value As String)
			' Same null-aware rule as the other string setters. A change from Nothing to "" clears
			' the cache and raises the event.
			If (_sLastUpdate_id Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sLastUpdate_id.Equals(Value)) OrElse (Value Is Nothing AndAlso _sLastUpdate_id IsNot Nothing) Then
				_sLastUpdate_id = Value
                   _items = Nothing
                   OnPropertyChanged("sLastUpdate_id")
               End If
		End Set
	End Property

	Public Overridable Property InventoryUnit() As String
		Get
			Return _inventoryUnit
		End Get
		Set(ByVal Value As String)
			' The unit name used as BaseUnit and as the fallback DisplayUnit. Clearing it to
			' Nothing or "" makes CanBeConverted return False for every UnitsToDisplay choice.
			If (_inventoryUnit Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _inventoryUnit.Equals(Value)) OrElse (Value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
				_inventoryUnit = Value
                   _items = Nothing
                   OnPropertyChanged("InventoryUnit")
               End If
		End Set
	End Property

	Public Overridable Property PurchaseUnit() As String
		Get
			Return _purchaseUnit
		End Get
		Set(ByVal Value As String)
			' Only consulted when UnitsToDisplay selects the purchase unit. An empty value there
			' disables conversion through CanBeConverted.
			If (_purchaseUnit Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _purchaseUnit.Equals(Value)) OrElse (Value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
				_purchaseUnit = Value
                   _items = Nothing
                   OnPropertyChanged("PurchaseUnit")
               End If
		End Set
	End Property


#End Region

#Region " Synchronization info "

	''' <summary>
	''' Builds a new collection on every call by reflecting over the type, in the same order as the
	''' Items keys. Type.GetProperty returns Nothing for a name it cannot find. Renaming a property
	''' without updating its string here therefore adds a Nothing entry instead of failing at
	''' compile time. StockTakeUnit1, BaseUnit and DisplayUnit are not listed.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim col As New PropertyInfoCollection

		With GetType(ItemQty)

			col.Add(.GetProperty("ItemID"))
			col.Add(.GetProperty("EntityID"))
			col.Add(.GetProperty("iStatus_typ"))
			col.Add(.GetProperty("sBin_num"))
			col.Add(.GetProperty("BuildToLevel_qty"))
			col.Add(.GetProperty("MinLevel_qty"))
			col.Add(.GetProperty("MaxLevel_qty"))
			col.Add(.GetProperty("ReorderLevel_qty"))
			col.Add(.GetProperty("fOnOrder_qty"))
			col.Add(.GetProperty("fOnHand_qty"))
			col.Add(.GetProperty("fCommToOrder_qty"))
			col.Add(.GetProperty("fCommToInvoice_qty"))
			col.Add(.GetProperty("fCommToDM_qty"))
			col.Add(.GetProperty("fCommToTransfer_qty"))
			col.Add(.GetProperty("fInTransferOut_qty"))
			col.Add(.GetProperty("fInTransferIn_qty"))
			col.Add(.GetProperty("fAvailable_qty"))
			col.Add(.GetProperty("iLastPhysInv_dt"))
			col.Add(.GetProperty("mOrderCost_amt"))
			col.Add(.GetProperty("mCarryCost_amt"))
			col.Add(.GetProperty("sComment"))
			col.Add(.GetProperty("dtLastUpdate_dt"))
			col.Add(.GetProperty("sLastUpdate_id"))
			col.Add(.GetProperty("InventoryUnit"))
			col.Add(.GetProperty("PurchaseUnit"))

		End With

		Return col

	End Function

       ''' <summary>
       ''' Reader-based loading uses exactly the same property list, since the column names match
       ''' the property names.
       ''' </summary>
       Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
           Return PropertyInformation()
       End Function

#End Region

#Region " Custom properties "

       ''' <summary>
       ''' Held only in memory. No constructor reads it, Items and PropertyInformation leave it out,
       ''' and its setter neither clears _items nor raises a change event.
       ''' </summary>
       Private _stockTakeUnit1 As String

       Public Property StockTakeUnit1() As String
           Get
               Return _stockTakeUnit1
           End Get
           Set(ByVal value As String)
               _stockTakeUnit1 = value
           End Set
       End Property

       ''' <summary>
       ''' The base unit is always the inventory unit, whatever UnitsToDisplay is set to.
       ''' </summary>
       Public Overrides ReadOnly Property BaseUnit() As String
           Get
               Return InventoryUnit
           End Get
       End Property

       ''' <summary>
       ''' Falls back to InventoryUnit whenever CanBeConverted is False. For example, with
       ''' UnitsToDisplay = PurchaseUnit, InventoryUnit "EA" and PurchaseUnit "", conversion is not
       ''' possible and "EA" is returned. With PurchaseUnit "BOX", "BOX" is returned. If
       ''' InventoryUnit itself is empty, the result is that empty value.
       ''' </summary>
       Public Overrides ReadOnly Property DisplayUnit() As String
           Get
               If Me.CanBeConverted = True Then
                   Select Case UnitsToDisplay
                       Case UOMUnit.PurchaseUnit
                           Return PurchaseUnit
                       Case UOMUnit.StockTakeUnit1
                           Return StockTakeUnit1
                       Case Else
                           Return InventoryUnit
                   End Select
               End If
               Return InventoryUnit
           End Get
       End Property

       ''' <summary>
       ''' A conversion needs both the base unit and the target unit named. Only the target side
       ''' changes with UnitsToDisplay, and a selection other than the two listed needs just
       ''' InventoryUnit. String.IsNullOrEmpty treats Nothing and "" alike, so both values block
       ''' conversion.
       ''' </summary>
       Public Overrides Function CanBeConverted() As Boolean
           Select Case UnitsToDisplay
               Case UOMUnit.PurchaseUnit
                   Return Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso _
                   Not String.IsNullOrEmpty(Me.PurchaseUnit)
               Case UOMUnit.StockTakeUnit1
                   Return Not String.IsNullOrEmpty(Me.InventoryUnit) AndAlso _
                   Not String.IsNullOrEmpty(Me.StockTakeUnit1)
               Case Else
                   ' Defaults to Inventory unit as the base unit
                   Return Not String.IsNullOrEmpty(Me.InventoryUnit)
           End Select
       End Function

       ''' <summary>
       ''' Each line reads a quantity, passes it through the inherited helper and writes it back
       ''' through the setter. Each value that actually changes therefore clears Items and raises
       ''' its own change event. The order of the six lines does not matter, because none of them
       ''' depends on another.
       ''' </summary>
       Protected Overrides Sub ConvertValuesToBaseUnits()
           Me.BuildToLevel_qty = Me.ConvertQuantityToBaseUnits(Me.BuildToLevel_qty)
           Me.MinLevel_qty = Me.ConvertQuantityToBaseUnits(Me.MinLevel_qty)
           Me.MaxLevel_qty = Me.ConvertQuantityToBaseUnits(Me.MaxLevel_qty)
           Me.ReorderLevel_qty = Me.ConvertQuantityToBaseUnits(Me.ReorderLevel_qty)
           Me.fOnHand_qty = Me.ConvertQuantityToBaseUnits(Me.fOnHand_qty)
           Me.fOnOrder_qty = Me.ConvertQuantityToBaseUnits(Me.fOnOrder_qty)
       End Sub

       ''' <summary>
       ''' The reverse of ConvertValuesToBaseUnits, applied to the same six quantities. Any quantity
       ''' added to one method must be added to the other, or it ends up in a different unit from
       ''' its neighbours after a round trip.
       ''' </summary>
       Protected Overrides Sub ConvertValuesToDisplayUnits()
           Me.BuildToLevel_qty = Me.ConvertQuantityToDisplayUnits(Me.BuildToLevel_qty)
           Me.MinLevel_qty = Me.ConvertQuantityToDisplayUnits(Me.MinLevel_qty)
           Me.MaxLevel_qty = Me.ConvertQuantityToDisplayUnits(Me.MaxLevel_qty)
           Me.ReorderLevel_qty = Me.ConvertQuantityToDisplayUnits(Me.ReorderLevel_qty)
           Me.fOnHand_qty = Me.ConvertQuantityToDisplayUnits(Me.fOnHand_qty)
           Me.fOnOrder_qty = Me.ConvertQuantityToDisplayUnits(Me.fOnOrder_qty)
       End Sub

#End Region

   End Class
