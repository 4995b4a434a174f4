''' <summary>
''' Holds one petty-cash reconciliation record as a flat set of typed fields, filled from a data
''' reader row, a dictionary, another instance or an explicit argument list. Every property setter
''' discards the cached name-to-value dictionary behind Items, so the next read of Items rebuilds it
''' from the current fields. The constructors that write fields directly rely on that cache starting
''' out as Nothing. For numeric, date and Boolean fields, the reader and dictionary constructors use
''' the same fallbacks as the shared Empty instance: MinValue, DATETIME_NULL and False. String
''' fields fall back to Nothing from a reader, but to String.Empty from a dictionary or in Empty.
''' PropertyInformation returns reflection data for the same properties in the same order as the
''' Items keys.
''' </summary>
<Serializable()> _
Public Class BankingPettyCashRecon
	Inherits MxBusinessObject
#Region "Base Class Members"
	#Region "Class Properties"
	''' <summary>
	''' Hides the backing field from debugger variable windows so only the property shows; every
	''' backing field below carries the same attribute.
	''' </summary>
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _bankingPettyCashReconID As Long
	''' <summary>
	''' Record identifier; like every setter in this class, assigning it clears _items even when the
	''' new value equals the old one.
	''' </summary>
	Public Overridable Property BankingPettyCashReconID() As Long
		Get
			Return _bankingPettyCashReconID
		End Get
		Set(ByVal Value As Long)
			_bankingPettyCashReconID = Value
			' Dropping the whole cache rather than patching one entry keeps Items correct without
			' the setter knowing its key; the dictionary is rebuilt on the next Items read.
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _entityID As Long
	''' <summary>
	''' After EntityID = 5 the cache is cleared, so a later Items("EntityID") returns 5 rather than
	''' the value captured in an earlier snapshot.
	''' </summary>
	Public Overridable Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(ByVal Value As Long)
			_entityID = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _bankingCloseID As Long
	''' <summary>
	''' Long identifiers fall back to Long.MinValue when loaded, the same value Empty holds, so
	''' comparing with Empty.BankingCloseID tells an unloaded value apart from a real one.
	''' </summary>
	Public Overridable Property BankingCloseID() As Long
		Get
			Return _bankingCloseID
		End Get
		Set(ByVal Value As Long)
			_bankingCloseID = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _transactionPettyCashID As Long
	''' <summary>
	''' Stored as given; this class does not look up or check the record this identifier refers to.
	''' </summary>
	Public Overridable Property TransactionPettyCashID() As Long
		Get
			Return _transactionPettyCashID
		End Get
		Set(ByVal Value As Long)
			_transactionPettyCashID = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _transactionDate As Date
	''' <summary>
	''' DATETIME_NULL is the fallback on load and in Empty, but an instance made with New() still
	''' holds the Date default until this is assigned.
	''' </summary>
	Public Overridable Property TransactionDate() As Date
		Get
			Return _transactionDate
		End Get
		Set(ByVal Value As Date)
			_transactionDate = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _batchNo As String
	''' <summary>
	''' String properties can hold Nothing after a reader load but String.Empty after a dictionary
	''' load or in Empty, so a test for a missing value has to accept both.
	''' </summary>
	Public Overridable Property BatchNo() As String
		Get
			Return _batchNo
		End Get
		Set(ByVal Value As String)
			_batchNo = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _gLAccountNumber As String
	Public Overridable Property GLAccountNumber() As String
		Get
			Return _gLAccountNumber
		End Get
		Set(ByVal Value As String)
			_gLAccountNumber = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _invoiceNumber As String
	Public Overridable Property InvoiceNumber() As String
		Get
			Return _invoiceNumber
		End Get
		Set(ByVal Value As String)
			_invoiceNumber = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _registerId As Integer
	''' <summary>
	''' Unlike the Long identifiers, this is an Integer and falls back to Integer.MinValue.
	''' </summary>
	Public Overridable Property RegisterId() As Integer
		Get
			Return _registerId
		End Get
		Set(ByVal Value As Integer)
			_registerId = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _clerkIDName As String
	Public Overridable Property ClerkIDName() As String
		Get
			Return _clerkIDName
		End Get
		Set(ByVal Value As String)
			_clerkIDName = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _comment As String
	Public Overridable Property Comment() As String
		Get
			Return _comment
		End Get
		Set(ByVal Value As String)
			_comment = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _reconGLAccountNumber As String
	''' <summary>
	''' The Recon-prefixed properties are stored separately from GLAccountNumber, InvoiceNumber,
	''' RegisterId, ClerkIDName and Comment; nothing in this class copies or compares one group
	''' against the other.
	''' </summary>
	Public Overridable Property ReconGLAccountNumber() As String
		Get
			Return _reconGLAccountNumber
		End Get
		Set(ByVal Value As String)
			_reconGLAccountNumber = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _reconInvoiceNumber As String
	Public Overridable Property ReconInvoiceNumber() As String
		Get
			Return _reconInvoiceNumber
		End Get
		Set(ByVal Value As String)
			_reconInvoiceNumber = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _reconRegisterId As Integer
	Public Overridable Property ReconRegisterId() As Integer
		Get
			Return _reconRegisterId
		End Get
		Set(ByVal Value As Integer)
			_reconRegisterId = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _reconClerkIDName As String
	Public Overridable Property ReconClerkIDName() As String
		Get
			Return _reconClerkIDName
		End Get
		Set(ByVal Value As String)
			_reconClerkIDName = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _reconComments As String
	Public Overridable Property ReconComments() As String
		Get
			Return _reconComments
		End Get
		Set(ByVal Value As String)
			_reconComments = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _taxable As Boolean
	''' <summary>
	''' The False fallback means a missing value cannot be told apart from an explicit False once
	''' loaded.
	''' </summary>
	Public Overridable Property Taxable() As Boolean
		Get
			Return _taxable
		End Get
		Set(ByVal Value As Boolean)
			_taxable = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _amountDeposit As Decimal
	''' <summary>
	''' Decimal fallback is Decimal.MinValue, so summing an unset amount can throw
	''' OverflowException; for example, Decimal.MinValue - 1 overflows. Callers should check for the
	''' marker before doing arithmetic.
	''' </summary>
	Public Overridable Property AmountDeposit() As Decimal
		Get
			Return _amountDeposit
		End Get
		Set(ByVal Value As Decimal)
			_amountDeposit = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _gST As Decimal
	''' <summary>
	''' Stored next to AmountDeposit; nothing here derives it from Taxable, so Taxable = False does
	''' not force GST to zero.
	''' </summary>
	Public Overridable Property GST() As Decimal
		Get
			Return _gST
		End Get
		Set(ByVal Value As Decimal)
			_gST = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _collected As Boolean
	''' <summary>
	''' Independent of AmountCollected; changing Collected neither fills nor clears the collected
	''' amount.
	''' </summary>
	Public Overridable Property Collected() As Boolean
		Get
			Return _collected
		End Get
		Set(ByVal Value As Boolean)
			_collected = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _amountCollected As Decimal
	Public Overridable Property AmountCollected() As Decimal
		Get
			Return _amountCollected
		End Get
		Set(ByVal Value As Decimal)
			_amountCollected = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _gSTCollected As Decimal
	Public Overridable Property GSTCollected() As Decimal
		Get
			Return _gSTCollected
		End Get
		Set(ByVal Value As Decimal)
			_gSTCollected = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _variance As Decimal
	''' <summary>
	''' Stored as supplied rather than computed from AmountDeposit and AmountCollected. A caller who
	''' changes either amount must also set Variance if it should stay consistent, and the same
	''' holds for GSTVariance.
	''' </summary>
	Public Overridable Property Variance() As Decimal
		Get
			Return _variance
		End Get
		Set(ByVal Value As Decimal)
			_variance = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _gSTVariance As Decimal
	Public Overridable Property GSTVariance() As Decimal
		Get
			Return _gSTVariance
		End Get
		Set(ByVal Value As Decimal)
			_gSTVariance = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _hOConfirmedByUserID As Long
	Public Overridable Property HOConfirmedByUserID() As Long
		Get
			Return _hOConfirmedByUserID
		End Get
		Set(ByVal Value As Long)
			_hOConfirmedByUserID = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _weeklyAmountDepositTotal As Decimal
	''' <summary>
	''' The weekly totals are per-record values carried as loaded; this class never sums them across
	''' records.
	''' </summary>
	Public Overridable Property WeeklyAmountDepositTotal() As Decimal
		Get
			Return _weeklyAmountDepositTotal
		End Get
		Set(ByVal Value As Decimal)
			_weeklyAmountDepositTotal = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _weeklyGSTTotal As Decimal
	Public Overridable Property WeeklyGSTTotal() As Decimal
		Get
			Return _weeklyGSTTotal
		End Get
		Set(ByVal Value As Decimal)
			_weeklyGSTTotal = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _weeklyAmountCollectedTotal As Decimal
	Public Overridable Property WeeklyAmountCollectedTotal() As Decimal
		Get
			Return _weeklyAmountCollectedTotal
		End Get
		Set(ByVal Value As Decimal)
			_weeklyAmountCollectedTotal = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _weeklyGSTCollectedTotal As Decimal
	Public Overridable Property WeeklyGSTCollectedTotal() As Decimal
		Get
			Return _weeklyGSTCollectedTotal
		End Get
		Set(ByVal Value As Decimal)
			_weeklyGSTCollectedTotal = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _weeklyVarianceTotal As Decimal
	Public Overridable Property WeeklyVarianceTotal() As Decimal
		Get
			Return _weeklyVarianceTotal
		End Get
		Set(ByVal Value As Decimal)
			_weeklyVarianceTotal = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _weeklyGSTVarianceTotal As Decimal
	Public Overridable Property WeeklyGSTVarianceTotal() As Decimal
		Get
			Return _weeklyGSTVarianceTotal
		End Get
		Set(ByVal Value As Decimal)
			_weeklyGSTVarianceTotal = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _updateAuthorise As Boolean = False
	Public Overridable Property UpdateAuthorise() As Boolean
		Get
			Return _updateAuthorise
		End Get
		Set(ByVal Value As Boolean)
			_updateAuthorise = Value
			_items = Nothing
		End Set
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private _numberOfChildren As Integer
	''' <summary>
	''' A stored count with fallback Integer.MinValue; nothing in this class derives it from any
	''' collection.
	''' </summary>
	Public Overridable Property NumberOfChildren() As Integer
		Get
			Return _numberOfChildren
		End Get
		Set(ByVal Value As Integer)
			_numberOfChildren = Value
			_items = Nothing
		End Set
	End Property
	#End Region
	#Region "Constructors"
	''' <summary>
	''' Leaves every field at its .NET default (0, Nothing, False, the minimum Date), which differs
	''' from the MinValue markers in Empty, so a fresh instance does not match Empty field for
	''' field.
	''' </summary>
	Public Sub New()
	End Sub
	''' <summary>
	''' Writes the backing fields directly, so no setter runs; _items is still Nothing here, so the
	''' first Items read reflects these arguments. The parameter order follows the property order
	''' used by Items and PropertyInformation.
	''' </summary>
	Public Sub New(ByVal bankingPettyCashReconID As Long,ByVal entityID As Long,ByVal bankingCloseID As Long,ByVal transactionPettyCashID As Long,ByVal transactionDate As Date,ByVal batchNo As String,ByVal gLAccountNumber As String,ByVal invoiceNumber As String,ByVal registerId As Integer,ByVal clerkIDName As String,ByVal comment As String,ByVal reconGLAccountNumber As String,ByVal reconInvoiceNumber As String,ByVal reconRegisterId As Integer,ByVal reconClerkIDName As String,ByVal reconComments As String,ByVal taxable As Boolean,ByVal amountDeposit As Decimal,ByVal gST As Decimal,ByVal collected As Boolean,ByVal amountCollected As Decimal,ByVal gSTCollected As Decimal,ByVal variance As Decimal,ByVal gSTVariance As Decimal,ByVal hOConfirmedByUserID As Long,ByVal weeklyAmountDepositTotal As Decimal,ByVal weeklyGSTTotal As Decimal,ByVal weeklyAmountCollectedTotal As Decimal,ByVal weeklyGSTCollectedTotal As Decimal,ByVal weeklyVarianceTotal As Decimal,ByVal weeklyGSTVarianceTotal As Decimal,ByVal updateAuthorise As Boolean,ByVal numberOfChildren As Integer)
		_bankingPettyCashReconID = bankingPettyCashReconID
		_entityID = entityID
		_bankingCloseID = bankingCloseID
		_transactionPettyCashID = transactionPettyCashID
		_transactionDate = transactionDate
		_batchNo = batchNo
		_gLAccountNumber = gLAccountNumber
		_invoiceNumber = invoiceNumber
		_registerId = registerId
		_clerkIDName = clerkIDName
		_comment = comment
		_reconGLAccountNumber = reconGLAccountNumber
		_reconInvoiceNumber = reconInvoiceNumber
		_reconRegisterId = reconRegisterId
		_reconClerkIDName = reconClerkIDName
		_reconComments = reconComments
		_taxable = taxable
		_amountDeposit = amountDeposit
		_gST = gST
		_collected = collected
		_amountCollected = amountCollected
		_gSTCollected = gSTCollected
		_variance = variance
		_gSTVariance = gSTVariance
		_hOConfirmedByUserID = hOConfirmedByUserID
		_weeklyAmountDepositTotal = weeklyAmountDepositTotal
		_weeklyGSTTotal = weeklyGSTTotal
		_weeklyAmountCollectedTotal = weeklyAmountCollectedTotal
		_weeklyGSTCollectedTotal = weeklyGSTCollectedTotal
		_weeklyVarianceTotal = weeklyVarianceTotal
		_weeklyGSTVarianceTotal = weeklyGSTVarianceTotal
		_updateAuthorise = updateAuthorise
		_numberOfChildren = numberOfChildren
	End Sub
	''' <summary>
	''' Reads the current record of reader; this constructor never calls Read, so the caller must
	''' already have moved to a row. Each column is looked up by its property name, and the third
	''' argument is the fallback handed to the helper.
	''' </summary>
	Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		_bankingPettyCashReconID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "BankingPettyCashReconID", Long.MinValue)
		_entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
		_bankingCloseID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "BankingCloseID", Long.MinValue)
		_transactionPettyCashID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TransactionPettyCashID", Long.MinValue)
		' The fallback here is DATETIME_NULL rather than the Date default, matching Empty.
		_transactionDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		' String fallback is Nothing here, unlike the dictionary constructor and Empty, which use
		' String.Empty.
		_batchNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "BatchNo", CStr(Nothing))
		_gLAccountNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "GLAccountNumber", CStr(Nothing))
		_invoiceNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "InvoiceNumber", CStr(Nothing))
		_registerId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "RegisterId", Integer.MinValue)
		_clerkIDName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ClerkIDName", CStr(Nothing))
		_comment = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Comment", CStr(Nothing))
		_reconGLAccountNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ReconGLAccountNumber", CStr(Nothing))
		_reconInvoiceNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ReconInvoiceNumber", CStr(Nothing))
		_reconRegisterId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ReconRegisterId", Integer.MinValue)
		_reconClerkIDName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ReconClerkIDName", CStr(Nothing))
		_reconComments = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ReconComments", CStr(Nothing))
		_taxable = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Taxable", False)
		_amountDeposit = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "AmountDeposit", Decimal.MinValue)
		_gST = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "GST", Decimal.MinValue)
		_collected = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Collected", False)
		_amountCollected = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "AmountCollected", Decimal.MinValue)
		_gSTCollected = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "GSTCollected", Decimal.MinValue)
		_variance = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Variance", Decimal.MinValue)
		_gSTVariance = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "GSTVariance", Decimal.MinValue)
		_hOConfirmedByUserID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "HOConfirmedByUserID", Long.MinValue)
		_weeklyAmountDepositTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeeklyAmountDepositTotal", Decimal.MinValue)
		_weeklyGSTTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeeklyGSTTotal", Decimal.MinValue)
		_weeklyAmountCollectedTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeeklyAmountCollectedTotal", Decimal.MinValue)
		_weeklyGSTCollectedTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeeklyGSTCollectedTotal", Decimal.MinValue)
		_weeklyVarianceTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeeklyVarianceTotal", Decimal.MinValue)
		_weeklyGSTVarianceTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "WeeklyGSTVarianceTotal", Decimal.MinValue)
		_updateAuthorise = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "UpdateAuthorise", False)
		_numberOfChildren = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "NumberOfChildren", Integer.MinValue)
		' With the default closeAfterRead = True the reader is closed after a single row, so code
		' that builds several instances from one reader must pass False and close it itself.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
	''' <summary>
	''' Loads the same fields by property-name keys from an IDictionary, using the same numeric,
	''' date and Boolean fallbacks as the reader constructor; strings fall back to String.Empty
	''' here.
	''' </summary>
	Public Sub New(ByVal dictionary As System.Collections.IDictionary)
		_bankingPettyCashReconID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "BankingPettyCashReconID", Long.MinValue)
		_entityID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
		_bankingCloseID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "BankingCloseID", Long.MinValue)
		_transactionPettyCashID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionPettyCashID", Long.MinValue)
		_transactionDate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		_batchNo = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "BatchNo", String.Empty)
		_gLAccountNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GLAccountNumber", String.Empty)
		_invoiceNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "InvoiceNumber", String.Empty)
		_registerId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "RegisterId", Integer.MinValue)
		_clerkIDName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ClerkIDName", String.Empty)
		_comment = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
		_reconGLAccountNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ReconGLAccountNumber", String.Empty)
		_reconInvoiceNumber = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ReconInvoiceNumber", String.Empty)
		_reconRegisterId = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ReconRegisterId", Integer.MinValue)
		_reconClerkIDName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ReconClerkIDName", String.Empty)
		_reconComments = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ReconComments", String.Empty)
		_taxable = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Taxable", False)
		_amountDeposit = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "AmountDeposit", Decimal.MinValue)
		_gST = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GST", Decimal.MinValue)
		_collected = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Collected", False)
		_amountCollected = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "AmountCollected", Decimal.MinValue)
		_gSTCollected = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GSTCollected", Decimal.MinValue)
		_variance = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Variance", Decimal.MinValue)
		_gSTVariance = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GSTVariance", Decimal.MinValue)
		_hOConfirmedByUserID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "HOConfirmedByUserID", Long.MinValue)
		_weeklyAmountDepositTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeeklyAmountDepositTotal", Decimal.MinValue)
		_weeklyGSTTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeeklyGSTTotal", Decimal.MinValue)
		_weeklyAmountCollectedTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeeklyAmountCollectedTotal", Decimal.MinValue)
		_weeklyGSTCollectedTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeeklyGSTCollectedTotal", Decimal.MinValue)
		_weeklyVarianceTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeeklyVarianceTotal", Decimal.MinValue)
		_weeklyGSTVarianceTotal = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "WeeklyGSTVarianceTotal", Decimal.MinValue)
		_updateAuthorise = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "UpdateAuthorise", False)
		_numberOfChildren = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "NumberOfChildren", Integer.MinValue)
	End Sub
	''' <summary>
	''' Copies through the public properties rather than the fields, so each assignment also clears
	''' _items on the new instance. A Nothing source throws NullReferenceException on the first
	''' read. String references are shared with source, and because String is immutable, a later
	''' assignment on source does not alter this copy.
	''' </summary>
	Public Sub New(ByVal source As BankingPettyCashRecon)
		BankingPettyCashReconID = source.BankingPettyCashReconID
		EntityID = source.EntityID
		BankingCloseID = source.BankingCloseID
		TransactionPettyCashID = source.TransactionPettyCashID
		TransactionDate = source.TransactionDate
		BatchNo = source.BatchNo
		GLAccountNumber = source.GLAccountNumber
		InvoiceNumber = source.InvoiceNumber
		RegisterId = source.RegisterId
		ClerkIDName = source.ClerkIDName
		Comment = source.Comment
		ReconGLAccountNumber = source.ReconGLAccountNumber
		ReconInvoiceNumber = source.ReconInvoiceNumber
		ReconRegisterId = source.ReconRegisterId
		ReconClerkIDName = source.ReconClerkIDName
		ReconComments = source.ReconComments
		Taxable = source.Taxable
		AmountDeposit = source.AmountDeposit
		GST = source.GST
		Collected = source.Collected
		AmountCollected = source.AmountCollected
		GSTCollected = source.GSTCollected
		Variance = source.Variance
		GSTVariance = source.GSTVariance
		HOConfirmedByUserID = source.HOConfirmedByUserID
		WeeklyAmountDepositTotal = source.WeeklyAmountDepositTotal
		WeeklyGSTTotal = source.WeeklyGSTTotal
		WeeklyAmountCollectedTotal = source.WeeklyAmountCollectedTotal
		WeeklyGSTCollectedTotal = source.WeeklyGSTCollectedTotal
		WeeklyVarianceTotal = source.WeeklyVarianceTotal
		WeeklyGSTVarianceTotal = source.WeeklyGSTVarianceTotal
		UpdateAuthorise = source.UpdateAuthorise
		NumberOfChildren = source.NumberOfChildren
	End Sub
	#End Region
	#Region "Tools"
	''' <summary>
	''' Snapshot of name-to-value pairs built on demand by Items and reset to Nothing by every
	''' setter.
	''' </summary>
	Private _items As System.Collections.Generic.Dictionary(Of String, Object)
	''' <summary>
	''' XmlIgnore keeps this out of XML serialization so only the typed properties are written;
	''' binary serialization under Serializable still includes the _items field.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Builds the dictionary only when no snapshot exists. Values are boxed copies of the
			' fields taken at build time, so writing into the returned dictionary changes no
			' property. Such edits stay visible to later Items reads until a setter clears the
			' cache. Example: AmountDeposit = 10 gives Items("AmountDeposit") = 10; setting 12
			' clears the cache and the next read rebuilds with 12.
			If (_items Is Nothing) Then
				_items = New System.Collections.Generic.Dictionary(Of String, Object)
				' Keys are the property names, in the same order as PropertyInformation; Add
				' throws on a duplicate key, so each name may appear only once.
				_items.Add("BankingPettyCashReconID", _bankingPettyCashReconID)
				_items.Add("EntityID", _entityID)
				_items.Add("BankingCloseID", _bankingCloseID)
				_items.Add("TransactionPettyCashID", _transactionPettyCashID)
				_items.Add("TransactionDate", _transactionDate)
				_items.Add("BatchNo", _batchNo)
				_items.Add("GLAccountNumber", _gLAccountNumber)
				_items.Add("InvoiceNumber", _invoiceNumber)
				_items.Add("RegisterId", _registerId)
				_items.Add("ClerkIDName", _clerkIDName)
				_items.Add("Comment", _comment)
				_items.Add("ReconGLAccountNumber", _reconGLAccountNumber)
				_items.Add("ReconInvoiceNumber", _reconInvoiceNumber)
				_items.Add("ReconRegisterId", _reconRegisterId)
				_items.Add("ReconClerkIDName", _reconClerkIDName)
				_items.Add("ReconComments", _reconComments)
				_items.Add("Taxable", _taxable)
				_items.Add("AmountDeposit", _amountDeposit)
				_items.Add("GST", _gST)
				_items.Add("Collected", _collected)
				_items.Add("AmountCollected", _amountCollected)
				_items.Add("GSTCollected", _gSTCollected)
				_items.Add("Variance", _variance)
				_items.Add("GSTVariance", _gSTVariance)
				_items.Add("HOConfirmedByUserID", _hOConfirmedByUserID)
				_items.Add("WeeklyAmountDepositTotal", _weeklyAmountDepositTotal)
				_items.Add("WeeklyGSTTotal", _weeklyGSTTotal)
				_items.Add("WeeklyAmountCollectedTotal", _weeklyAmountCollectedTotal)
				_items.Add("WeeklyGSTCollectedTotal", _weeklyGSTCollectedTotal)
				_items.Add("WeeklyVarianceTotal", _weeklyVarianceTotal)
				_items.Add("WeeklyGSTVarianceTotal", _weeklyGSTVarianceTotal)
				_items.Add("UpdateAuthorise", _updateAuthorise)
				_items.Add("NumberOfChildren", _numberOfChildren)
			End If
			Return _items
		End Get
	End Property
	<System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
	Private Shared _empty As BankingPettyCashRecon
	''' <summary>
	''' Creates one instance on first use and returns that same object on every later call, so a
	''' property change made on it is seen by every caller that uses Empty.
	''' </summary>
	Public Shared ReadOnly Property Empty() As BankingPettyCashRecon
		Get
			If _empty Is Nothing Then
				' Setting through the properties also resets _items on each line, which has no
				' effect here because the new instance has no cache yet.
				Dim emptyInstance As New BankingPettyCashRecon()
				With emptyInstance
					.BankingPettyCashReconID = Long.MinValue
					.EntityID = Long.MinValue
					.BankingCloseID = Long.MinValue
					.TransactionPettyCashID = Long.MinValue
					.TransactionDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
					' Strings use String.Empty here, matching the dictionary constructor but not
					' the Nothing that the reader constructor falls back to.
					.BatchNo = String.Empty
					.GLAccountNumber = String.Empty
					.InvoiceNumber = String.Empty
					.RegisterId = Integer.MinValue
					.ClerkIDName = String.Empty
					.Comment = String.Empty
					.ReconGLAccountNumber = String.Empty
					.ReconInvoiceNumber = String.Empty
					.ReconRegisterId = Integer.MinValue
					.ReconClerkIDName = String.Empty
					.ReconComments = String.Empty
					.Taxable = False
					.AmountDeposit = Decimal.MinValue
					.GST = Decimal.MinValue
					.Collected = False
					.AmountCollected = Decimal.MinValue
					.GSTCollected = Decimal.MinValue
					.Variance = Decimal.MinValue
					.GSTVariance = Decimal.MinValue
					.HOConfirmedByUserID = Long.MinValue
					.WeeklyAmountDepositTotal = Decimal.MinValue
					.WeeklyGSTTotal = Decimal.MinValue
					.WeeklyAmountCollectedTotal = Decimal.MinValue
					.WeeklyGSTCollectedTotal = Decimal.MinValue
					.WeeklyVarianceTotal = Decimal.MinValue
					.WeeklyGSTVarianceTotal = Decimal.MinValue
					.UpdateAuthorise = False
					.NumberOfChildren = Integer.MinValue
				End With
				' The shared field is assigned only after the With block has filled every
				' property.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
	''' <summary>
	''' Builds a new collection on each call and looks each property up by name through reflection.
	''' GetProperty returns Nothing for a name that no longer matches a public property, so renaming
	''' a property means updating its string here, in Items and in the reader and dictionary
	''' constructors.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Dim piColl As New RENVATEC.Utilities.PropertyInfoCollection()
		Dim t As Type = GetType(BankingPettyCashRecon)
		piColl.Add(t.GetProperty("BankingPettyCashReconID"))
		piColl.Add(t.GetProperty("EntityID"))
		piColl.Add(t.GetProperty("BankingCloseID"))
		piColl.Add(t.GetProperty("TransactionPettyCashID"))
		piColl.Add(t.GetProperty("TransactionDate"))
		piColl.Add(t.GetProperty("BatchNo"))
		piColl.Add(t.GetProperty("GLAccountNumber"))
		piColl.Add(t.GetProperty("InvoiceNumber"))
		piColl.Add(t.GetProperty("RegisterId"))
		piColl.Add(t.GetProperty("ClerkIDName"))
		piColl.Add(t.GetProperty("Comment"))
		piColl.Add(t.GetProperty("ReconGLAccountNumber"))
		piColl.Add(t.GetProperty("ReconInvoiceNumber"))
		piColl.Add(t.GetProperty("ReconRegisterId"))
		piColl.Add(t.GetProperty("ReconClerkIDName"))
		piColl.Add(t.GetProperty("ReconComments"))
		piColl.Add(t.GetProperty("Taxable"))
		piColl.Add(t.GetProperty("AmountDeposit"))
		piColl.Add(t.GetProperty("GST"))
		piColl.Add(t.GetProperty("Collected"))
		piColl.Add(t.GetProperty("AmountCollected"))
		piColl.Add(t.GetProperty("GSTCollected"))
		piColl.Add(t.GetProperty("Variance"))
		piColl.Add(t.GetProperty("GSTVariance"))
		piColl.Add(t.GetProperty("HOConfirmedByUserID"))
		piColl.Add(t.GetProperty("WeeklyAmountDepositTotal"))
		piColl.Add(t.GetProperty("WeeklyGSTTotal"))
		piColl.Add(t.GetProperty("WeeklyAmountCollectedTotal"))
		piColl.Add(t.GetProperty("WeeklyGSTCollectedTotal"))
		piColl.Add(t.GetProperty("WeeklyVarianceTotal"))
		piColl.Add(t.GetProperty("WeeklyGSTVarianceTotal"))
		piColl.Add(t.GetProperty("UpdateAuthorise"))
		piColl.Add(t.GetProperty("NumberOfChildren"))
		Return piColl
	End Function
	''' <summary>
	''' Returns the same list as PropertyInformation, since the reader constructor reads every
	''' property from a column of the same name.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function
	#End Region
#End Region
End Class
