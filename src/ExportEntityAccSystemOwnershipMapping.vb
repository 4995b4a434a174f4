' Holds one ownership-to-account mapping for an export entity and accounting system, as a
' change-notifying entity derived from EntityBase. Values enter through constructors (explicit
' arguments, an IDataReader row or an IDictionary), which write fields directly, or through the
' property setters. Only the setters raise OnPropertyChanged and drop the cached Items dictionary,
' which is rebuilt from the fields on its next read. Numeric IDs use MinValue as their unset
' marker, the same values the shared Empty instance carries, and PropertyInformation exposes the
' same eight properties in the same order as Items.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization

<Serializable()> _
Public Class ExportEntityAccSystemOwnershipMapping
   Inherits EntityBase

#Region " Properties "

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _exportEntityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accSystemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityOwnershipID As Short
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _ownership As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountNumberAdditional As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _accountNameAdditional As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As ExportEntityAccSystemOwnershipMapping

	''' <summary>
	''' Lazily built name-to-value snapshot returned by Items; Nothing means not yet built or stale,
	''' and a setter resets it only when its value really changes.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	Public Overridable Property ExportEntityID() As Long
		Get
			Return _exportEntityID
		End Get
		Set(ByVal nextValue As Long)
			' Equal values skip the block, so assigning the current value neither raises
			' OnPropertyChanged nor discards the cached Items.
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

	Public Overridable Property EntityOwnershipID() As Short
		Get
			Return _entityOwnershipID
		End Get
		Set(ByVal nextValue As Short)
			If Not _entityOwnershipID = nextValue Then
				_entityOwnershipID = nextValue
				_items = Nothing
				OnPropertyChanged("EntityOwnershipID")
			End If
		End Set
	End Property

	Public Overridable Property Ownership() As String
		Get
			Return _ownership
		End Get
		Set(ByVal nextValue As String)
			' The three clauses cover Nothing to a value, a value to a different value, and a
			' value to Nothing. When _ownership is Nothing and nextValue is not, the first clause
			' is already true, so OrElse never reaches _ownership.Equals, which would throw on
			' Nothing. String.Equals is ordinal and case-sensitive here, so "abc" to "ABC" counts
			' as a change.
			If (_ownership Is Nothing AndAlso nextValue IsNot Nothing) OrElse (nextValue IsNot Nothing AndAlso Not _ownership.Equals(nextValue)) OrElse (nextValue Is Nothing AndAlso _ownership IsNot Nothing) Then
				_ownership = nextValue
				_items = Nothing
				OnPropertyChanged("Ownership")
			End If
		End Set
	End Property

	Public Overridable Property AccountNumber() As String
		Get
			Return _accountNumber
		End Get
		Set(ByVal nextValue As String)
			' Same null-guarded comparison as Ownership; assigning Nothing over Nothing matches no
			' clause and does nothing.
			If (_accountNumber Is Nothing AndAlso nextValue IsNot Nothing) OrElse (nextValue IsNot Nothing AndAlso Not _accountNumber.Equals(nextValue)) OrElse (nextValue Is Nothing AndAlso _accountNumber IsNot Nothing) Then
				_accountNumber = nextValue
				_items = Nothing
				OnPropertyChanged("AccountNumber")
			End If
		End Set
	End Property

	Public Overridable Property AccountName() As String
		Get
			Return _accountName
		End Get
		Set(ByVal nextValue As String)
			If (_accountName Is Nothing AndAlso nextValue IsNot Nothing) OrElse (nextValue IsNot Nothing AndAlso Not _accountName.Equals(nextValue)) OrElse (nextValue Is Nothing AndAlso _accountName IsNot Nothing) Then
				_accountName = nextValue
				_items = Nothing
				OnPropertyChanged("AccountName")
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

#End Region

#Region " Construction "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Writes fields without the setters, so no change events fire during construction; _items is
	''' still Nothing, so nothing needs invalidating.
	''' </summary>
	Public Sub New(ByVal exportEntityID As Long, ByVal accSystemID As Long, ByVal entityOwnershipID As Short, ByVal ownership As String, ByVal accountNumber As String, ByVal accountName As String, ByVal accountNumberAdditional As String, ByVal accountNameAdditional As String)
		_exportEntityID = exportEntityID
		_accSystemID = accSystemID
		_entityOwnershipID = entityOwnershipID
		_ownership = ownership
		_accountNumber = accountNumber
		_accountName = accountName
		_accountNumberAdditional = accountNumberAdditional
		_accountNameAdditional = accountNameAdditional
	End Sub

	''' <summary>
	''' Closes the reader after taking the current row; use the two-argument overload when more rows
	''' must still be read.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Numeric fallbacks are MinValue (Int16.MinValue, -32768, for the Short ownership ID), the
		' unset marker also used by Empty, so a stored MinValue looks the same as an unset value.
		_exportEntityID = DataHelper.TryGetValueFromReader(reader, "ExportEntityID", Long.MinValue)
		_accSystemID = DataHelper.TryGetValueFromReader(reader, "AccSystemID", Long.MinValue)
		_entityOwnershipID = DataHelper.TryGetValueFromReader(reader, "EntityOwnershipID", Int16.MinValue)
		' The string fallback passed here is Nothing, while the dictionary constructor passes
		' String.Empty, so the two sources can give different string values for the same absent
		' field.
		_ownership = DataHelper.TryGetValueFromReader(reader, "Ownership", CType(Nothing, String))
		_accountNumber = DataHelper.TryGetValueFromReader(reader, "AccountNumber", CType(Nothing, String))
		_accountName = DataHelper.TryGetValueFromReader(reader, "AccountName", CType(Nothing, String))
		_accountNumberAdditional = DataHelper.TryGetValueFromReader(reader, "AccountNumberAdditional", CType(Nothing, String))
		_accountNameAdditional = DataHelper.TryGetValueFromReader(reader, "AccountNameAdditional", CType(Nothing, String))

		' Closing comes after all eight fields are taken; with closeAfterRead False the caller
		' keeps the reader and its position.
		If closeAfterRead Then reader.Close()
	End Sub

	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_exportEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "ExportEntityID", Long.MinValue)
		_accSystemID = DataHelper.TryGetValueFromDictionary(dictionary, "AccSystemID", Long.MinValue)
		_entityOwnershipID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityOwnershipID", Int16.MinValue)
		_ownership = DataHelper.TryGetValueFromDictionary(dictionary, "Ownership", String.Empty)
		_accountNumber = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumber", String.Empty)
		_accountName = DataHelper.TryGetValueFromDictionary(dictionary, "AccountName", String.Empty)
		_accountNumberAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumberAdditional", String.Empty)
		_accountNameAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNameAdditional", String.Empty)
	End Sub

	''' <summary>
	''' Copies through the public setters, so only values that differ from the new object's defaults
	''' raise OnPropertyChanged on the copy. For example, a source AccSystemID of 0 equals the
	''' default and raises nothing, while 5 raises "AccSystemID". A Nothing source throws
	''' NullReferenceException on the first read.
	''' </summary>
	Public Sub New(ByVal source As ExportEntityAccSystemOwnershipMapping)
		ExportEntityID = source.ExportEntityID
		AccSystemID = source.AccSystemID
		EntityOwnershipID = source.EntityOwnershipID
		Ownership = source.Ownership
		AccountNumber = source.AccountNumber
		AccountName = source.AccountName
		AccountNumberAdditional = source.AccountNumberAdditional
		AccountNameAdditional = source.AccountNameAdditional
	End Sub

#End Region

#Region " EntityObject "

	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built once from the fields and reused until a setter clears _items; keys are the
			' property names and follow the same order as PropertyInformation.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("ExportEntityID", _exportEntityID)
				_items.Add("AccSystemID", _accSystemID)
				_items.Add("EntityOwnershipID", _entityOwnershipID)
				_items.Add("Ownership", _ownership)
				_items.Add("AccountNumber", _accountNumber)
				_items.Add("AccountName", _accountName)
				_items.Add("AccountNumberAdditional", _accountNumberAdditional)
				_items.Add("AccountNameAdditional", _accountNameAdditional)
			End If

			Return _items
		End Get
	End Property

	Public Shared ReadOnly Property Empty() As ExportEntityAccSystemOwnershipMapping
		Get
			' Created on first access and shared by every caller. Each assignment below fires
			' OnPropertyChanged, because 0 differs from MinValue and Nothing differs from
			' String.Empty under the setters' checks.
			If _empty Is Nothing Then
				Dim emptyInstance As New ExportEntityAccSystemOwnershipMapping()
				With emptyInstance
					.ExportEntityID = Long.MinValue
					.AccSystemID = Long.MinValue
					.EntityOwnershipID = Int16.MinValue
					.Ownership = String.Empty
					.AccountNumber = String.Empty
					.AccountName = String.Empty
					.AccountNumberAdditional = String.Empty
					.AccountNameAdditional = String.Empty
				End With
				' The instance is stored in _empty only after all eight properties are set on the
				' local variable.
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on every call by looking each property up by name. Type.GetProperty
	''' returns Nothing for a name it cannot find, so these strings must match the property
	''' declarations exactly.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim propertyInformationList As PropertyInfoCollection = New PropertyInfoCollection()
		Dim type As Type = GetType(ExportEntityAccSystemOwnershipMapping)

		propertyInformationList.Add(type.GetProperty("ExportEntityID"))
		propertyInformationList.Add(type.GetProperty("AccSystemID"))
		propertyInformationList.Add(type.GetProperty("EntityOwnershipID"))
		propertyInformationList.Add(type.GetProperty("Ownership"))
		propertyInformationList.Add(type.GetProperty("AccountNumber"))
		propertyInformationList.Add(type.GetProperty("AccountName"))
		propertyInformationList.Add(type.GetProperty("AccountNumberAdditional"))
		propertyInformationList.Add(type.GetProperty("AccountNameAdditional"))

		Return propertyInformationList
	End Function

	''' <summary>
	''' Returns the same eight properties as PropertyInformation.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region

End Class
