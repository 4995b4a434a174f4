' Holds one custom menu entry: its place in the tree (parent group and item IDs, sort order), its
' display and link data, and a translated name for ITranslatable. Each instance comes from one of
' four constructors: empty, explicit values, a data reader row or a dictionary. All four write the
' backing fields directly. Each of the fifteen mapped setters compares the old and new values. On
' a difference it clears the lazily built Items dictionary before notifying, so the next read of
' Items rebuilds it from the current fields. PropertyInformation lists the same fifteen properties
' in the same order as Items, for reflection-based readers.
Imports Brinofen.Common.Domain
Imports System.Data
Imports System.Xml.Serialization
Imports System.Web.HttpUtility
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Menu item entity with a translatable Name. Constructors assign fields directly, so they
''' raise no PropertyChanged. Setters raise it only on a real change, after dropping the cached
''' Items dictionary.
''' </summary>
<Serializable()> _
Public Class MenuCustomItem
	Inherits EntityBase
	Implements ITranslatable

	''' <summary>
	''' Translation text for Name, written from outside through TranslatedValue. No constructor sets
	''' it, and it is not in Items or PropertyInformation. Its setter neither notifies nor clears
	''' the Items cache.
	''' </summary>
	Private _translatedName As String
	Public Property TranslatedName() As String
		Get
			Return _translatedName
		End Get
		Set(ByVal value As String)
			_translatedName = value
		End Set
	End Property

	''' <summary>
	''' Joins Path and Name with a colon and space, e.g. Path "Main/Reports" and Name "Sales" give
	''' "Main/Reports: Sales". String.Format renders a Nothing part as empty text, so an item with
	''' no Path yields ": Sales".
	''' </summary>
	Public ReadOnly Property PathAndName() As String
		Get
			Return String.Format("{0}: {1}", Me.Path, Me.Name)
		End Get
	End Property

	#Region "ITranslatable"
	''' <summary>
	''' Fixed translation category shared by all menu items; ResourceKey tells the items apart
	''' within it.
	''' </summary>
	Public ReadOnly Property ResourceType() As String Implements ITranslatable.ResourceType
		Get
			Return "Menu Items"
		End Get
	End Property

	''' <summary>
	''' The numeric ID as text, so item 42 has key "42", and an item built with the parameterless
	''' constructor has ID 0 and key "0".
	''' </summary>
	Public ReadOnly Property ResourceKey() As String Implements ITranslatable.ResourceKey
		Get
			Return Me.MenuCustomItemID.ToString
		End Get
	End Property

	''' <summary>
	''' The source text for translation is the live Name, so renaming the item changes what a
	''' translator sees as the original.
	''' </summary>
	Public ReadOnly Property OriginalValue() As String Implements ITranslatable.OriginalValue
		Get
			Return Me.Name
		End Get
	End Property

	''' <summary>
	''' Routes the interface value through TranslatedName, so both members share the one backing
	''' field.
	''' </summary>
	Public Property TranslatedValue() As String Implements ITranslatable.TranslatedValue
		Get
			Return Me.TranslatedName()
		End Get
		Set(ByVal value As String)
			Me.TranslatedName() = value
		End Set
	End Property
	#End Region

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _menuCustomItemID As Int64
	Public Overridable Property MenuCustomItemID() As Int64
		Get
			Return Me._menuCustomItemID
		End Get
		Set(ByVal Value As Int64)
			' For a value type the boxed CObj value is never Nothing, so the first and third
			' clauses are always False and Equals decides. Setting 7 when the field holds 7 does
			' nothing. Setting 8 stores it, drops Items and raises MenuCustomItemID. The other
			' numeric and Boolean setters below work the same way.
			If (CObj(Me._menuCustomItemID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._menuCustomItemID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._menuCustomItemID) IsNot Nothing) Then
				Me._menuCustomItemID = Value
				Me._items = Nothing
				Me.OnPropertyChanged("MenuCustomItemID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _parentGroupID As Int64
	Public Overridable Property ParentGroupID() As Int64
		Get
			Return Me._parentGroupID
		End Get
		Set(ByVal Value As Int64)
			If (CObj(Me._parentGroupID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._parentGroupID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._parentGroupID) IsNot Nothing) Then
				Me._parentGroupID = Value
				Me._items = Nothing
				Me.OnPropertyChanged("ParentGroupID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _parentItemID As Int64
	Public Overridable Property ParentItemID() As Int64
		Get
			Return Me._parentItemID
		End Get
		Set(ByVal Value As Int64)
			If (CObj(Me._parentItemID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._parentItemID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._parentItemID) IsNot Nothing) Then
				Me._parentItemID = Value
				Me._items = Nothing
				Me.OnPropertyChanged("ParentItemID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _name As String
	Public Overridable Property Name() As String
		Get
			Return Me._name
		End Get
		Set(ByVal Value As String)
			' For strings the null checks matter. OrElse stops at the first clause when the field
			' is Nothing, so _name.Equals is only reached with a non-Nothing field. String Equals
			' is ordinal and case-sensitive, so changing "home" to "Home" counts as a change and
			' raises Name.
			If (Me._name Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._name.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._name IsNot Nothing) Then
				Me._name = Value
				Me._items = Nothing
				Me.OnPropertyChanged("Name")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _image As String
	Public Overridable Property Image() As String
		Get
			Return Me._image
		End Get
		Set(ByVal Value As String)
			If (Me._image Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._image.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._image IsNot Nothing) Then
				Me._image = Value
				Me._items = Nothing
				Me.OnPropertyChanged("Image")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemID As Int64
	Public Overridable Property ItemID() As Int64
		Get
			Return Me._itemID
		End Get
		Set(ByVal Value As Int64)
			If (CObj(Me._itemID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._itemID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing) Then
				Me._itemID = Value
				Me._items = Nothing
				Me.OnPropertyChanged("ItemID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sortOrder As Int32
	Public Overridable Property SortOrder() As Int32
		Get
			Return Me._sortOrder
		End Get
		Set(ByVal Value As Int32)
			If (CObj(Me._sortOrder) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._sortOrder.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._sortOrder) IsNot Nothing) Then
				Me._sortOrder = Value
				Me._items = Nothing
				Me.OnPropertyChanged("SortOrder")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _menuItemID As Int64 = System.Int64.MinValue
	Public Overridable Property MenuItemID() As Int64
		Get
			Return Me._menuItemID
		End Get
		Set(ByVal Value As Int64)
			If (CObj(Me._menuItemID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._menuItemID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._menuItemID) IsNot Nothing) Then
				Me._menuItemID = Value
				Me._items = Nothing
				Me.OnPropertyChanged("MenuItemID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _path As String
	Public Overridable Property Path() As String
		Get
			Return Me._path
		End Get
		Set(ByVal Value As String)
			If (Me._path Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._path.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._path IsNot Nothing) Then
				Me._path = Value
				Me._items = Nothing
				Me.OnPropertyChanged("Path")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _uRL As String
	Public Overridable Property URL() As String
		Get
			Return Me._uRL
		End Get
		Set(ByVal Value As String)
			If (Me._uRL Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._uRL.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._uRL IsNot Nothing) Then
				Me._uRL = Value
				Me._items = Nothing
				Me.OnPropertyChanged("URL")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _sSL As Int32
	Public Overridable Property SSL() As Int32
		Get
			Return Me._sSL
		End Get
		Set(ByVal Value As Int32)
			If (CObj(Me._sSL) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._sSL.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._sSL) IsNot Nothing) Then
				Me._sSL = Value
				Me._items = Nothing
				Me.OnPropertyChanged("SSL")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _openInNewWindow As Boolean
	Public Overridable Property OpenInNewWindow() As Boolean
		Get
			Return Me._openInNewWindow
		End Get
		Set(ByVal Value As Boolean)
			If (CObj(Me._openInNewWindow) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._openInNewWindow.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._openInNewWindow) IsNot Nothing) Then
				Me._openInNewWindow = Value
				Me._items = Nothing
				Me.OnPropertyChanged("OpenInNewWindow")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isAdminItem As Boolean
	Public Overridable Property IsAdminItem() As Boolean
		Get
			Return Me._isAdminItem
		End Get
		Set(ByVal Value As Boolean)
			If (CObj(Me._isAdminItem) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._isAdminItem.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._isAdminItem) IsNot Nothing) Then
				Me._isAdminItem = Value
				Me._items = Nothing
				Me.OnPropertyChanged("IsAdminItem")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _groupMapID As Nullable(Of Int64)
	Public Overridable Property GroupMapID() As Nullable(Of Int64)
		Get
			Return Me._groupMapID
		End Get
		Set(ByVal Value As Nullable(Of Int64))
			' Nothing to 5 fires the first clause. 5 to Nothing fires the second, because boxing
			' an empty Nullable gives Nothing and Int64.Equals returns False for it. 5 to 5 boxes
			' to Int64 5 and matches, and Nothing to Nothing fires neither clause.
			If (Not Me._groupMapID.HasValue AndAlso Value.HasValue) OrElse (Me._groupMapID.HasValue AndAlso Not Me._groupMapID.Value.Equals(CObj(Value))) Then
				Me._groupMapID = Value
				Me._items = Nothing
				Me.OnPropertyChanged("GroupMapID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _visibility As Int16 = 0
	Public Overridable Property Visibility() As Int16
		Get
			Return Me._visibility
		End Get
		Set(ByVal Value As Int16)
			If (CObj(Me._visibility) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not Me._visibility.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(Me._visibility) IsNot Nothing) Then
				Me._visibility = Value
				Me._items = Nothing
				Me.OnPropertyChanged("Visibility")
			End If
		End Set
	End Property

	''' <summary>
	''' Leaves every field at its initializer or type default. Nothing is raised, and Items is built
	''' on its first read.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Copies each argument straight to its field and bypasses the setters, so no PropertyChanged
	''' fires even though all fifteen values are set. Parameter order follows the property order
	''' used by Items and PropertyInformation.
	''' </summary>
	Public Sub New(ByVal menuCustomItemID As Int64, ByVal parentGroupID As Int64, ByVal parentItemID As Int64, ByVal name As String, ByVal image As String, ByVal itemID As Int64, ByVal sortOrder As Int32, ByVal menuItemID As Int64, ByVal path As String, ByVal uRL As String, ByVal sSL As Int32, ByVal openInNewWindow As Boolean, ByVal isAdminItem As Boolean, ByVal groupMapID As Nullable(Of Int64), ByVal visibility As Int16)
		Me._menuCustomItemID = menuCustomItemID
		Me._parentGroupID = parentGroupID
		Me._parentItemID = parentItemID
		Me._name = name
		Me._image = image
		Me._itemID = itemID
		Me._sortOrder = sortOrder
		Me._menuItemID = menuItemID
		Me._path = path
		Me._uRL = uRL
		Me._sSL = sSL
		Me._openInNewWindow = openInNewWindow
		Me._isAdminItem = isAdminItem
		Me._groupMapID = groupMapID
		Me._visibility = visibility
	End Sub

	''' <summary>
	''' Passes closeAfterRead as True, so the reader is closed once this single row is copied. Code
	''' that walks several rows must use the two-argument form with False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Copies the row the reader currently points at and never calls Read itself, so the caller
	''' must advance the reader first. Each column is looked up by its property name, with the last
	''' argument as the fallback given. String fallbacks here are Nothing, whereas the dictionary
	''' constructor uses String.Empty.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		Me._menuCustomItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "MenuCustomItemID", System.Int64.MinValue)
		Me._parentGroupID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ParentGroupID", System.Int64.MinValue)
		Me._parentItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ParentItemID", System.Int64.MinValue)
		Me._name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
		Me._image = DataHelper.TryGetValueFromReader(Of String)(reader, "Image", Nothing)
		Me._itemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ItemID", System.Int64.MinValue)
		Me._sortOrder = DataHelper.TryGetValueFromReader(Of Int32)(reader, "SortOrder", System.Int32.MinValue)
		Me._menuItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "MenuItemID", System.Int64.MinValue)
		Me._path = DataHelper.TryGetValueFromReader(Of String)(reader, "Path", Nothing)
		Me._uRL = DataHelper.TryGetValueFromReader(Of String)(reader, "URL", Nothing)
		Me._sSL = DataHelper.TryGetValueFromReader(Of Int32)(reader, "SSL", System.Int32.MinValue)
		Me._openInNewWindow = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "OpenInNewWindow", False)
		Me._isAdminItem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsAdminItem", False)
		Me._groupMapID = DataHelper.TryGetValueFromReader(Of Nullable(Of Int64))(reader, "GroupMapID", Nothing)
		Me._visibility = DataHelper.TryGetValueFromReader(Of Int16)(reader, "Visibility", 0)

		' Runs only after all fifteen fields are copied; with False the reader stays open for the
		' next row.
		If (closeAfterRead) Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same keys and numeric fallbacks as the reader constructor. The fallback for Name,
	''' Image, Path and URL is String.Empty rather than Nothing.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		Me._menuCustomItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "MenuCustomItemID", System.Int64.MinValue)
		Me._parentGroupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ParentGroupID", System.Int64.MinValue)
		Me._parentItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ParentItemID", System.Int64.MinValue)
		Me._name = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
		Me._image = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Image", String.Empty)
		Me._itemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", System.Int64.MinValue)
		Me._sortOrder = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", System.Int32.MinValue)
		Me._menuItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "MenuItemID", System.Int64.MinValue)
		Me._path = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Path", String.Empty)
		Me._uRL = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "URL", String.Empty)
		Me._sSL = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SSL", System.Int32.MinValue)
		Me._openInNewWindow = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "OpenInNewWindow", False)
		Me._isAdminItem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsAdminItem", False)
		Me._groupMapID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int64))(dictionary, "GroupMapID", Nothing)
		Me._visibility = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "Visibility", 0)
	End Sub

	''' <summary>
	''' Cached name-to-value snapshot of the fifteen mapped fields. Nothing means it must be rebuilt
	''' on the next read, and every mapped setter forces that.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Keys are the property names and values are the boxed field values, so GroupMapID
			' appears as Nothing or an Int64. The same dictionary instance is returned on each
			' read, so a caller's edits to it stay in the cache until a setter clears it.
			If (_items Is Nothing) Then
				_items = New Dictionary(Of String, Object)
				_items.Add("MenuCustomItemID", Me._menuCustomItemID)
				_items.Add("ParentGroupID", Me._parentGroupID)
				_items.Add("ParentItemID", Me._parentItemID)
				_items.Add("Name", Me._name)
				_items.Add("Image", Me._image)
				_items.Add("ItemID", Me._itemID)
				_items.Add("SortOrder", Me._sortOrder)
				_items.Add("MenuItemID", Me._menuItemID)
				_items.Add("Path", Me._path)
				_items.Add("URL", Me._uRL)
				_items.Add("SSL", Me._sSL)
				_items.Add("OpenInNewWindow", Me._openInNewWindow)
				_items.Add("IsAdminItem", Me._isAdminItem)
				_items.Add("GroupMapID", Me._groupMapID)
				_items.Add("Visibility", Me._visibility)
			End If
			Return _items
		End Get
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As MenuCustomItem
	Public Shared ReadOnly Property Empty() As MenuCustomItem
		Get
			If (_empty Is Nothing) Then
				Dim emptyInstance As New MenuCustomItem()
				' Set through the setters on a fresh instance, so PropertyChanged fires for each
				' value that differs from its initial default. MenuItemID, both Booleans,
				' GroupMapID and Visibility already match and raise nothing. The numeric MinValue
				' entries match the fallbacks the loading constructors use, and the empty strings
				' match the dictionary constructor.
				With emptyInstance
					.MenuCustomItemID = System.Int64.MinValue
					.ParentGroupID = System.Int64.MinValue
					.ParentItemID = System.Int64.MinValue
					.Name = String.Empty
					.Image = String.Empty
					.ItemID = System.Int64.MinValue
					.SortOrder = System.Int32.MinValue
					.MenuItemID = System.Int64.MinValue
					.Path = String.Empty
					.URL = String.Empty
					.SSL = System.Int32.MinValue
					.OpenInNewWindow = False
					.IsAdminItem = False
					.GroupMapID = Nothing
					.Visibility = 0
				End With
				' Published only after all fifteen values are assigned.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds the list by reflection in the same order as the Items keys. Type.GetProperty returns
	''' Nothing for a name that does not exist, so renaming a property also means renaming its
	''' string here.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim returnValue As PropertyInfoCollection = New PropertyInfoCollection()
		Dim t As Type = GetType(MenuCustomItem)
		returnValue.Add(t.GetProperty("MenuCustomItemID"))
		returnValue.Add(t.GetProperty("ParentGroupID"))
		returnValue.Add(t.GetProperty("ParentItemID"))
		returnValue.Add(t.GetProperty("Name"))
		returnValue.Add(t.GetProperty("Image"))
		returnValue.Add(t.GetProperty("ItemID"))
		returnValue.Add(t.GetProperty("SortOrder"))
		returnValue.Add(t.GetProperty("MenuItemID"))
		returnValue.Add(t.GetProperty("Path"))
		returnValue.Add(t.GetProperty("URL"))
		returnValue.Add(t.GetProperty("SSL"))
		returnValue.Add(t.GetProperty("OpenInNewWindow"))
		returnValue.Add(t.GetProperty("IsAdminItem"))
		returnValue.Add(t.GetProperty("GroupMapID"))
		returnValue.Add(t.GetProperty("Visibility"))
		Return returnValue
	End Function

	''' <summary>
	''' Returns the same list as PropertyInformation, under the name that reader-building code asks
	''' for, in the way MxDayList.CreateReader uses it for MxDay.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return MenuCustomItem.PropertyInformation()
	End Function
End Class
