' Holds one row of cash-variance export data: entity and company, country, brand, cost-center and
' state codes, the register-errors and cash-clearing GL account names and numbers, a transaction
' date and a Double variance amount. An instance is filled from the current row of an IDataReader,
' from an IDictionary, from another instance or from explicit values, and
' AccountExportCashVarianceList turns a whole reader into instances. Items exposes the fields as a
' name-keyed dictionary that is cached and discarded by every property setter, so the next read
' rebuilds it. Empty returns one shared instance whose fields hold sentinel values.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
<Global.System.Serializable()> _
 Public Class AccountExportCashVariance
	Inherits MxBusinessObject
	Private _entityID As Long
	Private _eCompanyNumber As String
	Private _eCountryCode As String
	Private _eBrandID As String
	Private _eCostCenter As String
	Private _eStateCode As String
	Private _glRegisterErrorsAccountName As String
	Private _glRegisterErrorsAccountNumber As String
	Private _glCashClearingAccountName As String
	Private _glCashClearingAccountNumber As String
	Private _transactionDate As Date
	Private _cashVariance As Double
	''' <summary>
	''' Shared sentinel instance, created the first time Empty is read and then returned to every
	''' later caller.
	''' </summary>
	Private Shared _empty As AccountExportCashVariance
	''' <summary>
	''' Cache behind Items, where Nothing means it must be rebuilt from the fields. Constructors
	''' write fields directly and leave it Nothing, so no cache exists until Items is first read.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' Each setter clears _items after storing the value, so a later read of Items reflects the
	''' change. A property added to this class needs the same reset and its own entry in Items.
	''' </summary>
	Public Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(value As Long)
			_entityID = value
			_items = Nothing
		End Set
	End Property
	Public Property eCompanyNumber() As String
		Get
			Return _eCompanyNumber
		End Get
		Set(value As String)
			_eCompanyNumber = value
			_items = Nothing
		End Set
	End Property
	Public Property eCountryCode() As String
		Get
			Return _eCountryCode
		End Get
		Set(value As String)
			_eCountryCode = value
			_items = Nothing
		End Set
	End Property
	Public Property eBrandID() As String
		Get
			Return _eBrandID
		End Get
		Set(value As String)
			_eBrandID = value
			_items = Nothing
		End Set
	End Property
	Public Property eCostCenter() As String
		Get
			Return _eCostCenter
		End Get
		Set(value As String)
			_eCostCenter = value
			_items = Nothing
		End Set
	End Property
	Public Property eStateCode() As String
		Get
			Return _eStateCode
		End Get
		Set(value As String)
			_eStateCode = value
			_items = Nothing
		End Set
	End Property
	Public Property glRegisterErrorsAccountName() As String
		Get
			Return _glRegisterErrorsAccountName
		End Get
		Set(value As String)
			_glRegisterErrorsAccountName = value
			_items = Nothing
		End Set
	End Property
	Public Property glRegisterErrorsAccountNumber() As String
		Get
			Return _glRegisterErrorsAccountNumber
		End Get
		Set(value As String)
			_glRegisterErrorsAccountNumber = value
			_items = Nothing
		End Set
	End Property
	Public Property glCashClearingAccountName() As String
		Get
			Return _glCashClearingAccountName
		End Get
		Set(value As String)
			_glCashClearingAccountName = value
			_items = Nothing
		End Set
	End Property
	Public Property glCashClearingAccountNumber() As String
		Get
			Return _glCashClearingAccountNumber
		End Get
		Set(value As String)
			_glCashClearingAccountNumber = value
			_items = Nothing
		End Set
	End Property
	Public Property TransactionDate() As Date
		Get
			Return _transactionDate
		End Get
		Set(value As Date)
			_transactionDate = value
			_items = Nothing
		End Set
	End Property
	Public Property CashVariance() As Double
		Get
			Return _cashVariance
		End Get
		Set(value As Double)
			_cashVariance = value
			_items = Nothing
		End Set
	End Property
	''' <summary>
	''' Leaves every field at its language default (0, Nothing, the minimum Date, 0.0), not at the
	''' sentinels Empty assigns. Empty calls it and then sets each property.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' Stores the twelve values as given, with no checks. Writing the fields directly is enough
	''' because _items is still Nothing.
	''' </summary>
	Public Sub New(entityID As Long, eCompanyNumber As String, eCountryCode As String, eBrandID As String, eCostCenter As String, eStateCode As String, glRegisterErrorsAccountName As String, glRegisterErrorsAccountNumber As String, _
 glCashClearingAccountName As String, glCashClearingAccountNumber As String, transactionDate As Date, cashVariance As Double)
		_entityID = entityID
		_eCompanyNumber = eCompanyNumber
		_eCountryCode = eCountryCode
		_eBrandID = eBrandID
		_eCostCenter = eCostCenter
		_eStateCode = eStateCode
		_glRegisterErrorsAccountName = glRegisterErrorsAccountName
		_glRegisterErrorsAccountNumber = glRegisterErrorsAccountNumber
		_glCashClearingAccountName = glCashClearingAccountName
		_glCashClearingAccountNumber = glCashClearingAccountNumber
		_transactionDate = transactionDate
		_cashVariance = cashVariance
	End Sub
	''' <summary>
	''' Reads the row the reader is already positioned on, so the caller must have called Read
	''' first. The column names used here are the same keys Items uses. With closeAfterRead left
	''' True, the reader is closed afterwards, which suits a single-row result but not a loop.
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		_entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		' Strings get Nothing as their default argument here, while the dictionary constructor and
		' Empty use String.Empty, so the source decides which of the two a string field can end up
		' holding.
		_eCompanyNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCompanyNumber", Nothing)
		_eCountryCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCountryCode", Nothing)
		_eBrandID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eBrandID", Nothing)
		_eCostCenter = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCostCenter", Nothing)
		_eStateCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eStateCode", Nothing)
		_glRegisterErrorsAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glRegisterErrorsAccountName", Nothing)
		_glRegisterErrorsAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glRegisterErrorsAccountNumber", Nothing)
		_glCashClearingAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glCashClearingAccountName", Nothing)
		_glCashClearingAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glCashClearingAccountNumber", Nothing)
		' The Date and Double defaults here, MxConstants.DATETIME_NULL and Double.MinValue, are
		' the same sentinels Empty assigns.
		_transactionDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
		_cashVariance = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "CashVariance", Double.MinValue)
		' AccountExportCashVarianceList passes False here, so the reader stays open for its next
		' Read call.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
	''' <summary>
	''' Looks up keys named like the reader columns. Its defaults match Empty field for field,
	''' including String.Empty for every string.
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		_entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		_eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCompanyNumber", String.Empty)
		_eCountryCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCountryCode", String.Empty)
		_eBrandID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eBrandID", String.Empty)
		_eCostCenter = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCostCenter", String.Empty)
		_eStateCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eStateCode", String.Empty)
		_glRegisterErrorsAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glRegisterErrorsAccountName", String.Empty)
		_glRegisterErrorsAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glRegisterErrorsAccountNumber", String.Empty)
		_glCashClearingAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glCashClearingAccountName", String.Empty)
		_glCashClearingAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glCashClearingAccountNumber", String.Empty)
		_transactionDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
		_cashVariance = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "CashVariance", Double.MinValue)
	End Sub
	''' <summary>
	''' Copies through the property setters rather than the fields, so each assignment also clears
	''' _items. A Nothing source throws a NullReferenceException on the first line. Strings end up
	''' shared, which is harmless because .NET strings are immutable.
	''' </summary>
	Public Sub New(source As AccountExportCashVariance)
		EntityID = source.EntityID
		eCompanyNumber = source.eCompanyNumber
		eCountryCode = source.eCountryCode
		eBrandID = source.eBrandID
		eCostCenter = source.eCostCenter
		eStateCode = source.eStateCode
		glRegisterErrorsAccountName = source.glRegisterErrorsAccountName
		glRegisterErrorsAccountNumber = source.glRegisterErrorsAccountNumber
		glCashClearingAccountName = source.glCashClearingAccountName
		glCashClearingAccountNumber = source.glCashClearingAccountNumber
		TransactionDate = source.TransactionDate
		CashVariance = source.CashVariance
	End Sub
	''' <summary>
	''' XmlIgnore keeps XmlSerializer away from this property, because it cannot serialize
	''' dictionary types. The same values still reach XML through the public properties.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built on the first read after construction or after any setter ran, then returned as
			' the same object until the next setter call. Keys match the column names, so for
			' example Items("CashVariance") holds the boxed Double.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("EntityID", _entityID)
				_items.Add("eCompanyNumber", _eCompanyNumber)
				_items.Add("eCountryCode", _eCountryCode)
				_items.Add("eBrandID", _eBrandID)
				_items.Add("eCostCenter", _eCostCenter)
				_items.Add("eStateCode", _eStateCode)
				_items.Add("glRegisterErrorsAccountName", _glRegisterErrorsAccountName)
				_items.Add("glRegisterErrorsAccountNumber", _glRegisterErrorsAccountNumber)
				_items.Add("glCashClearingAccountName", _glCashClearingAccountName)
				_items.Add("glCashClearingAccountNumber", _glCashClearingAccountNumber)
				_items.Add("TransactionDate", _transactionDate)
				_items.Add("CashVariance", _cashVariance)
			End If
			Return _items
		End Get
	End Property
	''' <summary>
	''' Returns one shared instance holding the sentinels Long.MinValue, String.Empty,
	''' MxConstants.DATETIME_NULL and Double.MinValue.
	''' </summary>
	Public Shared ReadOnly Property Empty() As AccountExportCashVariance
		Get
			' Built on the first call and stored in _empty, so later calls go straight to the
			' Return.
			If _empty Is Nothing Then
				Dim emptyInstance As New AccountExportCashVariance()
				With emptyInstance
					.EntityID = Long.MinValue
					.eCompanyNumber = String.Empty
					.eCountryCode = String.Empty
					.eBrandID = String.Empty
					.eCostCenter = String.Empty
					.eStateCode = String.Empty
					.glRegisterErrorsAccountName = String.Empty
					.glRegisterErrorsAccountNumber = String.Empty
					.glCashClearingAccountName = String.Empty
					.glCashClearingAccountNumber = String.Empty
					.TransactionDate = MxConstants.DATETIME_NULL
					.CashVariance = Double.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
End Class
''' <summary>
''' Collection of cash-variance rows that can be filled from a reader in one pass.
''' </summary>
<Global.System.Serializable()> _
 Public Class AccountExportCashVarianceList
	Inherits List(Of AccountExportCashVariance)
	Public Sub New()
	End Sub
	''' <summary>
	''' Reads forward until Read returns False and adds one object per row. An empty result set
	''' gives an empty list.
	''' </summary>
	Public Sub New(reader As IDataReader)
		While reader.Read()
			' False keeps the per-row constructor from closing the reader mid-loop. Otherwise the
			' next Read call would run on a closed reader.
			Add(New AccountExportCashVariance(reader, False))
		End While
		' Closes the reader once all rows are consumed, unless it is already closed.
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub
	''' <summary>
	''' ToArray copies the items, and the array widens to MxBusinessObject because the element class
	''' inherits it. The returned list is separate, so adding or removing entries there leaves this
	''' list unchanged, while the row objects themselves are shared.
	''' </summary>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(ToArray())
	End Function
End Class
