' Represents one cheque record, tied by ID fields to entities, a fiscal period and a cash deposit,
' as an MxBusinessObject. It can be built from explicit values, a DataRow, the current row of an
' IDataReader or a dictionary, and every source uses the same column names. Items turns the fields
' into a name-keyed dictionary that is created on first read and cached in _items, and every
' setter drops that cache so the next read reflects the change. Empty gives one shared instance
' filled with the marker values used for absent data.
Imports System.Collections
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionCheque
	Inherits MxBusinessObject

	''' <summary>
	''' Long.MinValue marks an absent value for this and the other Long fields, both in every loader
	''' and in Empty.
	''' </summary>
	Private _transactionChequeID As Long

	Private _entityID As Long

	Private _entityTypeID As Long

	Private _ownerEntityID As Long

	Private _fiscalYear As String

	''' <summary>
	''' StartDate and EndDate use MxConstants.DATETIME_NULL as their absent marker, since Date is a
	''' value type and cannot be null.
	''' </summary>
	Private _startDate As Date

	Private _endDate As Date

	Private _periodNo As Integer

	Private _transactionCashDepositID As Long

	Private _bank As String

	Private _chequeNumber As Long

	Private _totalAmount As Double

	Private _comments As String

	''' <summary>
	''' Cache behind Items. For example, after Items is read, setting ChequeNumber to 1001 sets this
	''' to Nothing, and the next Items read rebuilds all thirteen entries with "ChequeNumber" -&gt;
	''' 1001.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	Public Property TransactionChequeID() As Long
		Get
			Return Me._transactionChequeID
		End Get
		Set(ByVal Value As Long)
			Me._transactionChequeID = Value
			' Clearing the cache here is what keeps Items in step with the field. A new property
			' added to this class needs the same line and a matching Add in Items.
			Me._items = Nothing
		End Set
	End Property

	Public Property EntityID() As Long
		Get
			Return Me._entityID
		End Get
		Set(ByVal Value As Long)
			Me._entityID = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property EntityTypeID() As Long
		Get
			Return Me._entityTypeID
		End Get
		Set(ByVal Value As Long)
			Me._entityTypeID = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property OwnerEntityID() As Long
		Get
			Return Me._ownerEntityID
		End Get
		Set(ByVal Value As Long)
			Me._ownerEntityID = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property FiscalYear() As String
		Get
			Return Me._fiscalYear
		End Get
		Set(ByVal Value As String)
			Me._fiscalYear = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property StartDate() As Date
		Get
			Return Me._startDate
		End Get
		Set(ByVal Value As Date)
			Me._startDate = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property EndDate() As Date
		Get
			Return Me._endDate
		End Get
		Set(ByVal Value As Date)
			Me._endDate = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property PeriodNo() As Integer
		Get
			Return Me._periodNo
		End Get
		Set(ByVal Value As Integer)
			Me._periodNo = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property TransactionCashDepositID() As Long
		Get
			Return Me._transactionCashDepositID
		End Get
		Set(ByVal Value As Long)
			Me._transactionCashDepositID = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property Bank() As String
		Get
			Return Me._bank
		End Get
		Set(ByVal Value As String)
			Me._bank = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property ChequeNumber() As Long
		Get
			Return Me._chequeNumber
		End Get
		Set(ByVal Value As Long)
			Me._chequeNumber = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property TotalAmount() As Double
		Get
			Return Me._totalAmount
		End Get
		Set(ByVal Value As Double)
			Me._totalAmount = Value
			Me._items = Nothing
		End Set
	End Property

	Public Property Comments() As String
		Get
			Return Me._comments
		End Get
		Set(ByVal Value As String)
			Me._comments = Value
			Me._items = Nothing
		End Set
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Assigns the fields directly without going through the setters. The cache is still Nothing on
	''' a new instance, so Items is built on its first read.
	''' </summary>
	Public Sub New(ByVal transactionChequeID As Long, ByVal entityID As Long, ByVal entityTypeID As Long, ByVal ownerEntityID As Long, ByVal fiscalYear As String, ByVal startDate As Date, ByVal endDate As Date, ByVal periodNo As Integer, ByVal transactionCashDepositID As Long, ByVal bank As String, ByVal chequeNumber As Long, ByVal totalAmount As Double, ByVal comments As String)
		MyBase.New()
		Me._transactionChequeID = transactionChequeID
		Me._entityID = entityID
		Me._entityTypeID = entityTypeID
		Me._ownerEntityID = ownerEntityID
		Me._fiscalYear = fiscalYear
		Me._startDate = startDate
		Me._endDate = endDate
		Me._periodNo = periodNo
		Me._transactionCashDepositID = transactionCashDepositID
		Me._bank = bank
		Me._chequeNumber = chequeNumber
		Me._totalAmount = totalAmount
		Me._comments = comments
	End Sub

	''' <summary>
	''' Reads each column of row by name, with the type's MinValue as the fallback for numbers,
	''' DATETIME_NULL for dates and Nothing for strings.
	''' </summary>
	Public Sub New(ByVal row As DataRow)
		MyBase.New()
		Me._transactionChequeID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "TransactionChequeID", Long.MinValue)
		Me._entityID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
		Me._entityTypeID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "EntityTypeID", Long.MinValue)
		Me._ownerEntityID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "OwnerEntityID", Long.MinValue)
		Me._fiscalYear = MxDataUtility.TryGetValueFromRow(Of String)(row, "FiscalYear", Nothing)
		Me._startDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		Me._endDate = MxDataUtility.TryGetValueFromRow(Of Date)(row, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		Me._periodNo = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "PeriodNo", Integer.MinValue)
		Me._transactionCashDepositID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "TransactionCashDepositID", Long.MinValue)
		Me._bank = MxDataUtility.TryGetValueFromRow(Of String)(row, "Bank", Nothing)
		Me._chequeNumber = MxDataUtility.TryGetValueFromRow(Of Long)(row, "ChequeNumber", Long.MinValue)
		Me._totalAmount = MxDataUtility.TryGetValueFromRow(Of Double)(row, "TotalAmount", Double.MinValue)
		Me._comments = MxDataUtility.TryGetValueFromRow(Of String)(row, "Comments", Nothing)
	End Sub

	''' <summary>
	''' Reads only the reader's current row, without calling Read, and uses the same fallbacks as
	''' the DataRow constructor. With the default closeAfterRead True, the reader is closed after
	''' this single row, so TransactionChequeList passes False while it loops.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		MyBase.New()
		Me._transactionChequeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransactionChequeID", Long.MinValue)
		Me._entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		Me._entityTypeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityTypeID", Long.MinValue)
		Me._ownerEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "OwnerEntityID", Long.MinValue)
		Me._fiscalYear = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
		Me._startDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		Me._endDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		Me._periodNo = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Integer.MinValue)
		Me._transactionCashDepositID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransactionCashDepositID", Long.MinValue)
		Me._bank = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Bank", Nothing)
		Me._chequeNumber = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ChequeNumber", Long.MinValue)
		Me._totalAmount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TotalAmount", Double.MinValue)
		Me._comments = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Comments", Nothing)
		' Close runs only after all thirteen columns have been read, so every field is filled
		' before the reader goes away.
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same keys, but the string fallbacks are String.Empty rather than Nothing, which
	''' matches Empty but not the row or reader constructors. Code that tests these strings for
	''' Nothing therefore sees different results depending on the source.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		MyBase.New()
		Me._transactionChequeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionChequeID", Long.MinValue)
		Me._entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		Me._entityTypeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTypeID", Long.MinValue)
		Me._ownerEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "OwnerEntityID", Long.MinValue)
		Me._fiscalYear = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
		Me._startDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		Me._endDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
		Me._periodNo = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
		Me._transactionCashDepositID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionCashDepositID", Long.MinValue)
		Me._bank = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Bank", String.Empty)
		Me._chequeNumber = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ChequeNumber", Long.MinValue)
		Me._totalAmount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TotalAmount", Double.MinValue)
		Me._comments = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Comments", String.Empty)
	End Sub

	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
		Get
			' Keys are the property names in declaration order, and values are taken from the
			' fields at build time. The constructors write fields directly, but only before any
			' dictionary exists, so the first read still sees their values.
			If IsNothing(Me._items) Then
				Me._items = New Dictionary(Of String, Object)
				Me._items.Add("TransactionChequeID", Me._transactionChequeID)
				Me._items.Add("EntityID", Me._entityID)
				Me._items.Add("EntityTypeID", Me._entityTypeID)
				Me._items.Add("OwnerEntityID", Me._ownerEntityID)
				Me._items.Add("FiscalYear", Me._fiscalYear)
				Me._items.Add("StartDate", Me._startDate)
				Me._items.Add("EndDate", Me._endDate)
				Me._items.Add("PeriodNo", Me._periodNo)
				Me._items.Add("TransactionCashDepositID", Me._transactionCashDepositID)
				Me._items.Add("Bank", Me._bank)
				Me._items.Add("ChequeNumber", Me._chequeNumber)
				Me._items.Add("TotalAmount", Me._totalAmount)
				Me._items.Add("Comments", Me._comments)
			End If
			Return Me._items
		End Get
	End Property

	Private Shared _empty As TransactionCheque

	Public Shared ReadOnly Property Empty() As TransactionCheque
		Get
			' Created on first access and cached in a shared field, so every later call returns
			' the same instance, and setting a property on it changes what all callers of Empty
			' see. Its values are the same markers as the loaders' fallbacks, except that strings
			' are String.Empty.
			If IsNothing(_empty) Then
				Dim emptyInstance As New TransactionCheque
				With emptyInstance
					.TransactionChequeID = Long.MinValue
					.EntityID = Long.MinValue
					.EntityTypeID = Long.MinValue
					.OwnerEntityID = Long.MinValue
					.FiscalYear = String.Empty
					.StartDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
					.EndDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
					.PeriodNo = Integer.MinValue
					.TransactionCashDepositID = Long.MinValue
					.Bank = String.Empty
					.ChequeNumber = Long.MinValue
					.TotalAmount = Double.MinValue
					.Comments = String.Empty
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property

End Class
