' Holds one row of debtor-clearing export data: entity and customer-information IDs, a transaction
' date, three Decimal amounts (Sales_Incl_GST_EXCL, Sales_Excl_GST_EXCL, Voucher), the company,
' country, brand, cost-center and state codes, and the GL debtor-clearing and debtor account names
' and numbers. Instances come from the current row of an IDataReader, from an IDictionary, from
' another instance or from fifteen explicit values. AccountExportDebtorClearingList turns a whole
' reader into a list of them. Items offers the fields as a dictionary keyed by column name, which
' is cached and discarded by every setter. Empty hands out a single shared instance of sentinel
' values.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
<Global.System.Serializable()> _
 Public Class AccountExportDebtorClearing
	Inherits MxBusinessObject
	Private _entityID As Long
	Private _transactionDate As Date
	Private _customerInformationID As Long
	Private _sales_Incl_GST_EXCL As Decimal
	Private _sales_Excl_GST_EXCL As Decimal
	Private _voucher As Decimal
	Private _eCompanyNumber As String
	Private _eCountryCode As String
	Private _eBrandID As String
	Private _eCostCenter As String
	Private _eStateCode As String
	Private _glDebtorClearingAccountName As String
	Private _glDebtorClearingAccountNumber As String
	Private _debtorAccountName As String
	Private _debtorAccountNumber As String
	''' <summary>
	''' Lazily created sentinel that every caller of Empty shares.
	''' </summary>
	Private Shared _empty As AccountExportDebtorClearing
	''' <summary>
	''' Dictionary form of the fields, cached by Items. Nothing marks it as needing a rebuild.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' All fifteen setters follow one pattern: store the value, then drop _items so that Items
	''' cannot return stale values.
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
	''' <summary>
	''' The property, reader column, dictionary key and Items key are all spelled transactionDate
	''' with a lower-case t here, unlike the cash-variance class. The string appears in the reader,
	''' dictionary and Items code, so a rename must touch all three.
	''' </summary>
	Public Property transactionDate() As Date
		Get
			Return _transactionDate
		End Get
		Set(value As Date)
			_transactionDate = value
			_items = Nothing
		End Set
	End Property
	Public Property CustomerInformationID() As Long
		Get
			Return _customerInformationID
		End Get
		Set(value As Long)
			_customerInformationID = value
			_items = Nothing
		End Set
	End Property
	''' <summary>
	''' The three money fields are Decimal rather than Double as in the cash-variance row, so they
	''' hold exact decimal digits.
	''' </summary>
	Public Property Sales_Incl_GST_EXCL() As Decimal
		Get
			Return _sales_Incl_GST_EXCL
		End Get
		Set(value As Decimal)
			_sales_Incl_GST_EXCL = value
			_items = Nothing
		End Set
	End Property
	Public Property Sales_Excl_GST_EXCL() As Decimal
		Get
			Return _sales_Excl_GST_EXCL
		End Get
		Set(value As Decimal)
			_sales_Excl_GST_EXCL = value
			_items = Nothing
		End Set
	End Property
	Public Property Voucher() As Decimal
		Get
			Return _voucher
		End Get
		Set(value As Decimal)
			_voucher = value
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
	Public Property glDebtorClearingAccountName() As String
		Get
			Return _glDebtorClearingAccountName
		End Get
		Set(value As String)
			_glDebtorClearingAccountName = value
			_items = Nothing
		End Set
	End Property
	Public Property glDebtorClearingAccountNumber() As String
		Get
			Return _glDebtorClearingAccountNumber
		End Get
		Set(value As String)
			_glDebtorClearingAccountNumber = value
			_items = Nothing
		End Set
	End Property
	Public Property debtorAccountName() As String
		Get
			Return _debtorAccountName
		End Get
		Set(value As String)
			_debtorAccountName = value
			_items = Nothing
		End Set
	End Property
	Public Property debtorAccountNumber() As String
		Get
			Return _debtorAccountNumber
		End Get
		Set(value As String)
			_debtorAccountNumber = value
			_items = Nothing
		End Set
	End Property
	''' <summary>
	''' Fields stay at their language defaults here (0, 0D, Nothing, the minimum Date), which are
	''' not the sentinels Empty assigns.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' Assigns all fifteen values straight to the fields in parameter order, without checks. _items
	''' is still Nothing, so no reset is needed.
	''' </summary>
	Public Sub New(entityID As Long, transactionDate As Date, customerInformationID As Long, sales_Incl_GST_EXCL As Decimal, sales_Excl_GST_EXCL As Decimal, voucher As Decimal, eCompanyNumber As String, eCountryCode As String, _
 eBrandID As String, eCostCenter As String, eStateCode As String, glDebtorClearingAccountName As String, glDebtorClearingAccountNumber As String, debtorAccountName As String, debtorAccountNumber As String)
		_entityID = entityID
		_transactionDate = transactionDate
		_customerInformationID = customerInformationID
		_sales_Incl_GST_EXCL = sales_Incl_GST_EXCL
		_sales_Excl_GST_EXCL = sales_Excl_GST_EXCL
		_voucher = voucher
		_eCompanyNumber = eCompanyNumber
		_eCountryCode = eCountryCode
		_eBrandID = eBrandID
		_eCostCenter = eCostCenter
		_eStateCode = eStateCode
		_glDebtorClearingAccountName = glDebtorClearingAccountName
		_glDebtorClearingAccountNumber = glDebtorClearingAccountNumber
		_debtorAccountName = debtorAccountName
		_debtorAccountNumber = debtorAccountNumber
	End Sub
	''' <summary>
	''' Maps one reader row onto the fields, so the caller must have called Read before this.
	''' closeAfterRead defaults to True, so a bare New(reader) closes the reader after that single
	''' row.
	''' </summary>
	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		_entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		_transactionDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "transactionDate", MxConstants.DATETIME_NULL)
		_customerInformationID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "CustomerInformationID", Long.MinValue)
		' Amounts default to Decimal.MinValue rather than zero. A sum that includes that sentinel
		' is swamped by it or overflows.
		_sales_Incl_GST_EXCL = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Sales_Incl_GST_EXCL", Decimal.MinValue)
		_sales_Excl_GST_EXCL = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Sales_Excl_GST_EXCL", Decimal.MinValue)
		_voucher = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Voucher", Decimal.MinValue)
		' Strings default to Nothing for the reader, while the dictionary constructor and Empty
		' use String.Empty, so the source decides which of the two a string field can hold.
		_eCompanyNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCompanyNumber", Nothing)
		_eCountryCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCountryCode", Nothing)
		_eBrandID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eBrandID", Nothing)
		_eCostCenter = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCostCenter", Nothing)
		_eStateCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eStateCode", Nothing)
		_glDebtorClearingAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glDebtorClearingAccountName", Nothing)
		_glDebtorClearingAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glDebtorClearingAccountNumber", Nothing)
		_debtorAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "debtorAccountName", Nothing)
		_debtorAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "debtorAccountNumber", Nothing)
		' The list class passes False here, so the reader survives for its next Read.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
	''' <summary>
	''' Reads the same key names as the reader constructor. Every default here equals the value
	''' Empty assigns, with String.Empty for all string fields.
	''' </summary>
	Public Sub New(dictionary As IDictionary)
		_entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		_transactionDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "transactionDate", MxConstants.DATETIME_NULL)
		_customerInformationID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "CustomerInformationID", Long.MinValue)
		_sales_Incl_GST_EXCL = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Incl_GST_EXCL", Decimal.MinValue)
		_sales_Excl_GST_EXCL = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Excl_GST_EXCL", Decimal.MinValue)
		_voucher = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Voucher", Decimal.MinValue)
		_eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCompanyNumber", String.Empty)
		_eCountryCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCountryCode", String.Empty)
		_eBrandID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eBrandID", String.Empty)
		_eCostCenter = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCostCenter", String.Empty)
		_eStateCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eStateCode", String.Empty)
		_glDebtorClearingAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glDebtorClearingAccountName", String.Empty)
		_glDebtorClearingAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glDebtorClearingAccountNumber", String.Empty)
		_debtorAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "debtorAccountName", String.Empty)
		_debtorAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "debtorAccountNumber", String.Empty)
	End Sub
	''' <summary>
	''' Copies through the property setters, each of which also clears _items. A Nothing source
	''' raises a NullReferenceException on the first line. Strings are shared, which is harmless
	''' since they are immutable, and Decimal and Date values are copied by value.
	''' </summary>
	Public Sub New(source As AccountExportDebtorClearing)
		EntityID = source.EntityID
		transactionDate = source.transactionDate
		CustomerInformationID = source.CustomerInformationID
		Sales_Incl_GST_EXCL = source.Sales_Incl_GST_EXCL
		Sales_Excl_GST_EXCL = source.Sales_Excl_GST_EXCL
		Voucher = source.Voucher
		eCompanyNumber = source.eCompanyNumber
		eCountryCode = source.eCountryCode
		eBrandID = source.eBrandID
		eCostCenter = source.eCostCenter
		eStateCode = source.eStateCode
		glDebtorClearingAccountName = source.glDebtorClearingAccountName
		glDebtorClearingAccountNumber = source.glDebtorClearingAccountNumber
		debtorAccountName = source.debtorAccountName
		debtorAccountNumber = source.debtorAccountNumber
	End Sub
	''' <summary>
	''' Hidden from XmlSerializer, which does not support dictionary types. The same data is
	''' serialized through the individual properties.
	''' </summary>
	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Filled on the first read after construction or after a setter call, then reused. For
			' example, after Voucher is set to 12.5 the next read builds a fresh dictionary whose
			' "Voucher" entry is 12.5D.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("EntityID", _entityID)
				_items.Add("transactionDate", _transactionDate)
				_items.Add("CustomerInformationID", _customerInformationID)
				_items.Add("Sales_Incl_GST_EXCL", _sales_Incl_GST_EXCL)
				_items.Add("Sales_Excl_GST_EXCL", _sales_Excl_GST_EXCL)
				_items.Add("Voucher", _voucher)
				_items.Add("eCompanyNumber", _eCompanyNumber)
				_items.Add("eCountryCode", _eCountryCode)
				_items.Add("eBrandID", _eBrandID)
				_items.Add("eCostCenter", _eCostCenter)
				_items.Add("eStateCode", _eStateCode)
				_items.Add("glDebtorClearingAccountName", _glDebtorClearingAccountName)
				_items.Add("glDebtorClearingAccountNumber", _glDebtorClearingAccountNumber)
				_items.Add("debtorAccountName", _debtorAccountName)
				_items.Add("debtorAccountNumber", _debtorAccountNumber)
			End If
			Return _items
		End Get
	End Property
	''' <summary>
	''' Single shared instance filled with sentinels: Long.MinValue for the IDs,
	''' MxConstants.DATETIME_NULL for the date, Decimal.MinValue for the amounts and String.Empty
	''' for the text.
	''' </summary>
	Public Shared ReadOnly Property Empty() As AccountExportDebtorClearing
		Get
			' Created once on first access, and every later access returns that same object.
			If _empty Is Nothing Then
				Dim emptyInstance As New AccountExportDebtorClearing()
				With emptyInstance
					.EntityID = Long.MinValue
					.transactionDate = MxConstants.DATETIME_NULL
					.CustomerInformationID = Long.MinValue
					.Sales_Incl_GST_EXCL = Decimal.MinValue
					.Sales_Excl_GST_EXCL = Decimal.MinValue
					.Voucher = Decimal.MinValue
					.eCompanyNumber = String.Empty
					.eCountryCode = String.Empty
					.eBrandID = String.Empty
					.eCostCenter = String.Empty
					.eStateCode = String.Empty
					.glDebtorClearingAccountName = String.Empty
					.glDebtorClearingAccountNumber = String.Empty
					.debtorAccountName = String.Empty
					.debtorAccountNumber = String.Empty
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
End Class
''' <summary>
''' Typed list of debtor-clearing rows with a reader constructor that works in one pass.
''' </summary>
<Global.System.Serializable()> _
 Public Class AccountExportDebtorClearingList
	Inherits List(Of AccountExportDebtorClearing)
	Public Sub New()
	End Sub
	''' <summary>
	''' Advances the reader row by row until Read returns False, adding one object each time. No
	''' rows gives an empty list.
	''' </summary>
	Public Sub New(reader As IDataReader)
		While reader.Read()
			' Passing False stops each row object from closing the shared reader, which would
			' break the next Read.
			Add(New AccountExportDebtorClearing(reader, False))
		End While
		' After the loop the reader is closed here; the IsClosed check skips a reader that is
		' already closed.
		If Not reader.IsClosed Then
			reader.Close()
		End If
	End Sub
	''' <summary>
	''' Copies the items into a new list typed as the MxBusinessObject base. The list is new, but
	''' the row objects are the same instances.
	''' </summary>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(ToArray())
	End Function
End Class
