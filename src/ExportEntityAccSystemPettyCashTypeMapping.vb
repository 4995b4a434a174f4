' Holds one row of a mapping from a petty cash type and optional sub type, per export entity and
' accounting system, to account names and numbers, with a sort order and a header flag. Instances
' are built from a data reader row, a dictionary, another instance, explicit values or the shared
' Empty instance. Every property setter stores only a changed value, clears the cached Items
' dictionary and raises OnPropertyChanged. As a result, Items is rebuilt from the fields the next
' time it is read. PropertyInformation reports the same thirteen properties, by reflection, in the
' same order that Items uses.
Imports RENVATEC.Utilities
Imports System.ComponentModel
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

''' <summary>
''' Marked serializable so instances can be passed through .NET serialization, while the XmlIgnore
''' on Items keeps the cached dictionary out of XML output.
''' </summary>
<System.Serializable()> _
Public Class ExportEntityAccSystemPettyCashTypeMapping
		Inherits EntityBase

#Region "Enum"

	''' <summary>
	''' Stored as Short, with values starting at 1, so zero is not a named member; each
	''' EnumDescription gives display text, for example SubType = 6 is shown as "Sub Type".
	''' </summary>
	Public Enum AccountText As Short
		<EnumDescription("Account Name")>
		AccountName = 1
		<EnumDescription("Account Number")>
		AccountNumber = 2
		<EnumDescription("Account Name Additional")>
		AccountNameAdditional = 3
		<EnumDescription("Account Number Additional")>
		AccountNumberAdditional = 4
		<EnumDescription("Name")>
		Name = 5
		<EnumDescription("Sub Type")>
		SubType = 6
	End Enum

#End Region

#Region "Properties"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _exportEntityID As Long
''' <summary>
''' The same setter pattern repeats for every property: compare, assign, drop the Items cache, then
''' notify, so anything bound to the entity sees only real changes.
''' </summary>
Public Overridable Property ExportEntityID() As Long
		Get
			Return _exportEntityID
		End Get
		Set(ByVal value As Long)
			' Boxing a Long never gives Nothing, so the three Nothing tests never match and the
			' Equals test alone decides; for example, setting 7 over 7 does nothing, while setting
			' 8 over 7 assigns, clears _items and raises the event.
			If (CObj(_exportEntityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _exportEntityID.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_exportEntityID) Is Nothing) Then
				_exportEntityID = value
				' Clearing the cache here is what keeps Items in step with the fields; a field
				' written without this line would leave Items showing the old value.
				_items = Nothing
				OnPropertyChanged("ExportEntityID")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _accSystemID As Long
Public Overridable Property AccSystemID() As Long
		Get
			Return _accSystemID
		End Get
		Set(ByVal value As Long)
			If (CObj(_accSystemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _accSystemID.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_accSystemID) Is Nothing) Then
				_accSystemID = value
				_items = Nothing
				OnPropertyChanged("AccSystemID")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _pettyCashTypeID As Integer
Public Overridable Property PettyCashTypeID() As Integer
		Get
			Return _pettyCashTypeID
		End Get
		Set(ByVal value As Integer)
			If (CObj(_pettyCashTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _pettyCashTypeID.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_pettyCashTypeID) Is Nothing) Then
				_pettyCashTypeID = value
				_items = Nothing
				OnPropertyChanged("PettyCashTypeID")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _pettyCashType As String
Public Overridable Property PettyCashType() As String
		Get
			Return _pettyCashType
		End Get
		Set(ByVal value As String)
			' The order of the tests matters: when the old string is Nothing, the first clause
			' decides before Equals is called on it. The comparison is ordinal and case-sensitive,
			' so "abc" replacing "ABC" counts as a change.
			If (_pettyCashType Is Nothing AndAlso Not value Is Nothing) OrElse _
				(Not value Is Nothing AndAlso Not _pettyCashType.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _pettyCashType Is Nothing) Then
				_pettyCashType = value
				_items = Nothing
				OnPropertyChanged("PettyCashType")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _pettyCashSubTypeID As Nullable(Of Integer)
Public Overridable Property PettyCashSubTypeID() As Nullable(Of Integer)
		Get
			Return _pettyCashSubTypeID
		End Get
		Set(ByVal value As Nullable(Of Integer))
			' Covers all four cases of the nullable field. Empty to 5 assigns through the first
			' clause. 5 to 5 compares Integer 5 with boxed 5 and skips. 5 to Nothing compares with
			' a boxed Nothing, which Equals rejects, so it assigns. Empty to Nothing matches
			' neither clause and raises no event.
			If (Not _pettyCashSubTypeID.HasValue AndAlso value.HasValue) _
				OrElse (_pettyCashSubTypeID.HasValue AndAlso Not _pettyCashSubTypeID.Value.Equals(CObj(value))) Then
				_pettyCashSubTypeID = value
				_items = Nothing
				OnPropertyChanged("PettyCashSubTypeID")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _pettyCashSubType As String
Public Overridable Property PettyCashSubType() As String
		Get
			Return _pettyCashSubType
		End Get
		Set(ByVal value As String)
			If (_pettyCashSubType Is Nothing AndAlso Not value Is Nothing) OrElse _
				(Not value Is Nothing AndAlso Not _pettyCashSubType.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _pettyCashSubType Is Nothing) Then
				_pettyCashSubType = value
				_items = Nothing
				OnPropertyChanged("PettyCashSubType")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _description As String
Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal value As String)
			If (_description Is Nothing AndAlso Not value Is Nothing) OrElse _
				(Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _description Is Nothing) Then
				_description = value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _accountName As String
Public Overridable Property AccountName() As String
		Get
			Return _accountName
		End Get
		Set(ByVal value As String)
			If (_accountName Is Nothing AndAlso Not value Is Nothing) OrElse _
				(Not value Is Nothing AndAlso Not _accountName.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _accountName Is Nothing) Then
				_accountName = value
				_items = Nothing
				OnPropertyChanged("AccountName")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _accountNumber As String
Public Overridable Property AccountNumber() As String
		Get
			Return _accountNumber
		End Get
		Set(ByVal value As String)
			If (_accountNumber Is Nothing AndAlso Not value Is Nothing) OrElse _
				(Not value Is Nothing AndAlso Not _accountNumber.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _accountNumber Is Nothing) Then
				_accountNumber = value
				_items = Nothing
				OnPropertyChanged("AccountNumber")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _accountNameAdditional As String
Public Overridable Property AccountNameAdditional() As String
		Get
			Return _accountNameAdditional
		End Get
		Set(ByVal value As String)
			If (_accountNameAdditional Is Nothing AndAlso Not value Is Nothing) OrElse _
				(Not value Is Nothing AndAlso Not _accountNameAdditional.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _accountNameAdditional Is Nothing) Then
				_accountNameAdditional = value
				_items = Nothing
				OnPropertyChanged("AccountNameAdditional")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _accountNumberAdditional As String
Public Overridable Property AccountNumberAdditional() As String
		Get
			Return _accountNumberAdditional
		End Get
		Set(ByVal value As String)
			If (_accountNumberAdditional Is Nothing AndAlso Not value Is Nothing) OrElse _
				(Not value Is Nothing AndAlso Not _accountNumberAdditional.Equals(value)) OrElse _
				(value Is Nothing AndAlso Not _accountNumberAdditional Is Nothing) Then
				_accountNumberAdditional = value
				_items = Nothing
				OnPropertyChanged("AccountNumberAdditional")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _sortOrder As Integer
Public Overridable Property SortOrder() As Integer
		Get
			Return _sortOrder
		End Get
		Set(ByVal value As Integer)
			If (CObj(_sortOrder) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _sortOrder.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing) Then
				_sortOrder = value
				_items = Nothing
				OnPropertyChanged("SortOrder")
			End If
		End Set
End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _isHeader As Boolean = False
Public Overridable Property IsHeader() As Boolean
		Get
			Return _isHeader
		End Get
		Set(ByVal value As Boolean)
			If (CObj(_isHeader) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
				(Not CObj(value) Is Nothing AndAlso Not _isHeader.Equals(value)) OrElse _
				(CObj(value) Is Nothing AndAlso Not CObj(_isHeader) Is Nothing) Then
				_isHeader = value
				_items = Nothing
				OnPropertyChanged("IsHeader")
			End If
		End Set
End Property

#End Region

#Region "Class Constructors"

	''' <summary>
	''' Leaves the numeric fields at 0, the strings and PettyCashSubTypeID at Nothing, and IsHeader
	''' at False; this differs from Empty, which uses MinValue and String.Empty.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Writes the fields directly, so no change events are raised and Items is built from these
	''' values on its first read.
	''' </summary>
	Public Sub New(ByVal exportEntityID As Long, ByVal accSystemID As Long, ByVal pettyCashTypeID As Integer, ByVal pettyCashType As String, ByVal pettyCashSubTypeID As Nullable(Of Integer), ByVal pettyCashSubType As String, ByVal description As String, ByVal accountName As String, ByVal accountNumber As String, ByVal accountNameAdditional As String, ByVal accountNumberAdditional As String, ByVal sortOrder As Integer, ByVal isHeader As Boolean)

		Me._exportEntityID = exportEntityID
		Me._accSystemID = accSystemID
		Me._pettyCashTypeID = pettyCashTypeID
		Me._pettyCashType = pettyCashType
		Me._pettyCashSubTypeID = pettyCashSubTypeID
		Me._pettyCashSubType = pettyCashSubType
		Me._description = description
		Me._accountName = accountName
		Me._accountNumber = accountNumber
		Me._accountNameAdditional = accountNameAdditional
		Me._accountNumberAdditional = accountNumberAdditional
		Me._sortOrder = sortOrder
		Me._isHeader = isHeader

	End Sub

	''' <summary>
	''' Closes the reader after the single row is read, so it suits a one-row query; when iterating
	''' many rows, use the overload that takes closeAfterRead False.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' The reader must already be positioned on a row. Each field is read by column name, with
	''' MinValue for the numeric fields, Nothing for the strings and the sub type id, and False for
	''' IsHeader given as the default argument.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		_exportEntityID = DataHelper.TryGetValueFromReader(reader, "ExportEntityID", Long.MinValue)
		_accSystemID = DataHelper.TryGetValueFromReader(reader, "AccSystemID", Long.MinValue)
		_pettyCashTypeID = DataHelper.TryGetValueFromReader(reader, "PettyCashTypeID", Integer.MinValue)
		' Unlike the dictionary constructor, string fields here get Nothing as their default
		' argument rather than String.Empty.
		_pettyCashType = DataHelper.TryGetValueFromReader(reader, "PettyCashType", DirectCast(Nothing, String))
		_pettyCashSubTypeID = DataHelper.TryGetValueFromReader(reader, "PettyCashSubTypeID", DirectCast(Nothing, Nullable(Of Integer)))
		_pettyCashSubType = DataHelper.TryGetValueFromReader(reader, "PettyCashSubType", DirectCast(Nothing, String))
		_description = DataHelper.TryGetValueFromReader(reader, "Description", DirectCast(Nothing, String))

		_accountName = DataHelper.TryGetValueFromReader(reader, "AccountName", DirectCast(Nothing, String))
		_accountNumber = DataHelper.TryGetValueFromReader(reader, "AccountNumber", DirectCast(Nothing, String))
		_accountNameAdditional = DataHelper.TryGetValueFromReader(reader, "AccountNameAdditional", DirectCast(Nothing, String))
		_accountNumberAdditional = DataHelper.TryGetValueFromReader(reader, "AccountNumberAdditional", DirectCast(Nothing, String))
		_sortOrder = DataHelper.TryGetValueFromReader(reader, "SortOrder", Integer.MinValue)
		_isHeader = DataHelper.TryGetValueFromReader(reader, "IsHeader", False)

		' Closing is done only after every column has been read, because a closed IDataReader
		' cannot supply values.
		If closeAfterRead Then reader.Close()

	End Sub

	''' <summary>
	''' Reads the same thirteen keys as the reader constructor, but passes String.Empty as the
	''' default for the string fields; the numeric and boolean defaults match the reader path.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)

		_exportEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "ExportEntityID", Long.MinValue)
		_accSystemID = DataHelper.TryGetValueFromDictionary(dictionary, "AccSystemID", Long.MinValue)
		_pettyCashTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "PettyCashTypeID", Integer.MinValue)
		_pettyCashType = DataHelper.TryGetValueFromDictionary(dictionary, "PettyCashType", String.Empty)
		_pettyCashSubTypeID = DataHelper.TryGetValueFromDictionary(dictionary, "PettyCashSubTypeID", DirectCast(Nothing, Nullable(Of Integer)))
		_pettyCashSubType = DataHelper.TryGetValueFromDictionary(dictionary, "PettyCashSubType", String.Empty)
		_description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)

		_accountName = DataHelper.TryGetValueFromDictionary(dictionary, "AccountName", String.Empty)
		_accountNumber = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumber", String.Empty)
		_accountNameAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNameAdditional", String.Empty)
		_accountNumberAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumberAdditional", String.Empty)
		_sortOrder = DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", Integer.MinValue)
		_isHeader = DataHelper.TryGetValueFromDictionary(dictionary, "IsHeader", False)

	End Sub

	''' <summary>
	''' Copies through the property setters rather than the fields, so each value that differs from
	''' a fresh instance's default raises OnPropertyChanged; for example, an ExportEntityID of 0
	''' raises nothing, while 12 raises one event.
	''' </summary>
	Public Sub New(ByVal source As ExportEntityAccSystemPettyCashTypeMapping)

		' Assumes source is not Nothing, since every member is read from it.
		With source
			Me.ExportEntityID = .ExportEntityID
			Me.AccSystemID = .AccSystemID
			Me.PettyCashTypeID = .PettyCashTypeID
			Me.PettyCashType = .PettyCashType
			Me.PettyCashSubTypeID = .PettyCashSubTypeID
			Me.PettyCashSubType = .PettyCashSubType
			Me.Description = .Description

			Me.AccountName = .AccountName
			Me.AccountNumber = .AccountNumber
			Me.AccountNameAdditional = .AccountNameAdditional
			Me.AccountNumberAdditional = .AccountNumberAdditional
			Me.SortOrder = .SortOrder
			Me.IsHeader = .IsHeader

		End With

	End Sub

#End Region

#Region "Public Methods"

	''' <summary>
	''' Lazily built name-to-value snapshot of the fields, reset to Nothing by every setter that
	''' changes a value.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
''' <summary>
''' Keys are the property names, and they are added in the same order that PropertyInformation lists
''' the properties.
''' </summary>
<Xml.Serialization.XmlIgnore()>
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Built only when absent, so repeated reads return the same dictionary object until a
			' setter clears it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)

				_items.Add("ExportEntityID", _exportEntityID)
				_items.Add("AccSystemID", _accSystemID)
				_items.Add("PettyCashTypeID", _pettyCashTypeID)
				_items.Add("PettyCashType", _pettyCashType)
				_items.Add("PettyCashSubTypeID", _pettyCashSubTypeID)
				_items.Add("PettyCashSubType", _pettyCashSubType)
				_items.Add("Description", _description)

				_items.Add("AccountName", _accountName)
				_items.Add("AccountNumber", _accountNumber)
				_items.Add("AccountNameAdditional", _accountNameAdditional)
				_items.Add("AccountNumberAdditional", _accountNumberAdditional)
				_items.Add("SortOrder", _sortOrder)
				_items.Add("IsHeader", _isHeader)

			End If
			Return _items
		End Get
	End Property


#End Region

#Region "PropertyInformation"
<DebuggerBrowsable(DebuggerBrowsableState.Never)>
Private Shared _empty As ExportEntityAccSystemPettyCashTypeMapping

	''' <summary>
	''' Created on first access and then shared, so every caller receives the same instance, and any
	''' change made through its setters is seen by all of them.
	''' </summary>
	Public Shared ReadOnly Property Empty() As ExportEntityAccSystemPettyCashTypeMapping
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New ExportEntityAccSystemPettyCashTypeMapping()
				With emptyInstance
					' Because these assignments go through the setters, the Long.MinValue written
					' over the default 0 raises change events on the new instance. The Nothing
					' written to PettyCashSubTypeID raises none, since that field is already
					' empty.
					.ExportEntityID = Long.MinValue
					.AccSystemID = Long.MinValue
					.PettyCashTypeID = Integer.MinValue
					.PettyCashType = String.Empty
					.PettyCashSubTypeID = Nothing
					.PettyCashSubType = String.Empty
					.Description = String.Empty

					.AccountName = String.Empty
					.AccountNumber = String.Empty
					.AccountNameAdditional = String.Empty
					.AccountNumberAdditional = String.Empty
					.SortOrder = Integer.MinValue
					.IsHeader = False
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on every call by reflection over the thirteen public properties; a
	''' property added to the class appears here only if a line is added for it.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

		Dim oPropertyInfo As New PropertyInfoCollection
		Dim oType As Type = GetType(ExportEntityAccSystemPettyCashTypeMapping)

		oPropertyInfo.Add(oType.GetProperty("ExportEntityID"))
		oPropertyInfo.Add(oType.GetProperty("AccSystemID"))
		oPropertyInfo.Add(oType.GetProperty("PettyCashTypeID"))
		oPropertyInfo.Add(oType.GetProperty("PettyCashType"))
		oPropertyInfo.Add(oType.GetProperty("PettyCashSubTypeID"))
		oPropertyInfo.Add(oType.GetProperty("PettyCashSubType"))
		oPropertyInfo.Add(oType.GetProperty("Description"))

		oPropertyInfo.Add(oType.GetProperty("AccountName"))
		oPropertyInfo.Add(oType.GetProperty("AccountNumber"))
		oPropertyInfo.Add(oType.GetProperty("AccountNameAdditional"))
		oPropertyInfo.Add(oType.GetProperty("AccountNumberAdditional"))
		oPropertyInfo.Add(oType.GetProperty("SortOrder"))
		oPropertyInfo.Add(oType.GetProperty("IsHeader"))

		Return oPropertyInfo
	End Function

	''' <summary>
	''' Returns the same collection as PropertyInformation, because the reader constructor reads
	''' columns named exactly like the properties.
	''' </summary>
	Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region

End Class
