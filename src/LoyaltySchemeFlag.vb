' Holds one loyalty scheme flag record: its id, scheme link, a global switch, a name and an active
' flag. It is filled from a data reader row, a dictionary, another instance or explicit values,
' and each setter clears the cached Items dictionary so the next read rebuilds it.
' LoyaltySchemeFlagCollection keys its items by Key and builds them from a reader with
' closeAfterRead set to False. It copies items through the copy constructor and hands
' ReaderPropertyInformation to MxBusinessObjectDataReader.
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
<Serializable()> _
Public Class LoyaltySchemeFlag
	Inherits MxBusinessObject
	Implements IListObject

#Region "  IListObject Properties  "
	''' <summary>
	''' Fresh Guid per instance, so flags produced by LoyaltySchemeFlagCollection.Copy get new
	''' InternalKey values.
	''' </summary>
	Private _key As Guid = Guid.NewGuid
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

#Region "Simple Properties"

	Private _newLoyaltySchemeFlagID As Long
	Private _newLoyaltySchemeID As Long
	Private _global As Boolean
	Private _flagName As String
	Private _active As Boolean

	Public Overridable Property NewLoyaltySchemeFlagID() As Long
		Get
			Return _newLoyaltySchemeFlagID
		End Get
		Set(ByVal Value As Long)
			_newLoyaltySchemeFlagID = Value
			' Clearing the snapshot here keeps Items in step with the fields, and any new property
			' needs the same line.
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

	''' <summary>
	''' Bracketed because Global is a Visual Basic keyword; the reader, dictionary and Items keys
	''' still use the plain string "Global".
	''' </summary>
	Public Overridable Property [Global]() As Boolean
		Get
			Return _global
		End Get
		Set(ByVal Value As Boolean)
			_global = Value
			_items = Nothing
		End Set
	End Property

	Public Overridable Property FlagName() As String
		Get
			Return _flagName
		End Get
		Set(ByVal Value As String)
			_flagName = Value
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

	Public Sub New( _
	  ByVal newLoyaltySchemeFlagID As Long, _
	  ByVal newLoyaltySchemeID As Long, _
	  ByVal [global] As Boolean, _
	  ByVal flagName As String, _
	  ByVal active As Boolean)

		_newLoyaltySchemeFlagID = newLoyaltySchemeFlagID
		_newLoyaltySchemeID = newLoyaltySchemeID
		_global = [global]
		_flagName = flagName
		_active = active
	End Sub

	''' <summary>
	''' Reads only the current row. The collection constructor calls Read for each row and passes
	''' False, so the shared reader stays open until its own loop ends.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

		_newLoyaltySchemeFlagID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeFlagID", Long.MinValue)
		_newLoyaltySchemeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeID", Long.MinValue)
		_global = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Global", False)
		' The fallback for FlagName is Nothing here, while the dictionary constructor and Empty
		' use String.Empty.
		_flagName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FlagName", Nothing)
		_active = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "Active", False)

		If (closeAfterRead) Then
			reader.Close()
		End If

	End Sub

	Public Sub New(ByVal dictionary As IDictionary)

		_newLoyaltySchemeFlagID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeFlagID", Long.MinValue)
		_newLoyaltySchemeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeID", Long.MinValue)
		_global = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Global", False)
		_flagName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FlagName", String.Empty)
		_active = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)

	End Sub

	''' <summary>
	''' Used by LoyaltySchemeFlagCollection.Copy. It copies the five values through the setters;
	''' State, InternalKey and the method delegates are not copied.
	''' </summary>
	Public Sub New(ByVal source As LoyaltySchemeFlag)
		NewLoyaltySchemeFlagID = source.NewLoyaltySchemeFlagID
		NewLoyaltySchemeID = source.NewLoyaltySchemeID
		[Global] = source.[Global]
		FlagName = source.FlagName
		Active = source.Active
	End Sub

#End Region

#Region "Item Dictionary"

	Private _items As Dictionary(Of String, Object)

	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then

				_items = New Dictionary(Of String, Object)

				_items.Add("NewLoyaltySchemeFlagID", _newLoyaltySchemeFlagID)
				_items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
				_items.Add("Global", _global)
				_items.Add("FlagName", _flagName)
				_items.Add("Active", _active)

			End If

			Return _items

		End Get
	End Property

#End Region

#Region "Static"

	Private Shared _empty As LoyaltySchemeFlag

	Public Shared ReadOnly Property Empty() As LoyaltySchemeFlag
		Get
			' Created once and kept in a shared field, so every call returns the same instance,
			' and changes made through its public setters are seen by all callers.
			If (_empty Is Nothing) Then
				Dim emptyInstance As New LoyaltySchemeFlag

				With emptyInstance
					.NewLoyaltySchemeFlagID = Long.MinValue
					.NewLoyaltySchemeID = Long.MinValue
					.[Global] = False
					.FlagName = String.Empty
					.Active = False
				End With
				_empty = emptyInstance

			End If

			Return _empty

		End Get
	End Property

	''' <summary>
	''' Builds a new list on each call in the same order as Items. The collection's CreateReader
	''' receives this list through ReaderPropertyInformation. A property renamed without updating
	''' its string here makes GetProperty add Nothing.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection

		Dim informationColl As New PropertyInfoCollection
		Dim objType As Type = GetType(LoyaltySchemeFlag)

		informationColl.Add(objType.GetProperty("NewLoyaltySchemeFlagID"))
		informationColl.Add(objType.GetProperty("NewLoyaltySchemeID"))
		informationColl.Add(objType.GetProperty("Global"))
		informationColl.Add(objType.GetProperty("FlagName"))
		informationColl.Add(objType.GetProperty("Active"))

		Return informationColl

	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return LoyaltySchemeFlag.PropertyInformation()
	End Function

#End Region

#Region "Key"

	''' <summary>
	''' LoyaltySchemeFlagCollection uses this as its dictionary key: Add throws ArgumentException
	''' for a second flag with the same id, and AddRange skips it. KeyedCollection does not re-key
	''' an item whose id changes after it was added.
	''' </summary>
	Public ReadOnly Property Key() As Long

		Get
			Return Me.NewLoyaltySchemeFlagID
		End Get

	End Property

#End Region

End Class
