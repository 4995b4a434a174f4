' Defines an inventory-movement entity that holds an item ID, an entity ID, a unit cost, a state
' and a yield correction factor, plus a list type that fills itself from a data reader. Values
' arrive through the constructors or the property setters. Each setter that changes a value
' discards the cached Items dictionary and raises a property-change notification, so the next read
' of Items rebuilds the dictionary from the current fields. PropertyInformation names the same
' five properties, and CreateReader passes them along when it wraps a list.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System, System.Data, System.Data.SqlClient, System.Text, System.Web

Namespace InventoryMovement
<Serializable()>
Public Class EntityItem
	Inherits EntityBase

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _itemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _entityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _inventoryUnitCost As [Decimal]
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _itemState As Global.Brinofen.BusinessObjects.EntityItem.EntityItemState
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _yieldCorrectionFactor As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private Shared _empty As EntityItem

	Private _items As Dictionary(Of String, Object)

	Public Overridable Property ItemID() As Long
		Get
			Return _itemID
		End Get
		Set
			' The fields and value are all value types, so boxing them never gives Nothing and the
			' test reduces to Not Equals. Assigning the current value therefore raises no
			' notification and keeps the cache.
			If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _itemID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing)
				_itemID = value
				_items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	Public Overridable Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set
			If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _entityID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)
				_entityID = value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	Public Overridable Property InventoryUnitCost() As [Decimal]
		Get
			Return _inventoryUnitCost
		End Get
		Set
			If (CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _inventoryUnitCost.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing)
				_inventoryUnitCost = value
				_items = Nothing
				OnPropertyChanged("InventoryUnitCost")
			End If
		End Set
	End Property

	Public Overridable Property ItemState() As Global.Brinofen.BusinessObjects.EntityItem.EntityItemState
		Get
			Return _itemState
		End Get
		Set
			If (CObj(_itemState) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _itemState.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemState) IsNot Nothing)
				_itemState = value
				_items = Nothing
				OnPropertyChanged("ItemState")
			End If
		End Set
	End Property

	Public Overridable Property YieldCorrectionFactor() As Double
		Get
			Return _yieldCorrectionFactor
		End Get
		Set
			If (CObj(_yieldCorrectionFactor) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _yieldCorrectionFactor.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_yieldCorrectionFactor) IsNot Nothing)
				_yieldCorrectionFactor = value
				_items = Nothing
				OnPropertyChanged("YieldCorrectionFactor")
			End If
		End Set
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Assigns the fields directly, bypassing the setters, so no change notification is raised.
	''' _items is still Nothing here, so Items will be built from these values.
	''' </summary>
	Public Sub New(itemID As Long, entityID As Long, inventoryUnitCost As [Decimal], itemState As Global.Brinofen.BusinessObjects.EntityItem.EntityItemState, yieldCorrectionFactor As Double)
		_itemID = itemID
		_entityID = entityID
		_inventoryUnitCost = inventoryUnitCost
		_itemState = itemState
		_yieldCorrectionFactor = yieldCorrectionFactor
	End Sub

	Public Sub New(reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads only the reader's current row and never calls Read, so the caller must already have
	''' advanced it. The one-argument overload closes the reader after this single row. Each
	''' helper's third argument is the MinValue sentinel that Empty also uses, except ItemState,
	''' which passes enum value 0 rather than NotInitialized.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		_itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
		_entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		_inventoryUnitCost = DataHelper.TryGetValueFromReader(Of [Decimal])(reader, "InventoryUnitCost", [Decimal].MinValue)
		_itemState = DataHelper.TryGetValueFromReader(Of Global.Brinofen.BusinessObjects.EntityItem.EntityItemState)(reader, "ItemState", CType(0, Global.Brinofen.BusinessObjects.EntityItem.EntityItemState))
		_yieldCorrectionFactor = DataHelper.TryGetValueFromReader(Of Double)(reader, "YieldCorrectionFactor", Double.MinValue)

		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Uses the same five keys that Items writes, so a dictionary taken from Items supplies every
	''' value this constructor looks for.
	''' </summary>
	Public Sub New(dictionary As System.Collections.IDictionary)
		_itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
		_entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		_inventoryUnitCost = DataHelper.TryGetValueFromDictionary(Of [Decimal])(dictionary, "InventoryUnitCost", [Decimal].MinValue)
		_itemState = DataHelper.TryGetValueFromDictionary(Of Global.Brinofen.BusinessObjects.EntityItem.EntityItemState)(dictionary, "ItemState", CType(0, Global.Brinofen.BusinessObjects.EntityItem.EntityItemState))
		_yieldCorrectionFactor = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "YieldCorrectionFactor", Double.MinValue)
	End Sub

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Built lazily and reused until a setter clears it. The dictionary itself is returned,
			' so callers who edit it change the cache but not the fields.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("ItemID", _itemID)
				_items.Add("EntityID", _entityID)
				_items.Add("InventoryUnitCost", _inventoryUnitCost)
				_items.Add("ItemState", _itemState)
				_items.Add("YieldCorrectionFactor", _yieldCorrectionFactor)
			End If
			Return _items
		End Get
	End Property

	Public Shared ReadOnly Property Empty() As EntityItem
		Get
			If _empty Is Nothing
				Dim emptyInstance As New EntityItem()
				With emptyInstance
					.ItemID = Long.MinValue
					.EntityID = Long.MinValue
					.InventoryUnitCost = [Decimal].MinValue
					.ItemState = Global.Brinofen.BusinessObjects.EntityItem.EntityItemState.NotInitialized
					.YieldCorrectionFactor = Double.MinValue
				End With
				' Assigned only after every sentinel is set, so _empty is never a partly filled
				' instance. A caller who changes it alters Empty for everyone.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim returnValue As New PropertyInfoCollection
		Dim objectType As Type = GetType(EntityItem)

		' Properties are looked up by name. GetProperty returns Nothing for a misspelled or
		' renamed property, and that Nothing would be added to the collection.
		returnValue.Add(objectType.GetProperty("ItemID"))
		returnValue.Add(objectType.GetProperty("EntityID"))
		returnValue.Add(objectType.GetProperty("InventoryUnitCost"))
		returnValue.Add(objectType.GetProperty("ItemState"))
		returnValue.Add(objectType.GetProperty("YieldCorrectionFactor"))

		Return returnValue
	End Function

	''' <summary>
	''' Hands CreateReader exactly the five properties listed by PropertyInformation.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
End Class

<Serializable()>
Public Class EntityItemList
	Inherits List(Of EntityItem)
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Sub New(collection As  IEnumerable(Of EntityItem))
		MyBase.New(collection)
	End Sub
	
	Public Sub New(reader As IDataReader)
		Me.New(reader, true)
	End Sub
	''' <summary>
	''' Each entity is built with False, so it leaves the reader open between rows. The Finally
	''' closes the reader only if closeAfterRead is True and the reader is still open, including
	''' when a row throws.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead as Boolean)

		Try
			While reader.Read()
				Me.Add(New EntityItem (reader, False))
			End While
		Finally
			If Not reader.IsClosed
				If closeAfterRead
					reader.Close()
				End If
			End If
		End Try
	End Sub
	
	''' <summary>
	''' Builds a new list of the same EntityItem references, so changes to an item show through both
	''' lists, while adding or removing entries does not.
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityItem)
		Return New MxBusinessObjectDataReader(Of EntityItem)(Me, EntityItem.ReaderPropertyInformation())
	End Function
End Class
End Namespace
