' Holds one loyalty scheme exception record: its scheme link, name, date range, disable flag,
' points multiplier and active flag, plus a list of sales item group categories. Instances are
' filled from a data reader row, a dictionary, another instance or explicit values. Every property
' setter clears the cached Items dictionary, so the next read rebuilds it from the current fields.
' AddCategory and DeleteCategory keep the category list free of repeated SalesItemGroupID values
' and raise CategoryAdded or CategoryDeleted only after the list has changed. Shared members
' supply a lazily built Empty placeholder and a reflected list of the eight scalar properties.
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
<Serializable()> _
Public Class LoyaltySchemeExceptionClass
	Inherits MxBusinessObject
	Implements IListObject

#Region "  IListObject Properties  "
	''' <summary>
	''' Each instance gets a fresh Guid, so an object made with the copy constructor has a different
	''' InternalKey from its source.
	''' </summary>
	Private _key As Guid = Guid.NewGuid
	''' <summary>
	''' New objects start Unchanged whichever constructor is used, and nothing in this class changes
	''' State afterwards.
	''' </summary>
	Private _state As ListObjectState = ListObjectState.Unchanged
	Private _insertMethod As ItemInsertMethod = Nothing
	Private _updateMethod As ItemUpdateMethod = Nothing
	Private _deleteMethod As ItemDeleteMethod = Nothing

	Public ReadOnly Property InternalKey() As System.Guid Implements IListObject.InternalKey
		Get
			Return _key
		End Get
	End Property

	Public Property State() As ListObjectState Implements IListObject.State
		Get
			Return _state
		End Get
		Set(ByVal Value As ListObjectState)
			_state = Value
		End Set
	End Property

	Public Property InsertMethod() As ItemInsertMethod Implements IListObject.InsertMethod
		Get
			Return _insertMethod
		End Get
		Set(ByVal Value As ItemInsertMethod)
			_insertMethod = Value
		End Set
	End Property

	Public Property UpdateMethod() As ItemUpdateMethod Implements IListObject.UpdateMethod
		Get
			Return _updateMethod
		End Get
		Set(ByVal Value As ItemUpdateMethod)
			_updateMethod = Value
		End Set
	End Property

	Public Property DeleteMethod() As ItemDeleteMethod Implements IListObject.DeleteMethod
		Get
			Return _deleteMethod
		End Get
		Set(ByVal Value As ItemDeleteMethod)
			_deleteMethod = Value
		End Set
	End Property

#End Region

#Region "Categories"
	Public Event CategoryAdded(ByVal category As LoyaltySchemeExceptionCategoryClass)
	Public Event CategoryDeleted(ByVal category As LoyaltySchemeExceptionCategoryClass)
	Public Const ERROR_CATEGORY_ADDED As String = "This Sales Category has already been added"
	''' <summary>
	''' Each instance starts with its own empty list. Category changes do not clear _items and are
	''' not part of Items.
	''' </summary>
	Private _exceptionCategoryList As New LoyaltySchemeExceptionCategoryClassCollection

	Public Property ExceptionCategories() As LoyaltySchemeExceptionCategoryClassCollection
		Get
			Return _exceptionCategoryList
		End Get
		Set(value As LoyaltySchemeExceptionCategoryClassCollection)
			' Assigning a whole list bypasses AddCategory, so SalesItemGroupID uniqueness is not
			' checked for it and no events are raised.
			_exceptionCategoryList = value
		End Set
	End Property

	''' <summary>
	''' Checks for the group before creating anything. If the list already holds SalesItemGroupID 7,
	''' AddCategory(id, 7) throws ApplicationException with ERROR_CATEGORY_ADDED, adds nothing and
	''' raises no event. Otherwise it builds the category with True as its third argument and
	''' appends it. It raises CategoryAdded last, so handlers already find the item in
	''' ExceptionCategories.
	''' </summary>
	Public Function AddCategory(ByVal newLoyaltySchemeExceptionID As Long, ByVal salesItemGroupID As Long) _
	  As LoyaltySchemeExceptionCategoryClass

		'throw exception of the category is already there
		If (From x As LoyaltySchemeExceptionCategoryClass In ExceptionCategories.Where( _
		 Function(x) x.SalesItemGroupID = salesItemGroupID)).Count <> 0 Then
			Throw New ApplicationException(ERROR_CATEGORY_ADDED)
		End If

		Dim newItem As New LoyaltySchemeExceptionCategoryClass(newLoyaltySchemeExceptionID, salesItemGroupID, True)
		ExceptionCategories.Add(newItem)
		RaiseEvent CategoryAdded(newItem)
		Return newItem
	End Function

	''' <summary>
	''' Single throws InvalidOperationException when no category, or more than one, matches the
	''' group; in that case nothing is removed and no event is raised. CategoryDeleted fires after
	''' removal, so handlers no longer find the item in the list.
	''' </summary>
	Public Sub DeleteCategory(ByVal salesItemGroupID As Long)
		Dim selList = (From x In ExceptionCategories.Where(Function(x) x.SalesItemGroupID = salesItemGroupID))
		Dim item As LoyaltySchemeExceptionCategoryClass = selList.Select(Function(x) x).Single()


		ExceptionCategories.Remove(item)
		RaiseEvent CategoryDeleted(item)
	End Sub

#End Region

#Region "Simple Properties"

	Private _newLoyaltySchemeExceptionID As Long
	Private _newLoyaltySchemeID As Long
	Private _exceptionName As String
	Private _startDate As DateTime
	Private _endDate As DateTime
	Private _disableScheme As Boolean
	Private _pointsMultiplier As Double
	Private _active As Boolean

	Public Overridable Property NewLoyaltySchemeExceptionID() As Long
		Get
			Return _newLoyaltySchemeExceptionID
		End Get
		Set(ByVal Value As Long)
			_newLoyaltySchemeExceptionID = Value
			' Clearing the snapshot here is what keeps Items in step with the fields. A new
			' property needs the same line, or Items will return its old value.
			_items = Nothing
		End Set
	End Property

	Public Overridable Property NewLoyaltySchemeID() As Long
		Get
			Return _newLoyaltySchemeID
		End Get
		Set(ByVal Value As Long)
			_newLoyaltySchemeID = Value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property ExceptionName() As String
		Get
			Return _exceptionName
		End Get
		Set(ByVal Value As String)
			_exceptionName = Value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property StartDate() As DateTime
		Get
			Return _startDate
		End Get
		Set(ByVal Value As DateTime)
			_startDate = Value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property EndDate() As DateTime
		Get
			Return _endDate
		End Get
		Set(ByVal Value As DateTime)
			_endDate = Value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property DisableScheme() As Boolean
		Get
			Return _disableScheme
		End Get
		Set(ByVal Value As Boolean)
			_disableScheme = Value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property PointsMultiplier() As Double
		Get
			Return _pointsMultiplier
		End Get
		Set(ByVal Value As Double)
			_pointsMultiplier = Value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property Active() As Boolean
		Get
			Return _active
		End Get
		Set(ByVal Value As Boolean)
			_active = Value
			_items = Nothing
		End Set
	End Property

#End Region

#Region "Constructors"

	Public Sub New()
	End Sub

	''' <summary>
	''' Sets the fields directly instead of going through the setters; _items is still Nothing on a
	''' new object, so there is no cache to clear.
	''' </summary>
	Public Sub New( _
	  ByVal newLoyaltySchemeExceptionID As Long, _
	  ByVal newLoyaltySchemeID As Long, _
	  ByVal exceptionName As String, _
	  ByVal startDate As DateTime, _
	  ByVal endDate As DateTime, _
	  ByVal disableScheme As Boolean, _
	  ByVal pointsMultiplier As Double, _
	  ByVal active As Boolean)

		_newLoyaltySchemeExceptionID = newLoyaltySchemeExceptionID
		_newLoyaltySchemeID = newLoyaltySchemeID
		_exceptionName = exceptionName
		_startDate = startDate
		_endDate = endDate
		_disableScheme = disableScheme
		_pointsMultiplier = pointsMultiplier
		_active = active
	End Sub

	''' <summary>
	''' Reads the row the reader is currently on and never calls Read itself, so the caller must
	''' advance the reader first. With the default closeAfterRead of True, the reader is closed
	''' after this one row.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

		' Long.MinValue, DATETIME_NULL and Double.MinValue are the same placeholder values that
		' Empty assigns.
		_newLoyaltySchemeExceptionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeExceptionID", Long.MinValue)
		_newLoyaltySchemeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeID", Long.MinValue)
		' The fallback for ExceptionName is Nothing here, while the dictionary constructor and
		' Empty use String.Empty.
		_exceptionName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ExceptionName", Nothing)
		_startDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
		_endDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
		_disableScheme = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "DisableScheme", False)
		_pointsMultiplier = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "PointsMultiplier", Double.MinValue)
		_active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

		If (closeAfterRead) Then
			reader.Close()
		End If

	End Sub

	Public Sub New(ByVal dictionary As IDictionary)

		_newLoyaltySchemeExceptionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeExceptionID", Long.MinValue)
		_newLoyaltySchemeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeID", Long.MinValue)
		_exceptionName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ExceptionName", String.Empty)
		_startDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
		_endDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
		_disableScheme = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "DisableScheme", False)
		_pointsMultiplier = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "PointsMultiplier", Double.MinValue)
		_active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)

	End Sub

	''' <summary>
	''' Goes through the setters, so each assignment also clears _items. Only the eight scalar
	''' values are copied; the new object keeps its own InternalKey, Unchanged state, unset method
	''' delegates and empty category list.
	''' </summary>
	Public Sub New(ByVal source As LoyaltySchemeExceptionClass)
		NewLoyaltySchemeExceptionID = source.NewLoyaltySchemeExceptionID
		NewLoyaltySchemeID = source.NewLoyaltySchemeID
		ExceptionName = source.ExceptionName
		StartDate = source.StartDate
		EndDate = source.EndDate
		DisableScheme = source.DisableScheme
		PointsMultiplier = source.PointsMultiplier
		Active = source.Active
	End Sub

#End Region

#Region "Item Dictionary"

	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' XmlIgnore keeps the cache out of XML serialization. The dictionary holds boxed copies of the
	''' field values taken when it was built, so edits made to it do not reach the fields.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then

				_items = New Dictionary(Of String, Object)

				_items.Add("NewLoyaltySchemeExceptionID", _newLoyaltySchemeExceptionID)
				_items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
				_items.Add("ExceptionName", _exceptionName)
				_items.Add("StartDate", _startDate)
				_items.Add("EndDate", _endDate)
				_items.Add("DisableScheme", _disableScheme)
				_items.Add("PointsMultiplier", _pointsMultiplier)
				_items.Add("Active", _active)

			End If

			Return _items

		End Get
	End Property

#End Region

#Region "Static"

	Private Shared _empty As LoyaltySchemeExceptionClass

	Public Shared ReadOnly Property Empty() As LoyaltySchemeExceptionClass
		Get
			' Built on first access and stored in a shared field, so every later call returns the
			' same instance. Its setters stay public, so a change made through Empty is seen by
			' every caller.
			If (_empty Is Nothing) Then
				Dim emptyInstance As New LoyaltySchemeExceptionClass

				With emptyInstance
					.NewLoyaltySchemeExceptionID = Long.MinValue
					.NewLoyaltySchemeID = Long.MinValue
					.ExceptionName = String.Empty
					.StartDate = MxConstants.DATETIME_NULL
					.EndDate = MxConstants.DATETIME_NULL
					.DisableScheme = False
					.PointsMultiplier = Double.MinValue
					.Active = False
				End With
				_empty = emptyInstance

			End If

			Return _empty

		End Get
	End Property

	''' <summary>
	''' Builds a new collection on each call, listing the properties in the same order as Items.
	''' GetProperty finds each property by its name string and returns Nothing for an unknown name,
	''' so renaming a property means renaming its string here.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection

		Dim informationColl As New PropertyInfoCollection
		Dim objType As Type = GetType(LoyaltySchemeExceptionClass)

		informationColl.Add(objType.GetProperty("NewLoyaltySchemeExceptionID"))
		informationColl.Add(objType.GetProperty("NewLoyaltySchemeID"))
		informationColl.Add(objType.GetProperty("ExceptionName"))
		informationColl.Add(objType.GetProperty("StartDate"))
		informationColl.Add(objType.GetProperty("EndDate"))
		informationColl.Add(objType.GetProperty("DisableScheme"))
		informationColl.Add(objType.GetProperty("PointsMultiplier"))
		informationColl.Add(objType.GetProperty("Active"))

		Return informationColl

	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return LoyaltySchemeExceptionClass.PropertyInformation()
	End Function

#End Region

#Region "Key"

	''' <summary>
	''' Key is NewLoyaltySchemeExceptionID, so two objects left at Long.MinValue, as Empty is, share
	''' the same Key. InternalKey is what stays distinct for each instance.
	''' </summary>
	Public ReadOnly Property Key() As Long

		Get
			Return Me.NewLoyaltySchemeExceptionID
		End Get

	End Property

#End Region

End Class
