' Pairs a loyalty scheme exception ID with a sales item group ID plus an active flag, as a list
' object that can be built from arguments, a data reader row, a dictionary or another instance.
' Setters assign unconditionally and raise no change notification; they only clear the cached
' Items dictionary so it is rebuilt on its next read. Empty is a lazily created shared instance
' holding the same sentinels the reader falls back to. Key joins both IDs into one bar-separated
' string.
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class LoyaltySchemeExceptionCategoryClass
	Inherits MxBusinessObject
	Implements Brinofen.BusinessObjects.IListObject

	'this will internally be used for items added to the collection
	'before ever being saved, not saved in the database.
	Private _key As System.Guid = System.Guid.NewGuid
	''' <summary>
	''' Starts as Unchanged and is set by no constructor, so a copy made with the copy constructor
	''' is Unchanged whatever the source's state.
	''' </summary>
	Private _state As Brinofen.BusinessObjects.ListObjectState = Brinofen.BusinessObjects.ListObjectState.Unchanged
	Private _insertMethod As Brinofen.BusinessObjects.ItemInsertMethod = Nothing
	Private _updateMethod As Brinofen.BusinessObjects.ItemUpdateMethod = Nothing
	Private _deleteMethod As Brinofen.BusinessObjects.ItemDeleteMethod = Nothing

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _newLoyaltySchemeExceptionID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemGroupID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _active As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As LoyaltySchemeExceptionCategoryClass
	''' <summary>
	''' Cached view of the three fields returned by Items; Nothing means it must be rebuilt.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' A new Guid per instance, never reassigned, so even copies have distinct internal keys.
	''' </summary>
	Public ReadOnly Property InternalKey() As System.Guid Implements Brinofen.BusinessObjects.IListObject.InternalKey
		Get
			Return _key
		End Get
	End Property

	Public Property State() As Brinofen.BusinessObjects.ListObjectState Implements Brinofen.BusinessObjects.IListObject.State
		Get
			Return _state
		End Get
		Set(ByVal value As Brinofen.BusinessObjects.ListObjectState)
			_state = value
		End Set
	End Property

	Public Property InsertMethod() As Brinofen.BusinessObjects.ItemInsertMethod Implements Brinofen.BusinessObjects.IListObject.InsertMethod
		Get
			Return _insertMethod
		End Get
		Set(ByVal value As Brinofen.BusinessObjects.ItemInsertMethod)
			_insertMethod = value
		End Set
	End Property

	Public Property UpdateMethod() As Brinofen.BusinessObjects.ItemUpdateMethod Implements Brinofen.BusinessObjects.IListObject.UpdateMethod
		Get
			Return _updateMethod
		End Get
		Set(ByVal value As Brinofen.BusinessObjects.ItemUpdateMethod)
			_updateMethod = value
		End Set
	End Property

	Public Property DeleteMethod() As Brinofen.BusinessObjects.ItemDeleteMethod Implements Brinofen.BusinessObjects.IListObject.DeleteMethod
		Get
			Return _deleteMethod
		End Get
		Set(ByVal value As Brinofen.BusinessObjects.ItemDeleteMethod)
			_deleteMethod = value
		End Set
	End Property

#Region " Properties "
	Public Overridable Property NewLoyaltySchemeExceptionID() As Int64
		Get
			Return _newLoyaltySchemeExceptionID
		End Get
		Set(ByVal value As Int64)
			' Assigns even when the value is unchanged and raises no notification, so any
			' assignment discards the cached Items dictionary.
			_newLoyaltySchemeExceptionID = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property SalesItemGroupID() As Int64
		Get
			Return _salesItemGroupID
		End Get
		Set(ByVal value As Int64)
			_salesItemGroupID = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property Active() As Boolean
		Get
			Return _active
		End Get
		Set(ByVal value As Boolean)
			_active = value
			_items = Nothing
		End Set
	End Property
#End Region

#Region " Constructors "

	''' <summary>
	''' Initializes the object to default values. 
	''' </summary> 
	Public Sub New()
	End Sub

	''' <summary>
	''' Initializes the object to the values represented by the parameters provided.
	''' </summary> 
	Public Sub New(ByVal newLoyaltySchemeExceptionID As Int64, ByVal salesItemGroupID As Int64, ByVal active As Boolean)
		' Fields are set directly; no cache exists yet, so nothing needs clearing.
		_newLoyaltySchemeExceptionID = newLoyaltySchemeExceptionID
		_salesItemGroupID = salesItemGroupID
		_active = active
	End Sub
#End Region

#Region " Data Reader "
	''' <summary>
	''' Initializes the object from the values of the provided data reader.
	''' </summary> 
	Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		' The fallbacks are Long.MinValue and False, the same values Empty assigns.
		_newLoyaltySchemeExceptionID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "NewLoyaltySchemeExceptionID", Long.MinValue)
		_salesItemGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemGroupID", Long.MinValue)
		_active = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Active", False)
		' closeAfterRead defaults to True, so a caller looping over several rows must pass False
		' and close the reader itself.
		If closeAfterRead Then reader.Close()
	End Sub
#End Region

#Region " Dictionary "
	''' <summary>
	''' Initializes the object from the values of the provided dictionary.
	''' </summary> 
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		' Uses the same keys and fallbacks as the reader constructor; the dictionary is left to
		' the caller.
		_newLoyaltySchemeExceptionID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeExceptionID", Long.MinValue)
		_salesItemGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemGroupID", Long.MinValue)
		_active = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Active", False)
	End Sub
#End Region

#Region " Clone "
	Public Sub New(ByVal source As LoyaltySchemeExceptionCategoryClass)
		' Copies through the setters. InternalKey, State and the delegates are not copied, so the
		' copy gets a new Guid and no delegates.
		NewLoyaltySchemeExceptionID = source.NewLoyaltySchemeExceptionID
		SalesItemGroupID = source.SalesItemGroupID
		Active = source.Active
	End Sub
#End Region

#Region " ItemArray "
	'''<summary>
	''' Returns a hashtable of the items contained by the object 
	''' </summary> 
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Rebuilt from the current fields only on the first read or after a setter has cleared
			' it; otherwise the same dictionary object is returned.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("NewLoyaltySchemeExceptionID", _newLoyaltySchemeExceptionID)
				_items.Add("SalesItemGroupID", _salesItemGroupID)
				_items.Add("Active", _active)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region " Empty "
	''' <summary>
	''' Intializes the object to empty values.
	''' </summary> 
	Public Shared ReadOnly Property Empty() As LoyaltySchemeExceptionCategoryClass
		Get
			' Created once and kept in the shared field. Every caller gets the same instance, so
			' setting a property on it changes Empty for everyone after.
			If _empty Is Nothing Then
				Dim emptyInstance As New LoyaltySchemeExceptionCategoryClass()
				With emptyInstance
					.NewLoyaltySchemeExceptionID = Long.MinValue
					.SalesItemGroupID = Long.MinValue
					.Active = False
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
#End Region

#Region " Property Information "
	''' <summary>
	''' The Property Information for the Properties in this object.
	''' </summary> 
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' Builds a new collection on each call. A property name that GetProperty cannot find adds
		' Nothing rather than failing, so the strings must track any renamed property.
		Dim propertyList As New RENVATEC.Utilities.PropertyInfoCollection
		With GetType(LoyaltySchemeExceptionCategoryClass)
			propertyList.Add(.GetProperty("NewLoyaltySchemeExceptionID"))
			propertyList.Add(.GetProperty("SalesItemGroupID"))
			propertyList.Add(.GetProperty("Active"))
		End With
		Return propertyList
	End Function
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		' Returns the same list as PropertyInformation.
		Return PropertyInformation()
	End Function
#End Region
#Region " Primary Key "
	''' <summary>
	''' The Primary Key for this object, across multiple columns
	''' </summary> 
	Public ReadOnly Property Key() As String
		Get
			' Exception ID, then group ID, each prefixed with a bar: 3 and 15 give "|3|15". Unlike
			' the customer class, this Key is not Overridable.
			Dim s As New System.Text.StringBuilder
			s.AppendFormat("|{0}", NewLoyaltySchemeExceptionID)
			s.AppendFormat("|{0}", SalesItemGroupID)

			Return s.ToString()
		End Get
	End Property
#End Region
End Class
