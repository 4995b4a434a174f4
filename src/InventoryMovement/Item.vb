Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System, System.Data, System.Data.SqlClient, System.Text, System.Web
Imports System.Collections.Generic

Namespace InventoryMovement
<Serializable()>
Public Class Item
	Inherits EntityBase

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _itemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _itemType As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _inventoryUnit As String = Nothing
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _inventoryUpdateMethod As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _description As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _bOMQty As Double = 1.0
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _ingredientTypeID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private Shared _empty As Item

	''' <summary>
	''' _items caches the Items dictionary. Every setter that changes a value sets it to Nothing, so
	''' the next read of Items rebuilds it from the fields. The constructors assign fields directly
	''' and leave it Nothing, so no cache from before construction can exist.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	Public Overridable Property ItemID() As Long
		Get
			Return _itemID
		End Get
		Set
			' Boxing a Long never yields Nothing, so both null tests are always false and only the
			' Equals test decides. Assigning the same ID again keeps the cache and raises no
			' notification.
			If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _itemID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing)
				_itemID = value
				_items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	Public Overridable Property ItemType() As String
		Get
			Return _itemType
		End Get
		Set
			' String Equals compares ordinally and is case-sensitive, so a change in letter case
			' alone raises a notification. Going from Nothing to Nothing raises none.
			If (_itemType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _itemType.Equals(value))) OrElse (value Is Nothing AndAlso _itemType IsNot Nothing)
				_itemType = value
				_items = Nothing
				OnPropertyChanged("ItemType")
			End If
		End Set
	End Property

	Public Overridable Property InventoryUnit() As String
		Get
			Return _inventoryUnit
		End Get
		Set
			' The first clause covers Nothing to a value, the second a changed non-null value, and
			' the third a value to Nothing. The second clause is reached only when _inventoryUnit
			' is not Nothing, because the first has already caught a Nothing field, so Equals is
			' never called on Nothing.
			If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _inventoryUnit.Equals(value))) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing)
				_inventoryUnit = value
				_items = Nothing
				OnPropertyChanged("InventoryUnit")
			End If
		End Set
	End Property

	Public Overridable Property InventoryUpdateMethod() As String
		Get
			Return _inventoryUpdateMethod
		End Get
		Set
			If (_inventoryUpdateMethod Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _inventoryUpdateMethod.Equals(value))) OrElse (value Is Nothing AndAlso _inventoryUpdateMethod IsNot Nothing)
				_inventoryUpdateMethod = value
				_items = Nothing
				OnPropertyChanged("InventoryUpdateMethod")
			End If
		End Set
	End Property

	Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set
			If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _description.Equals(value))) OrElse (value Is Nothing AndAlso _description IsNot Nothing)
				_description = value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

	Public Overridable Property BOMQty() As Double
		Get
			Return _bOMQty
		End Get
		Set
			' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. So assigning NaN
			' over NaN, or -0.0 over 0.0, keeps the old value, leaves _items intact and raises
			' nothing.
			If (CObj(_bOMQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _bOMQty.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_bOMQty) IsNot Nothing)
				_bOMQty = value
				_items = Nothing
				OnPropertyChanged("BOMQty")
			End If
		End Set
	End Property

	Public Overridable Property IngredientTypeID() As Integer
		Get
			Return _ingredientTypeID
		End Get
		Set
			' As with ItemID, the boxed-Nothing tests never hold for an Integer. For example,
			' setting 5 when the field is 5 does nothing, while setting Integer.MinValue over 5
			' clears _items and notifies.
			If (CObj(_ingredientTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _ingredientTypeID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_ingredientTypeID) IsNot Nothing)
				_ingredientTypeID = value
				_items = Nothing
				OnPropertyChanged("IngredientTypeID")
			End If
		End Set
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Fields are assigned directly, so no PropertyChanged is raised.
	''' </summary>
	Public Sub New(itemID As Long, itemType As String, inventoryUnit As String, inventoryUpdateMethod As String, description As String, bOMQty As Double, ingredientTypeID As Integer)
		_itemID = itemID
		_itemType = itemType
		_inventoryUnit = inventoryUnit
		_inventoryUpdateMethod = inventoryUpdateMethod
		_description = description
		_bOMQty = bOMQty
		_ingredientTypeID = ingredientTypeID
	End Sub

	Public Sub New(reader As IDataReader)
		' This overload closes the reader after its one row is read, so it suits a single-row
		' result. To read many rows, pass False, as ItemList does.
		Me.New(reader, True)
	End Sub

	Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
		' Values come from the reader's current row, so the caller must already have called Read.
		' This constructor never advances the reader.
		_itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
		' When a column is missing, the strings stay Nothing here. The dictionary constructor
		' instead uses String.Empty for ItemType, InventoryUpdateMethod and Description.
		_itemType = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemType", Nothing)
		_inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
		_inventoryUpdateMethod = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUpdateMethod", Nothing)
		_description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		_bOMQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "BOMQty", 1.0)
		' Integer.MinValue marks IngredientTypeID as not set.
		_ingredientTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "IngredientTypeID", Integer.MinValue)

		' Closing here ends the reader for any later rows, which is why callers that loop over
		' rows pass False.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New(dictionary As System.Collections.IDictionary)
		_itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
		_itemType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemType", String.Empty)
		' InventoryUnit alone stays Nothing when absent, matching the field initializer and Empty.
		_inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", Nothing)
		_inventoryUpdateMethod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUpdateMethod", String.Empty)
		_description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		_bOMQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BOMQty", 1.0)
		_ingredientTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "IngredientTypeID", Integer.MinValue)
	End Sub

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Snapshot of the fields, rebuilt after any setter clears it. Keys match
			' PropertyInformation.
			If _items Is Nothing Then
				' Keys are added in the same order in which PropertyInformation lists the
				' properties. A new property needs an entry here, in PropertyInformation, in its
				' own setter's cache reset and in each constructor.
				_items = New Dictionary(Of String, Object)()
				_items.Add("ItemID", _itemID)
				_items.Add("ItemType", _itemType)
				_items.Add("InventoryUnit", _inventoryUnit)
				_items.Add("InventoryUpdateMethod", _inventoryUpdateMethod)
				_items.Add("Description", _description)
				_items.Add("BOMQty", _bOMQty)
				_items.Add("IngredientTypeID", _ingredientTypeID)
			End If
			Return _items
		End Get
	End Property

	''' <summary>
	''' One instance, created on first access and shared by all later callers. Its values are the
	''' same defaults the dictionary constructor uses.
	''' </summary>
	Public Shared ReadOnly Property Empty() As Item
		Get
			If _empty Is Nothing
				' The defaults are applied through the setters on a fresh instance. ItemType,
				' InventoryUpdateMethod, Description, ItemID and IngredientTypeID differ from
				' their initial values and raise PropertyChanged. InventoryUnit and BOMQty already
				' hold Nothing and 1.0 and raise nothing.
				Dim emptyInstance As New Item()
				With emptyInstance
					.ItemID = Long.MinValue
					.ItemType = String.Empty
					.InventoryUnit = Nothing
					.InventoryUpdateMethod = String.Empty
					.Description = String.Empty
					.BOMQty = 1.0
					.IngredientTypeID = Integer.MinValue
				End With
				' Because this one instance is shared, any property set on Empty is seen by every
				' later caller.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim returnValue As New PropertyInfoCollection
		Dim objectType As Type = GetType(Item)

		' Type.GetProperty returns Nothing for a name that matches no public property, so these
		' strings must stay in step with the property names. The same list is handed to the data
		' reader built by ItemList.CreateReader.
		returnValue.Add(objectType.GetProperty("ItemID"))
		returnValue.Add(objectType.GetProperty("ItemType"))
		returnValue.Add(objectType.GetProperty("InventoryUnit"))
		returnValue.Add(objectType.GetProperty("InventoryUpdateMethod"))
		returnValue.Add(objectType.GetProperty("Description"))
		returnValue.Add(objectType.GetProperty("BOMQty"))
		returnValue.Add(objectType.GetProperty("IngredientTypeID"))

		Return returnValue
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Each call builds a new collection with the same properties in the same order.
		Return PropertyInformation()
	End Function
End Class

<Serializable()>
Public Class ItemList
	Inherits List(Of Item)
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	''' <summary>
	''' Copies the item references from the collection into the list. The Item objects themselves
	''' are shared, not cloned.
	''' </summary>
	Public Sub New(collection As  IEnumerable(Of Item))
		MyBase.New(collection)
	End Sub
	
	Public Sub New(reader As IDataReader)
		Me.New(reader, true)
	End Sub
	''' <summary>
	''' Rows are read with closeAfterRead False. The reader is closed once afterwards, only if it is
	''' still open and closing was requested.
	''' </summary>
	Public Sub New(reader As IDataReader, closeAfterRead as Boolean)

		Try
			While reader.Read()
				Me.Add(New Item (reader, False))
			End While
		Finally
			' The Finally block runs even if an Item constructor throws partway through, so a
			' reader that was asked to close is closed either way. The IsClosed check skips the
			' call when the reader is already closed.
			If Not reader.IsClosed
				If closeAfterRead
					reader.Close()
				End If
			End If
		End Try
	End Sub
	
	Public Function ToBaseList() As List(Of EntityBase)
		' ToArray snapshots the list, so later adds or removes here do not affect the returned
		' List(Of EntityBase). Both lists still hold the same Item references.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() As MxBusinessObjectDataReader(Of Item)
		' This is fully qualified because, inside a List subclass, the bare name Item also
		' resolves to the inherited Item indexer property.
		Return New MxBusinessObjectDataReader(Of Item)(Me, Brinofen.BusinessObjects.InventoryMovement.Item.ReaderPropertyInformation())
	End Function
End Class
End Namespace
