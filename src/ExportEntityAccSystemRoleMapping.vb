' Represents one role-to-account mapping for an export entity and accounting system, with eight
' properties whose changes are reported through EntityBase. ExportEntityAccSystemRoleMappingList
' builds these from an IDataReader one row at a time, copies them with the copy constructor, and
' passes ReaderPropertyInformation to MxBusinessObjectDataReader for data binding. Setters raise
' OnPropertyChanged and discard the lazily built Items dictionary, while constructors fill fields
' directly. Long.MinValue serves as the unset ID value, both as the reader and dictionary fallback
' and in the shared Empty instance.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization

<Serializable()> _
Public Class ExportEntityAccSystemRoleMapping
   Inherits EntityBase

#Region " Properties "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _exportEntityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accSystemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _roleID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _roleName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountNameAdditional As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountNumberAdditional As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As ExportEntityAccSystemRoleMapping

	''' <summary>
	''' Cache behind Items; Nothing until first read and again after any setter records a real
	''' change.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	Public Overridable Property ExportEntityID() As Long
		Get
			Return _exportEntityID
		End Get
		Set(ByVal nextValue As Long)
			' Numeric setters compare by value, so repeating the current ID raises no event and
			' keeps the cache.
			If Not _exportEntityID = nextValue Then
				_exportEntityID = nextValue
				_items = Nothing
				OnPropertyChanged("ExportEntityID")
			End If
		End Set
	End Property

	Public Overridable Property AccSystemID() As Long
		Get
			Return _accSystemID
		End Get
		Set(ByVal nextValue As Long)
			If Not _accSystemID = nextValue Then
				_accSystemID = nextValue
				_items = Nothing
				OnPropertyChanged("AccSystemID")
			End If
		End Set
	End Property

	Public Overridable Property RoleID() As Long
		Get
			Return _roleID
		End Get
		Set(ByVal nextValue As Long)
			If Not _roleID = nextValue Then
				_roleID = nextValue
				_items = Nothing
				OnPropertyChanged("RoleID")
			End If
		End Set
	End Property

	Public Overridable Property RoleName() As String
		Get
			Return _roleName
		End Get
		Set(ByVal nextValue As String)
			' A change is detected in three cases: Nothing to a value, a value to a different
			' value, or a value to Nothing. Because the first clause short-circuits the OrElse,
			' Equals is only called when _roleName is not Nothing. Assigning "Admin" over "Admin"
			' is a no-op, while "admin" over "Admin" raises "RoleName", since the comparison is
			' case-sensitive.
			If (_roleName Is Nothing AndAlso nextValue IsNot Nothing) OrElse (nextValue IsNot Nothing AndAlso Not _roleName.Equals(nextValue)) OrElse (nextValue Is Nothing AndAlso _roleName IsNot Nothing) Then
				_roleName = nextValue
				_items = Nothing
				OnPropertyChanged("RoleName")
			End If
		End Set
	End Property

	Public Overridable Property AccountName() As String
		Get
			Return _accountName
		End Get
		Set(ByVal nextValue As String)
			' Same null-safe three-way comparison as RoleName.
			If (_accountName Is Nothing AndAlso nextValue IsNot Nothing) OrElse (nextValue IsNot Nothing AndAlso Not _accountName.Equals(nextValue)) OrElse (nextValue Is Nothing AndAlso _accountName IsNot Nothing) Then
				_accountName = nextValue
				_items = Nothing
				OnPropertyChanged("AccountName")
			End If
		End Set
	End Property

	Public Overridable Property AccountNumber() As String
		Get
			Return _accountNumber
		End Get
		Set(ByVal nextValue As String)
			If (_accountNumber Is Nothing AndAlso nextValue IsNot Nothing) OrElse (nextValue IsNot Nothing AndAlso Not _accountNumber.Equals(nextValue)) OrElse (nextValue Is Nothing AndAlso _accountNumber IsNot Nothing) Then
				_accountNumber = nextValue
				_items = Nothing
				OnPropertyChanged("AccountNumber")
			End If
		End Set
	End Property

	Public Overridable Property AccountNameAdditional() As String
		Get
			Return _accountNameAdditional
		End Get
		Set(ByVal nextValue As String)
			If (_accountNameAdditional Is Nothing AndAlso nextValue IsNot Nothing) OrElse (nextValue IsNot Nothing AndAlso Not _accountNameAdditional.Equals(nextValue)) OrElse (nextValue Is Nothing AndAlso _accountNameAdditional IsNot Nothing) Then
				_accountNameAdditional = nextValue
				_items = Nothing
				OnPropertyChanged("AccountNameAdditional")
			End If
		End Set
	End Property

	Public Overridable Property AccountNumberAdditional() As String
		Get
			Return _accountNumberAdditional
		End Get
		Set(ByVal nextValue As String)
			If (_accountNumberAdditional Is Nothing AndAlso nextValue IsNot Nothing) OrElse (nextValue IsNot Nothing AndAlso Not _accountNumberAdditional.Equals(nextValue)) OrElse (nextValue Is Nothing AndAlso _accountNumberAdditional IsNot Nothing) Then
				_accountNumberAdditional = nextValue
				_items = Nothing
				OnPropertyChanged("AccountNumberAdditional")
			End If
		End Set
	End Property

#End Region

#Region " Construction "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Parameter order differs from the ownership mapping: name comes before number here, matching
	''' this class's field order.
	''' </summary>
	Public Sub New(ByVal exportEntityID As Long, ByVal accSystemID As Long, ByVal roleID As Long, ByVal roleName As String, ByVal accountName As String, ByVal accountNumber As String, ByVal accountNameAdditional As String, ByVal accountNumberAdditional As String)
		_exportEntityID = exportEntityID
		_accSystemID = accSystemID
		_roleID = roleID
		_roleName = roleName
		_accountName = accountName
		_accountNumber = accountNumber
		_accountNameAdditional = accountNameAdditional
		_accountNumberAdditional = accountNumberAdditional
	End Sub

	''' <summary>
	''' Closes the reader once the current row is read; the list class instead uses the two-argument
	''' form with False so it can keep calling Read.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Each field is looked up by column name with MinValue as the numeric fallback, so a
		' missing RoleID comes back as Long.MinValue rather than 0.
		_exportEntityID = DataHelper.TryGetValueFromReader(reader, "ExportEntityID", Long.MinValue)
		_accSystemID = DataHelper.TryGetValueFromReader(reader, "AccSystemID", Long.MinValue)
		_roleID = DataHelper.TryGetValueFromReader(reader, "RoleID", Long.MinValue)
		' String fallbacks are Nothing here but String.Empty in the dictionary constructor.
		_roleName = DataHelper.TryGetValueFromReader(reader, "RoleName", CType(Nothing, String))
		_accountName = DataHelper.TryGetValueFromReader(reader, "AccountName", CType(Nothing, String))
		_accountNumber = DataHelper.TryGetValueFromReader(reader, "AccountNumber", CType(Nothing, String))
		_accountNameAdditional = DataHelper.TryGetValueFromReader(reader, "AccountNameAdditional", CType(Nothing, String))
		_accountNumberAdditional = DataHelper.TryGetValueFromReader(reader, "AccountNumberAdditional", CType(Nothing, String))

		' Skipped when the list class drives the loop, because it still needs the reader for the
		' following rows and closes it itself.
		If closeAfterRead Then reader.Close()
	End Sub

	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_exportEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "ExportEntityID", Long.MinValue)
		_accSystemID = DataHelper.TryGetValueFromDictionary(dictionary, "AccSystemID", Long.MinValue)
		_roleID = DataHelper.TryGetValueFromDictionary(dictionary, "RoleID", Long.MinValue)
		_roleName = DataHelper.TryGetValueFromDictionary(dictionary, "RoleName", String.Empty)
		_accountName = DataHelper.TryGetValueFromDictionary(dictionary, "AccountName", String.Empty)
		_accountNumber = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumber", String.Empty)
		_accountNameAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNameAdditional", String.Empty)
		_accountNumberAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumberAdditional", String.Empty)
	End Sub

	''' <summary>
	''' Copies go through the setters, so the new object raises OnPropertyChanged for each value
	''' that differs from its defaults. String fields share the source's references, and since
	''' strings are immutable, later changes on either object leave the other untouched.
	''' </summary>
	Public Sub New(ByVal source As ExportEntityAccSystemRoleMapping)
		ExportEntityID = source.ExportEntityID
		AccSystemID = source.AccSystemID
		RoleID = source.RoleID
		RoleName = source.RoleName
		AccountName = source.AccountName
		AccountNumber = source.AccountNumber
		AccountNameAdditional = source.AccountNameAdditional
		AccountNumberAdditional = source.AccountNumberAdditional
	End Sub

#End Region

#Region " EntityObject "

	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Rebuilt from the current field values whenever a setter has cleared _items; between
			' changes every read returns the same dictionary instance.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("ExportEntityID", _exportEntityID)
				_items.Add("AccSystemID", _accSystemID)
				_items.Add("RoleID", _roleID)
				_items.Add("RoleName", _roleName)
				_items.Add("AccountName", _accountName)
				_items.Add("AccountNumber", _accountNumber)
				_items.Add("AccountNameAdditional", _accountNameAdditional)
				_items.Add("AccountNumberAdditional", _accountNumberAdditional)
			End If

			Return _items
		End Get
	End Property

	Public Shared ReadOnly Property Empty() As ExportEntityAccSystemRoleMapping
		Get
			If _empty Is Nothing Then
				' Built on first access and then returned to all later callers.
				_empty = New ExportEntityAccSystemRoleMapping()
				' Every assignment differs from the constructor defaults (0 and Nothing), so each
				' one raises OnPropertyChanged on the shared instance.
				With _empty
					.ExportEntityID = Long.MinValue
					.AccSystemID = Long.MinValue
					.RoleID = Long.MinValue
					.RoleName = String.Empty
					.AccountName = String.Empty
					.AccountNumber = String.Empty
					.AccountNameAdditional = String.Empty
					.AccountNumberAdditional = String.Empty
				End With
			End If

			Return _empty
		End Get
	End Property

	''' <summary>
	''' Property lookups are by name and follow the same order as Items; a renamed property needs
	''' its string updated here, or Type.GetProperty yields Nothing for it.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim propertyInformationList As PropertyInfoCollection = New PropertyInfoCollection()
		Dim type As Type = GetType(ExportEntityAccSystemRoleMapping)

		propertyInformationList.Add(type.GetProperty("ExportEntityID"))
		propertyInformationList.Add(type.GetProperty("AccSystemID"))
		propertyInformationList.Add(type.GetProperty("RoleID"))
		propertyInformationList.Add(type.GetProperty("RoleName"))
		propertyInformationList.Add(type.GetProperty("AccountName"))
		propertyInformationList.Add(type.GetProperty("AccountNumber"))
		propertyInformationList.Add(type.GetProperty("AccountNameAdditional"))
		propertyInformationList.Add(type.GetProperty("AccountNumberAdditional"))

		Return propertyInformationList
	End Function

	''' <summary>
	''' This is the list passed to MxBusinessObjectDataReader by the list class's CreateReader, so
	''' it controls which columns data-bound controls see.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region

End Class
