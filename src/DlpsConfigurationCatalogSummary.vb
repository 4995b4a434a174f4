' Holds one configuration record as an entity whose key is a Long EntityId and whose ten other
' values are strings, built from constructor arguments, the current row of a data reader, or a
' dictionary. Each property setter writes its field only on a real change, then discards the
' cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt from the current
' fields on its next read. Shared members provide a lazily created Empty instance and a reflection
' list of the eleven properties, which the list class passes on when it builds a data reader over
' its items.
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class DlpsConfigurationCatalogSummary
	Inherits EntityBase
#Region "Private Members"
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As DlpsConfigurationCatalogSummary
	Private _items As Dictionary(Of String, Object)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityId As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _restaurant As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _inventoryItemMappings As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _productionItemMappings As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _batchSizeTextMatrix As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _mealPeriods As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _productionMealPeriods As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _intervals As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _maxInChutes As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _routes As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _routeMappings As String
#End Region

#Region "Properties"
	Public Overridable Property EntityId() As Long
		Get
			Return _entityId
		End Get
		Set(ByVal value As Long)
			' Boxing a Long with CObj never yields Nothing, so the first and third clauses are
			' always false and the test reduces to Not _entityId.Equals(value); for example,
			' setting 5 when the field already holds 5 does nothing, while setting 6 updates the
			' field, clears the Items cache and raises the event.
			If CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
				CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing _
			Then
				_entityId = value
				' Clearing _items makes Items rebuild on its next access; without this, Items
				' would keep returning the old EntityId.
				_items = Nothing
				OnPropertyChanged("EntityId")
			End If
		End Set
	End Property

	Public Overridable Property Restaurant() As String
		Get
			Return _restaurant
		End Get
		Set(ByVal value As String)
			' AndAlso binds tighter than OrElse, so this tests three cases: Nothing to a value, a
			' value to a different value, or a value to Nothing. The middle clause is reached only
			' when value is set and the first clause failed, which means _restaurant is not
			' Nothing, so Equals is never called on Nothing. String.Equals is ordinal and
			' case-sensitive, so "A" to "a" counts as a change, and so does Nothing to
			' String.Empty.
			If _restaurant Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _restaurant.Equals(value) OrElse _
                       value Is Nothing AndAlso _restaurant IsNot Nothing _
			Then
				_restaurant = value
				_items = Nothing
				OnPropertyChanged("Restaurant")
			End If
		End Set
	End Property

	Public Overridable Property InventoryItemMappings() As String
		Get
			Return _inventoryItemMappings
		End Get
		Set(ByVal value As String)
			' Same null-safe three-case change test as Restaurant; the remaining string setters
			' repeat it unchanged for their own fields.
			If _inventoryItemMappings Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _inventoryItemMappings.Equals(value) OrElse _
                       value Is Nothing AndAlso _inventoryItemMappings IsNot Nothing _
			Then
				_inventoryItemMappings = value
				_items = Nothing
				OnPropertyChanged("InventoryItemMappings")
			End If
		End Set
	End Property

	Public Overridable Property ProductionItemMappings() As String
		Get
			Return _productionItemMappings
		End Get
		Set(ByVal value As String)
			If _productionItemMappings Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _productionItemMappings.Equals(value) OrElse _
                       value Is Nothing AndAlso _productionItemMappings IsNot Nothing _
			Then
				_productionItemMappings = value
				_items = Nothing
				OnPropertyChanged("ProductionItemMappings")
			End If
		End Set
	End Property

	Public Overridable Property BatchSizeTextMatrix() As String
		Get
			Return _batchSizeTextMatrix
		End Get
		Set(ByVal value As String)
			If _batchSizeTextMatrix Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _batchSizeTextMatrix.Equals(value) OrElse _
                       value Is Nothing AndAlso _batchSizeTextMatrix IsNot Nothing _
			Then
				_batchSizeTextMatrix = value
				_items = Nothing
				OnPropertyChanged("BatchSizeTextMatrix")
			End If
		End Set
	End Property

	Public Overridable Property MealPeriods() As String
		Get
			Return _mealPeriods
		End Get
		Set(ByVal value As String)
			If _mealPeriods Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _mealPeriods.Equals(value) OrElse _
                       value Is Nothing AndAlso _mealPeriods IsNot Nothing _
			Then
				_mealPeriods = value
				_items = Nothing
				OnPropertyChanged("MealPeriods")
			End If
		End Set
	End Property

	Public Overridable Property ProductionMealPeriods() As String
		Get
			Return _productionMealPeriods
		End Get
		Set(ByVal value As String)
			If _productionMealPeriods Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _productionMealPeriods.Equals(value) OrElse _
                       value Is Nothing AndAlso _productionMealPeriods IsNot Nothing _
			Then
				_productionMealPeriods = value
				_items = Nothing
				OnPropertyChanged("ProductionMealPeriods")
			End If
		End Set
	End Property

	Public Overridable Property Intervals() As String
		Get
			Return _intervals
		End Get
		Set(ByVal value As String)
			If _intervals Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _intervals.Equals(value) OrElse _
                       value Is Nothing AndAlso _intervals IsNot Nothing _
			Then
				_intervals = value
				_items = Nothing
				OnPropertyChanged("Intervals")
			End If
		End Set
	End Property

	Public Overridable Property MaxInChutes() As String
		Get
			Return _maxInChutes
		End Get
		Set(ByVal value As String)
			If _maxInChutes Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _maxInChutes.Equals(value) OrElse _
                       value Is Nothing AndAlso _maxInChutes IsNot Nothing _
			Then
				_maxInChutes = value
				_items = Nothing
				OnPropertyChanged("MaxInChutes")
			End If
		End Set
	End Property

	Public Overridable Property Routes() As String
		Get
			Return _routes
		End Get
		Set(ByVal value As String)
			If _routes Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _routes.Equals(value) OrElse _
                       value Is Nothing AndAlso _routes IsNot Nothing _
			Then
				_routes = value
				_items = Nothing
				OnPropertyChanged("Routes")
			End If
		End Set
	End Property

	Public Overridable Property RouteMappings() As String
		Get
			Return _routeMappings
		End Get
		Set(ByVal value As String)
			If _routeMappings Is Nothing AndAlso value IsNot Nothing OrElse _
				value IsNot Nothing AndAlso Not _routeMappings.Equals(value) OrElse _
                       value Is Nothing AndAlso _routeMappings IsNot Nothing _
			Then
				_routeMappings = value
				_items = Nothing
				OnPropertyChanged("RouteMappings")
			End If
		End Set
	End Property
#End Region

#Region "Constructors"
	Public Sub New()
	End Sub

	Public Sub New( _
		ByVal entityId As Long, _
		ByVal restaurant As String, _
		ByVal inventoryItemMappings As String, _
		ByVal productionItemMappings As String, _
		ByVal batchSizeTextMatrix As String, _
		ByVal mealPeriods As String, _
		ByVal productionMealPeriods As String, _
		ByVal intervals As String, _
		ByVal maxInChutes As String, _
		ByVal routes As String, _
		ByVal routeMappings As String _
	)
		' Assigns the fields directly rather than through the setters, so no PropertyChanged
		' events fire and _items stays Nothing until Items is first read.
		_entityId = entityId
		_restaurant = restaurant
		_inventoryItemMappings = inventoryItemMappings
		_productionItemMappings = productionItemMappings
		_batchSizeTextMatrix = batchSizeTextMatrix
		_mealPeriods = mealPeriods
		_productionMealPeriods = productionMealPeriods
		_intervals = intervals
		_maxInChutes = maxInChutes
		_routes = routes
		_routeMappings = routeMappings
	End Sub

	Public Sub New( _
		ByVal reader As IDataReader _
	)
		' Passes True for closeAfterRead, so the reader is closed once this single row has been
		' read.
		Me.New(reader, True)
	End Sub

	Public Sub New( _
		ByVal reader As IDataReader, _
		ByVal closeAfterRead As Boolean _
	)
		' Reads only the current row, so the caller must already have advanced the reader with
		' Read. The fallbacks passed here are 0 and Nothing, while the dictionary constructor
		' passes String.Empty for strings, so the two constructors can disagree on how an absent
		' string value is held.
		_entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", 0)
		_restaurant = DataHelper.TryGetValueFromReader(Of String)(reader, "Restaurant", Nothing)
		_inventoryItemMappings = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryItemMappings", Nothing)
		_productionItemMappings = DataHelper.TryGetValueFromReader(Of String)(reader, "ProductionItemMappings", Nothing)
		_batchSizeTextMatrix = DataHelper.TryGetValueFromReader(Of String)(reader, "BatchSizeTextMatrix", Nothing)
		_mealPeriods = DataHelper.TryGetValueFromReader(Of String)(reader, "MealPeriods", Nothing)
		_productionMealPeriods = DataHelper.TryGetValueFromReader(Of String)(reader, "ProductionMealPeriods", Nothing)
		_intervals = DataHelper.TryGetValueFromReader(Of String)(reader, "Intervals", Nothing)
		_maxInChutes = DataHelper.TryGetValueFromReader(Of String)(reader, "MaxInChutes", Nothing)
		_routes = DataHelper.TryGetValueFromReader(Of String)(reader, "Routes", Nothing)
		_routeMappings = DataHelper.TryGetValueFromReader(Of String)(reader, "RouteMappings", Nothing)
		' Callers that read several rows, such as the list constructor, pass False so the reader
		' stays open for the next Read.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New( _
		ByVal dictionary As IDictionary _
	)
		' Uses String.Empty rather than Nothing as the string fallback, matching the values the
		' Empty instance holds.
		_entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", CType(0, Long))
		_restaurant = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Restaurant", String.Empty)
		_inventoryItemMappings = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InventoryItemMappings", String.Empty)
		_productionItemMappings = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ProductionItemMappings", String.Empty)
		_batchSizeTextMatrix = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BatchSizeTextMatrix", String.Empty)
		_mealPeriods = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MealPeriods", String.Empty)
		_productionMealPeriods = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ProductionMealPeriods", String.Empty)
		_intervals = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Intervals", String.Empty)
		_maxInChutes = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MaxInChutes", String.Empty)
		_routes = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Routes", String.Empty)
		_routeMappings = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RouteMappings", String.Empty)
	End Sub
#End Region

#Region "IBusinessObject Interface"
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Built on first read and then cached. Every setter sets _items to Nothing on a real
			' change, so a fresh read reflects the current fields, but a dictionary a caller
			' fetched earlier is not updated. Keys are the property names; Add throws on a
			' duplicate key, so each name may appear only once.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EntityId", _entityId)
				_items.Add("Restaurant", _restaurant)
				_items.Add("InventoryItemMappings", _inventoryItemMappings)
				_items.Add("ProductionItemMappings", _productionItemMappings)
				_items.Add("BatchSizeTextMatrix", _batchSizeTextMatrix)
				_items.Add("MealPeriods", _mealPeriods)
				_items.Add("ProductionMealPeriods", _productionMealPeriods)
				_items.Add("Intervals", _intervals)
				_items.Add("MaxInChutes", _maxInChutes)
				_items.Add("Routes", _routes)
				_items.Add("RouteMappings", _routeMappings)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region "Functions"
	Public Shared ReadOnly Property Empty() As DlpsConfigurationCatalogSummary
		Get
			' Created on first access and then shared, so every call returns the same object, and
			' a caller that changes its properties changes what all later callers see. It is
			' filled through the setters, so each string property raises a change event while
			' moving from Nothing to String.Empty, but EntityId already holds 0 and raises none.
			If _empty Is Nothing Then
				Dim emptyInstance As New DlpsConfigurationCatalogSummary()
				With emptyInstance
					.EntityId = 0
					.Restaurant = String.Empty
					.InventoryItemMappings = String.Empty
					.ProductionItemMappings = String.Empty
					.BatchSizeTextMatrix = String.Empty
					.MealPeriods = String.Empty
					.ProductionMealPeriods = String.Empty
					.Intervals = String.Empty
					.MaxInChutes = String.Empty
					.Routes = String.Empty
					.RouteMappings = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on every call by looking up each property by name through
	''' reflection. Type.GetProperty returns Nothing for a name that does not exist, so renaming a
	''' property without updating its string here adds Nothing to the collection instead of failing.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim propertyInfo As New PropertyInfoCollection()
		Dim myType As Type = GetType(DlpsConfigurationCatalogSummary)
		propertyInfo.Add(myType.GetProperty("EntityId"))
		propertyInfo.Add(myType.GetProperty("Restaurant"))
		propertyInfo.Add(myType.GetProperty("InventoryItemMappings"))
		propertyInfo.Add(myType.GetProperty("ProductionItemMappings"))
		propertyInfo.Add(myType.GetProperty("BatchSizeTextMatrix"))
		propertyInfo.Add(myType.GetProperty("MealPeriods"))
		propertyInfo.Add(myType.GetProperty("ProductionMealPeriods"))
		propertyInfo.Add(myType.GetProperty("Intervals"))
		propertyInfo.Add(myType.GetProperty("MaxInChutes"))
		propertyInfo.Add(myType.GetProperty("Routes"))
		propertyInfo.Add(myType.GetProperty("RouteMappings"))
		Return propertyInfo
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Delegates to PropertyInformation, so the reader built by the list class exposes the same
		' eleven properties in the same order.
		Return PropertyInformation()
	End Function
#End Region
End Class
