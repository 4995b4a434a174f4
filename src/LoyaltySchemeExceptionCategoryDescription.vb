' Pairs a sales item group ID with its group text, as a list object that can be built from
' arguments, a data reader row, a dictionary or another instance. Setters assign unconditionally
' and clear the cached Items dictionary without any change notification. Empty is a lazily created
' shared instance holding Long.MinValue and an empty string. Key is the group ID itself as an
' Int64 rather than a formatted string.
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
<Serializable()> _
Public Class LoyaltySchemeExceptionCategoryDescription
	Inherits MxBusinessObject
	Implements Brinofen.BusinessObjects.IListObject

	'this will internally be used for items added to the collection
	'before ever being saved, not saved in the database.
	Private _key As System.Guid = System.Guid.NewGuid
	''' <summary>
	''' Starts as Unchanged; no constructor sets it, so copies also start Unchanged.
	''' </summary>
	Private _state As Brinofen.BusinessObjects.ListObjectState = Brinofen.BusinessObjects.ListObjectState.Unchanged
	Private _insertMethod As Brinofen.BusinessObjects.ItemInsertMethod = Nothing
	Private _updateMethod As Brinofen.BusinessObjects.ItemUpdateMethod = Nothing
	Private _deleteMethod As Brinofen.BusinessObjects.ItemDeleteMethod = Nothing

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemGroupID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemGroup As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As LoyaltySchemeExceptionCategoryDescription
	''' <summary>
	''' Cached view of the two fields returned by Items; Nothing means it must be rebuilt.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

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
	Public Overridable Property SalesItemGroupID() As Int64
		Get
			Return _salesItemGroupID
		End Get
		Set(ByVal value As Int64)
			' Any assignment, even of the same value, discards the cached Items dictionary and
			' raises no notification.
			_salesItemGroupID = value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property SalesItemGroup() As String
		Get
			Return _salesItemGroup
		End Get
		Set(ByVal value As String)
			_salesItemGroup = value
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
	Public Sub New(ByVal salesItemGroupID As Int64, ByVal salesItemGroup As String)
		' Fields are set directly; no cache exists yet to clear.
		_salesItemGroupID = salesItemGroupID
		_salesItemGroup = salesItemGroup
	End Sub
#End Region

#Region " Data Reader "
	''' <summary>
	''' Initializes the object from the values of the provided data reader.
	''' </summary> 
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_salesItemGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemGroupID", Long.MinValue)
		' The explicit Of String is needed because a bare Nothing argument carries no type to
		' infer from. The fallback here is Nothing, while the dictionary constructor and Empty use
		' String.Empty, so a defaulted description can be either Nothing or an empty string
		' depending on its source.
		_salesItemGroup = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesItemGroup", Nothing)
		' With the default True the reader is closed after one row; pass False to keep reading
		' further rows.
		If closeAfterRead Then reader.Close()
	End Sub
#End Region

#Region " Dictionary "
	''' <summary>
	''' Initializes the object from the values of the provided dictionary.
	''' </summary> 
	Public Sub New(ByVal dictionary As IDictionary)
		_salesItemGroupID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemGroupID", Long.MinValue)
		' This fallback is String.Empty, unlike the reader constructor's Nothing.
		_salesItemGroup = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemGroup", String.Empty)
	End Sub
#End Region

#Region " Clone "
	Public Sub New(ByVal source As LoyaltySchemeExceptionCategoryDescription)
		' Copies through the setters; the string is assigned by reference, as with any String.
		SalesItemGroupID = source.SalesItemGroupID
		Me.SalesItemGroup = source.SalesItemGroup
	End Sub
#End Region

#Region " ItemArray "
	'''<summary>
	''' Returns a hashtable of the items contained by the object 
	''' </summary> 
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Rebuilt only on the first read or after a setter cleared it; the same dictionary
			' object is returned otherwise.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("SalesItemGroupID", _salesItemGroupID)
				_items.Add("SalesItemGroup", _salesItemGroup)
			End If
			Return _items
		End Get
	End Property
#End Region

#Region " Empty "
	''' <summary>
	''' Intializes the object to empty values.
	''' </summary> 
	Public Shared ReadOnly Property Empty() As LoyaltySchemeExceptionCategoryDescription
		Get
			' Created once and shared; every caller gets this instance, so changing its properties
			' changes Empty for all later callers.
			If _empty Is Nothing Then
				Dim emptyInstance As New LoyaltySchemeExceptionCategoryDescription()
				With emptyInstance
					.SalesItemGroupID = Long.MinValue
					.SalesItemGroup = String.Empty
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
		' A new collection per call; a name GetProperty cannot find adds Nothing, so these strings
		' must match the property names.
		Dim propertyList As New RENVATEC.Utilities.PropertyInfoCollection
		With GetType(LoyaltySchemeExceptionCategoryDescription)
			propertyList.Add(.GetProperty("SalesItemGroupID"))
			propertyList.Add(.GetProperty("SalesItemGroup"))
		End With
		Return propertyList
	End Function
	''' <summary>
	''' Returns the same list as PropertyInformation.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function
#End Region
#Region " Primary Key "
	''' <summary>
	''' The Primary Key for this object
	''' </summary> 
	Public ReadOnly Property Key() As Int64
		Get

			' Returns the ID unformatted, so this Key is an Int64 and Empty's Key is
			' Long.MinValue.
			Return SalesItemGroupID
		End Get
	End Property
#End Region
End Class
