' Carries eight values that pair a sales item (type, ID, description, quantity, unit) with an
' inventory item (ID, quantity, unit). Values arrive through explicit arguments, a data reader
' row, a dictionary or a copy of another instance. Each setter changes its field only when the new
' value differs, then clears the cached Items dictionary and raises OnPropertyChanged with the
' property's name. Empty returns one shared instance with empty strings and MinValue numbers.
' PropertyInformation, also exposed as ReaderPropertyInformation, lists the eight properties for
' ItemSalesItemRelationshipList.CreateReader.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Util
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Messaging
Imports Brinofen.Common.ComponentModel
Imports Brinofen.Common.Exceptions
Imports Brinofen.Common.Messaging.Contracts
Imports System.Data
Imports Brinofen.Common.Data
Imports System.Xml.Serialization

Namespace Projections
<Serializable()> _
Public Class ItemSalesItemRelationship
		Inherits Brinofen.Common.Domain.EntityBase

#Region "Private Variables"
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemType As String

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemID As Long

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesDescription As String

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesQty As Double

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesUnit As String

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryQty As Double

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventoryUnit As String

	''' <summary>
	''' Backing field for Empty, left Nothing until the first access of that property.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ItemSalesItemRelationship
#End Region

#Region "Properties"
	''' <summary>
	'''   Gets or sets the SalesItemType value.
	''' </summary>
	Public Overridable Property SalesItemType As String
		Get
			Return _salesItemType
		End Get
		Set(value As String)
			' The three clauses cover Nothing to a value, a value to a different value, and a
			' value to Nothing. Their order matters: when _salesItemType is Nothing the first
			' clause is true and OrElse skips the second, which would otherwise call Equals on
			' Nothing. Example: field Nothing and value "A" passes the first clause; field "A" and
			' value "A" fails all three and raises no event.
			If _salesItemType Is Nothing AndAlso Not value Is Nothing _
			OrElse Not value Is Nothing AndAlso Not _salesItemType.Equals(value) _
			OrElse value Is Nothing AndAlso Not _salesItemType Is Nothing _
			Then
				_salesItemType = value
				_items = Nothing
				' Raised only after the field is set and the cache cleared, so a handler that
				' reads the property or Items sees the new value.
				OnPropertyChanged("SalesItemType")
			End If
		End Set
	End Property

	''' <summary>
	'''   Gets or sets the SalesItemID value.
	''' </summary>
	Public Overridable Property SalesItemID As Long
		Get
			Return _salesItemID
		End Get
		Set(value As Long)
			' Boxing a Long with CObj never gives Nothing, so the first and third clauses are
			' always false and only the Equals test decides: setting 5 over 5 raises nothing, 5
			' over 7 updates and raises.
			If CObj(_salesItemID) Is Nothing AndAlso Not CObj(value) Is Nothing _
			OrElse Not CObj(value) Is Nothing AndAlso Not _salesItemID.Equals(value) _
			OrElse CObj(value) Is Nothing AndAlso Not CObj(_salesItemID) Is Nothing _
			Then
				_salesItemID = value
				_items = Nothing
				OnPropertyChanged("SalesItemID")
			End If
		End Set
	End Property

	''' <summary>
	'''   Gets or sets the SalesDescription value.
	''' </summary>
	Public Overridable Property SalesDescription As String
		Get
			Return _salesDescription
		End Get
		Set(value As String)
			If _salesDescription Is Nothing AndAlso Not value Is Nothing _
			OrElse Not value Is Nothing AndAlso Not _salesDescription.Equals(value) _
			OrElse value Is Nothing AndAlso Not _salesDescription Is Nothing _
			Then
				_salesDescription = value
				_items = Nothing
				OnPropertyChanged("SalesDescription")
			End If
		End Set
	End Property

	''' <summary>
	'''   Gets or sets the SalesQty value.
	''' </summary>
	Public Overridable Property SalesQty As Double
		Get
			Return _salesQty
		End Get
		Set(value As Double)
			' As with the ID setters, only Equals decides here. Double.Equals treats NaN as equal
			' to NaN, so assigning NaN over NaN raises no event.
			If CObj(_salesQty) Is Nothing AndAlso Not CObj(value) Is Nothing _
			OrElse Not CObj(value) Is Nothing AndAlso Not _salesQty.Equals(value) _
			OrElse CObj(value) Is Nothing AndAlso Not CObj(_salesQty) Is Nothing _
			Then
				_salesQty = value
				_items = Nothing
				OnPropertyChanged("SalesQty")
			End If
		End Set
	End Property

	''' <summary>
	'''   Gets or sets the SalesUnit value.
	''' </summary>
	Public Overridable Property SalesUnit As String
		Get
			Return _salesUnit
		End Get
		Set(value As String)
			If _salesUnit Is Nothing AndAlso Not value Is Nothing _
			OrElse Not value Is Nothing AndAlso Not _salesUnit.Equals(value) _
			OrElse value Is Nothing AndAlso Not _salesUnit Is Nothing _
			Then
				_salesUnit = value
				_items = Nothing
				OnPropertyChanged("SalesUnit")
			End If
		End Set
	End Property

	''' <summary>
	'''   Gets or sets the ItemID value.
	''' </summary>
	Public Overridable Property ItemID As Long
		Get
			Return _itemID
		End Get
		Set(value As Long)
			If CObj(_itemID) Is Nothing AndAlso Not CObj(value) Is Nothing _
			OrElse Not CObj(value) Is Nothing AndAlso Not _itemID.Equals(value) _
			OrElse CObj(value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing _
			Then
				_itemID = value
				_items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	''' <summary>
	'''   Gets or sets the InventoryQty value.
	''' </summary>
	Public Overridable Property InventoryQty As Double
		Get
			Return _inventoryQty
		End Get
		Set(value As Double)
			If CObj(_inventoryQty) Is Nothing AndAlso Not CObj(value) Is Nothing _
			OrElse Not CObj(value) Is Nothing AndAlso Not _inventoryQty.Equals(value) _
			OrElse CObj(value) Is Nothing AndAlso Not CObj(_inventoryQty) Is Nothing _
			Then
				_inventoryQty = value
				_items = Nothing
				OnPropertyChanged("InventoryQty")
			End If
		End Set
	End Property

	''' <summary>
	'''   Gets or sets the InventoryUnit value.
	''' </summary>
	Public Overridable Property InventoryUnit As String
		Get
			Return _inventoryUnit
		End Get
		Set(value As String)
			If _inventoryUnit Is Nothing AndAlso Not value Is Nothing _
			OrElse Not value Is Nothing AndAlso Not _inventoryUnit.Equals(value) _
			OrElse value Is Nothing AndAlso Not _inventoryUnit Is Nothing _
			Then
				_inventoryUnit = value
				_items = Nothing
				OnPropertyChanged("InventoryUnit")
			End If
		End Set
	End Property

#End Region


	''' <summary>
	'''   Initializes a new instance of the <see cref="ItemSalesItemRelationship"/> class.
	''' </summary>
	Public Sub New()
		' Blank constructor.
	End Sub

	''' <summary>
	'''   Initializes a new instance of the <see cref="ItemSalesItemRelationship" /> class from the values supplied.
	''' </summary>
	Public Sub New(
					ByVal salesItemType As String,
		ByVal salesItemID As Long,
		ByVal salesDescription As String,
		ByVal salesQty As Double,
		ByVal salesUnit As String,
		ByVal itemID As Long,
		ByVal inventoryQty As Double,
		ByVal inventoryUnit As String
	)
		' Fields are assigned directly, bypassing the setters, so no PropertyChanged event is
		' raised during construction.
		_salesItemType = salesItemType
		_salesItemID = salesItemID
		_salesDescription = salesDescription
		_salesQty = salesQty
		_salesUnit = salesUnit
		_itemID = itemID
		_inventoryQty = inventoryQty
		_inventoryUnit = inventoryUnit
	End Sub


	''' <summary>
	'''   Initializes a new instance of the <see cref="ItemSalesItemRelationship" /> class from an <see cref="IDataReader" />.
	''' </summary>
	''' <param name="reader">An <see cref="IDataReader" /> that represents the object's data.</param>
	''' <remarks>This constructor automatically closes the reader.</remarks>
	Public Sub New(ByVal reader As IDataReader)
		' Delegates with closeAfterRead set to True, so the reader is closed once this single row
		' has been read.
		Me.New(reader, True)
	End Sub

	''' <summary>
	'''   Initializes a new instance of the <see cref="ItemSalesItemRelationship" /> class from an <see cref="IDataReader" />.
	''' </summary>
	''' <param name="reader">An <see cref="IDataReader" /> that represents the object's data.</param>
	''' <param name="closeAfterRead">True if the reader should be closed after reading</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		' Reads the current row only, so the caller must already have called Read. String columns
		' fall back to Nothing here, while the dictionary constructor and Empty use String.Empty,
		' so the two sources can differ for an absent text value.
		_salesItemType = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemType", Nothing)
		_salesItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Int64.MinValue)
		_salesDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesDescription", Nothing)
		_salesQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesQty", Double.MinValue)
		_salesUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
		_itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Int64.MinValue)
		_inventoryQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "InventoryQty", Double.MinValue)
		_inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)

		' Closes the whole reader; ItemSalesItemRelationshipList passes False so its loop can go
		' on to later rows, and closes the reader itself in a Finally block.
		If closeAfterRead Then reader.Close()

	End Sub

	''' <summary>
	'''   Initializes a new instance of the <see cref="ItemSalesItemRelationship" /> class.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)

		' Keys match the ones Items writes, so the Items dictionary of one instance can rebuild an
		' equal instance here.
		_salesItemType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemType", String.Empty)
		_salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
		_salesDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesDescription", String.Empty)
		_salesQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesQty", Double.MinValue)
		_salesUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", String.Empty)
		_itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
		_inventoryQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "InventoryQty", Double.MinValue)
		_inventoryUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryUnit", String.Empty)

	End Sub

	Public Sub New(ByVal source As ItemSalesItemRelationship)
		' Uses the setters rather than the fields, so each value that differs from the new
		' instance's starting Nothing or zero raises OnPropertyChanged; a zero quantity or a
		' Nothing string raises nothing.
		SalesItemType = source.SalesItemType
		SalesItemID = source.SalesItemID
		SalesDescription = source.SalesDescription
		SalesQty = source.SalesQty
		SalesUnit = source.SalesUnit
		ItemID = source.ItemID
		InventoryQty = source.InventoryQty
		InventoryUnit = source.InventoryUnit
	End Sub

	''' <summary>
	''' Gets the Items of this object (as a dictionary.)
	''' </summary>
	<XmlIgnore()>
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Created on first read and reused until a setter that actually changes a value clears
			' it. Example: after SalesQty goes from 2 to 3, the next read builds a new dictionary
			' holding 3; setting 3 again keeps the cached one.
			If _items Is Nothing Then

				_items = New Dictionary(Of String, Object)

				_items.Add("SalesItemType", _salesItemType)

				_items.Add("SalesItemID", _salesItemID)

				_items.Add("SalesDescription", _salesDescription)

				_items.Add("SalesQty", _salesQty)

				_items.Add("SalesUnit", _salesUnit)

				_items.Add("ItemID", _itemID)

				_items.Add("InventoryQty", _inventoryQty)

				_items.Add("InventoryUnit", _inventoryUnit)

			End If
			Return _items
		End Get
	End Property

	Private _items As Dictionary(Of String, Object)

	Public Shared ReadOnly Property Empty As ItemSalesItemRelationship
		Get
			' Built on the first access only, and the same object is returned afterwards, so
			' changing a property on Empty changes it for every caller.
			If _empty Is Nothing Then
				Dim emptyInstance As New ItemSalesItemRelationship()

				With emptyInstance
					' Strings become String.Empty rather than Nothing, matching the dictionary
					' constructor but not the reader constructor.
					.SalesItemType = String.Empty

					.SalesItemID = Long.MinValue

					.SalesDescription = String.Empty

					.SalesQty = Double.MinValue

					.SalesUnit = String.Empty

					.ItemID = Long.MinValue

					.InventoryQty = Double.MinValue

					.InventoryUnit = String.Empty

				End With
				_empty = emptyInstance
			End If
			Return _empty

		End Get
	End Property

	''' <summary>
	''' Returns a new collection on each call, with the properties in the same order as the Items
	''' keys.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim _properties As PropertyInfoCollection = New PropertyInfoCollection

		Dim _myType As Type = GetType(ItemSalesItemRelationship)

		_properties.Add(_myType.GetProperty("SalesItemType"))

		_properties.Add(_myType.GetProperty("SalesItemID"))

		_properties.Add(_myType.GetProperty("SalesDescription"))

		_properties.Add(_myType.GetProperty("SalesQty"))

		_properties.Add(_myType.GetProperty("SalesUnit"))

		_properties.Add(_myType.GetProperty("ItemID"))

		_properties.Add(_myType.GetProperty("InventoryQty"))

		_properties.Add(_myType.GetProperty("InventoryUnit"))

		Return _properties

	End Function


	''' <summary>
	''' Returns exactly what PropertyInformation returns; this is the name the list's CreateReader
	''' calls.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

 End Class
End Namespace
