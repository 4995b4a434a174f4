Imports Brinofen.Common.Exceptions
Imports System.Web
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Validation

''' <summary>
''' Links a group to a user by ID, carrying the user's full name and the group name with it.
''' Int64.MinValue marks an ID that was not loaded.
''' </summary>
<Serializable()> _
Public Class GroupUser
	Inherits EntityBase

#Region " Constructors "

	''' <summary>
	''' Creates a new, empty <see cref="GroupUser"/> instance.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Creates a new <see cref="GroupUser"/> instance loaded with the specified property values.
	''' </summary>
	''' <param name="groupUserID">Value of GroupUserID used to create the GroupUser.</param>
	''' <param name="groupID">Value of GroupID used to create the GroupUser.</param>
	''' <param name="userID">Value of UserID used to create the GroupUser.</param>
	Public Sub New(ByVal groupUserID As Int64, ByVal groupID As Int64, ByVal userID As Int64, ByVal userFullName As String, ByVal groupName As String)
		' Fields are set directly, so no change notification is raised while constructing.
		_groupUserID = groupUserID
		_groupID = groupID
		_userID = userID
		_userFullName = userFullName
		_groupName = groupName
	End Sub

	''' <summary>
	''' Creates a new <see cref="GroupUser"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the GroupUser.</param>
	Public Sub New(ByVal reader As IDataReader)
		' This overload closes the reader after one row, so lists pass closeAfterRead False
		' instead.
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Creates a new <see cref="GroupUser"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the GroupUser.</param>
	''' <param name="closeAfterRead">If True, the DataReader will be Closed after the read.</param>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads the current row only, so the caller positions the reader. Missing IDs load as
		' Int64.MinValue and missing names as Nothing.
		_groupUserID = DataHelper.TryGetValueFromReader(reader, "GroupUserID", Int64.MinValue)
		_groupID = DataHelper.TryGetValueFromReader(reader, "GroupID", Int64.MinValue)
		_userID = DataHelper.TryGetValueFromReader(reader, "UserID", Int64.MinValue)
		_userFullName = DataHelper.TryGetValueFromReader(reader, "UserFullName", CType(Nothing, String))
		_groupName = DataHelper.TryGetValueFromReader(reader, "GroupName", CType(Nothing, String))
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Creates a new <see cref="GroupUser"/> instance with the specified Dictionary.  Added as collections are considered readonly, and loaded from Dictionary instances.
	''' </summary>
	''' <param name="dictionary">Dictionary containing the data to load for the GroupUser.</param>
	Public Sub New(ByVal dictionary As Collections.IDictionary)
		' Missing names load as String.Empty here, not Nothing as from a reader, so a check
		' for Nothing gives different results by source.
		_groupUserID = DataHelper.TryGetValueFromDictionary(dictionary, "GroupUserID", Int64.MinValue)
		_groupID = DataHelper.TryGetValueFromDictionary(dictionary, "GroupID", Int64.MinValue)
		_userID = DataHelper.TryGetValueFromDictionary(dictionary, "UserID", Int64.MinValue)
		_userFullName = DataHelper.TryGetValueFromDictionary(dictionary, "UserFullName", String.Empty)
		_groupName = DataHelper.TryGetValueFromDictionary(dictionary, "GroupName", String.Empty)
	End Sub

#End Region

#Region " Properties "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _groupUserID As Int64

	Public Overridable Property GroupUserID() As Int64
		Get
			Return _groupUserID
		End Get
		Set(ByVal value As Int64)

			' A boxed Int64 is never Nothing, so only Equals decides. Assigning the current
			' value raises no notification and keeps the cached Items.
			If CObj(_groupUserID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _groupUserID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_groupUserID) Is Nothing) Then
				_groupUserID = value
				' Clears the cached Items so the next read reflects the change.
				_items = Nothing
				OnPropertyChanged("GroupUserID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _groupID As Int64

	Public Overridable Property GroupID() As Int64
		Get
			Return _groupID
		End Get
		Set(ByVal value As Int64)

			If CObj(_groupID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _groupID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_groupID) Is Nothing) Then
				_groupID = value
				_items = Nothing
				OnPropertyChanged("GroupID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _userID As Int64

	Public Overridable Property UserID() As Int64
		Get
			Return _userID
		End Get
		Set(ByVal value As Int64)

			If CObj(_userID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _userID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_userID) Is Nothing) Then
				_userID = value
				_items = Nothing
				OnPropertyChanged("UserID")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _userFullName As String

	Public Overridable Property UserFullName() As String
		Get
			Return _userFullName
		End Get
		Set(ByVal value As String)

			' The comparison is ordinal and case-sensitive. Nothing to String.Empty also
			' counts as a change.
			If _userFullName Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _userFullName.Equals(value) OrElse value Is Nothing AndAlso Not _userFullName Is Nothing) Then
				_userFullName = value
				_items = Nothing
				OnPropertyChanged("UserFullName")
			End If
		End Set
	End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _groupName As String

	Public Overridable Property GroupName() As String
		Get
			Return _groupName
		End Get
		Set(ByVal value As String)

			If _groupName Is Nothing AndAlso Not value Is Nothing OrElse _
				(Not value Is Nothing AndAlso Not _groupName.Equals(value) OrElse value Is Nothing AndAlso Not _groupName Is Nothing) Then
				_groupName = value
				_items = Nothing
				OnPropertyChanged("GroupName")
			End If
		End Set
	End Property
#End Region

#Region " Methods "

#End Region

#Region " Child Classes "

#End Region

#Region " Public Interface "

	Private _items As Generic.Dictionary(Of String, Object)

	<Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
		Get
			' Keys match the property names. The dictionary is built once and kept until a
			' setter clears it, and one already handed out keeps its old values.
			If _items Is Nothing Then
				_items = New Generic.Dictionary(Of String, Object)
				_items.Add("GroupUserID", _groupUserID)
				_items.Add("GroupID", _groupID)
				_items.Add("UserID", _userID)
				_items.Add("UserFullName", _userFullName)
				_items.Add("GroupName", _groupName)
			End If
			Return _items
		End Get
	End Property

	''' <summary>
	''' Shared by all callers with public setters, so altering it alters every later Empty. Its
	''' IDs match the loader fallback, Int64.MinValue.
	''' </summary>
	Public Shared ReadOnly Property Empty() As GroupUser
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New GroupUser
				With emptyInstance
					.GroupUserID = Int64.MinValue
					.GroupID = Int64.MinValue
					.UserID = Int64.MinValue
					.UserFullName = String.Empty
					.GroupName = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As GroupUser

#End Region

#Region "Readonly Property Information"

	''' <summary>
	''' Returns a newly populated <see cref="PropertyInfoCollection"/> containing
	''' the <see cref="PropertyInfo"/> objects for every property in the 
	''' <see cref="GroupUser"/>.
	''' </summary>
	''' <returns></returns>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim pic As New PropertyInfoCollection
		Dim t As Type = GetType(GroupUser)
		' Looked up by name, so renaming a property without updating this string adds Nothing
		' to the collection.
		pic.Add(t.GetProperty("GroupUserID"))
		pic.Add(t.GetProperty("GroupID"))
		pic.Add(t.GetProperty("UserID"))
		pic.Add(t.GetProperty("UserFullName"))
		pic.Add(t.GetProperty("GroupName"))
		Return pic
	End Function

	''' <summary>
	''' Returns a newly populated <see cref="PropertyInfoCollection"/> containing
	''' the <see cref="PropertyInfo"/> objects for every Not Nullable property in the 
	''' <see cref="GroupUser"/>.
	''' </summary>
	''' <returns></returns>
	''' <remarks>For a Reader, it is not necessary to load every column in a table;
	''' it is only necessary to load the property information for the columns
	''' which MUST be present according to table definition.</remarks>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		' Returns all five properties, so each counts as a required reader column.
		Return PropertyInformation()
	End Function

#End Region

End Class
