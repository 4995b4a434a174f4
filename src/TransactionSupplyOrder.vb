Imports System.Xml.Serialization
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities


''' <summary>
''' Transaction Supply Order
''' </summary>
<Serializable()> _
Public Class TransactionSupplyOrder
  Inherits EntityBase

#Region " Constructors "

  ''' <summary>
  ''' Creates a new instance of the <see cref="TransactionSupplyOrder">TransactionSupplyOrder</see> with default values.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates a new instance of the <see cref="TransactionSupplyOrder">TransactionSupplyOrder</see> with the values provided.
  ''' </summary>
  Public Sub New( _
  ByVal concatNo As String, _
  ByVal iTransaction_num As Long, _
  ByVal iTransaction_typ As Long, _
  ByVal iQuote_num As Integer, _
  ByVal iOrder_typ As Integer, _
  ByVal iStatus_typ As Integer, _
  ByVal iEntry_dt As DateTime, _
  ByVal iApply_dt As DateTime, _
  ByVal iRequired_dt As DateTime, _
  ByVal iReceived_dt As DateTime, _
  ByVal iDue_dt As DateTime, _
  ByVal sTax_cd As String, _
  ByVal iTerms_cd As Integer, _
  ByVal sPosting_cd As String, _
  ByVal sSalesrep_cd As String, _
  ByVal sDunn_cd As String, _
  ByVal sPrice_cd As String, _
  ByVal mTaxable_amt As Decimal, _
  ByVal mNonTaxable_amt As Decimal, _
  ByVal mTax_amt As Decimal, _
  ByVal mFreight_amt As Decimal, _
  ByVal mTotal_amt As Decimal, _
  ByVal mPaid_amt As Decimal, _
  ByVal mDue_amt As Decimal, _
  ByVal mBlanket_amt As Decimal, _
  ByVal mShipped_amt As Decimal, _
  ByVal mDiscount_amt As Decimal, _
  ByVal fTax_pc As Double, _
  ByVal sCustomer_cd As String, _
  ByVal sCustomer_nm As String, _
  ByVal sCustomerAttn As String, _
  ByVal sCustomerAddress1 As String, _
  ByVal sCustomerAddress2 As String, _
  ByVal sCustomerAddress3 As String, _
  ByVal sShipTo_cd As String, _
  ByVal sShipToAttn As String, _
  ByVal sShipTo_nm As String, _
  ByVal sShipToAddress1 As String, _
  ByVal sShipToAddress2 As String, _
  ByVal sShipToAddress3 As String, _
  ByVal sYourReference As String, _
  ByVal sComment As String, _
  ByVal sVia_cd As String, _
  ByVal sFob_cd As String, _
  ByVal sLocation_cd As String, _
  ByVal iToApprove_num As Integer, _
  ByVal iNextLine_id As Integer, _
  ByVal sReference As String, _
  ByVal sUserApproved As String, _
  ByVal iRecurring_typ As Integer, _
  ByVal iToRecur_num As Integer, _
  ByVal iToRecur_dt As Integer, _
  ByVal iSplitComm_fl As Integer, _
  ByVal iPrinted_num As Integer, _
  ByVal iToBeInvoiced_num As Integer, _
  ByVal iInvoiced_num As Integer, _
  ByVal iSource_typ As Integer, _
  ByVal iSource_num As Integer, _
  ByVal dtPost_dt As DateTime, _
  ByVal dtLastUpdate_dt As DateTime, _
  ByVal entityID As Long, _
  ByVal sCommentForOrder As String, _
  ByVal sStatus As String, _
  ByVal iShipmentOrder As Integer, _
  ByVal sOrderNote As String, _
  ByVal sVendor_cd As Long, _
  ByVal sVendor_nm As String, _
  ByVal sVendorAttn As String, _
  ByVal sVendorAddress1 As String, _
  ByVal sVendorAddress2 As String, _
  ByVal sVendorAddress3 As String, _
  ByVal distributionPrintOrder As Integer, _
  ByVal distributionPrintOrderDate As DateTime, _
  ByVal distributionPrintOrderBy As String, _
  ByVal distributionVendorAcknowledge As Integer, _
  ByVal distributionVendorAcknowledgeDate As DateTime, _
  ByVal distributionVendorAcknowledgeBy As String, _
  ByVal distributionGoodsDispatched As Integer, _
  ByVal distributionGoodsDispatchedDate As DateTime, _
  ByVal distributionGoodsDispatchedBy As String, _
  ByVal distributionGoodsReceived As Integer, _
  ByVal distributionGoodsReceivedDate As DateTime, _
  ByVal distributionGoodsReceivedBy As String, _
  ByVal transactionSalesOrderID As Long, _
  ByVal distributionPrintInvoice As Integer, _
  ByVal distributionPrintInvoiceDate As DateTime, _
  ByVal distributionPrintInvoiceBy As String, _
  ByVal distributionAuthorised As Integer, _
  ByVal distributionAuthorisedBy As String, _
  ByVal distributionAuthoriseDate As DateTime, _
  ByVal sLastUpdate_id As String, _
  ByVal distributionPayment As Integer, _
  ByVal distributionPaymentBy As String, _
  ByVal distributionPaymentDate As DateTime, _
  ByVal blanketOrderNo As String, _
  ByVal createdFromOrder As Long, _
  ByVal consolidatedInvoiceNum As String, _
  ByVal approvedForPayment As Integer, _
  ByVal invoiceReconComment As String, _
  ByVal invoiceAmount As Decimal, _
  ByVal invoiceTaxAmount As Decimal, _
  ByVal overWriteTax As Byte, _
  ByVal freightTaxable As Byte, _
  ByVal mFreightTax_amt As Decimal, _
  ByVal orderClassID As Integer, _
  ByVal tranCount As Integer, _
  ByVal tranMin As Long, _
  ByVal tranMax As Long, _
  ByVal extendScheduleReceiveDateByHour As Integer, _
  ByVal receivingComments As String, _
  ByVal title As String, _
  ByVal splitOrder As Short, _
  ByVal parentOrderID As System.Nullable(Of Long), _
  ByVal originalApplyDate As System.Nullable(Of DateTime), _
  ByVal receivedShippingNotification As Boolean, _
  ByVal autoStatus As Integer _
  )
    ' Fields are assigned directly, not through the setters. No PropertyChanged is raised, and
    ' _items stays Nothing until Items is first read. Values are stored as passed, with no
    ' sentinel substitution, so an absent value must be passed as its sentinel.
    _concatNo = concatNo
    ' _iTransaction_num and _iTransaction_typ are Long, while _iQuote_num and the other _typ
    ' fields below are Integer. An Integer argument widens into these two positions without
    ' complaint. A Long argument placed in one of the Integer positions needs a narrowing
    ' conversion, and at run time it throws OverflowException if the number does not fit.
    _iTransaction_num = iTransaction_num
    _iTransaction_typ = iTransaction_typ
    _iQuote_num = iQuote_num
    _iOrder_typ = iOrder_typ
    _iStatus_typ = iStatus_typ
    ' The five i..._dt fields starting here are DateTime despite their i prefix, so these five
    ' positions take dates. Only iToRecur_dt, further down the list, takes an Integer.
    _iEntry_dt = iEntry_dt
    _iApply_dt = iApply_dt
    _iRequired_dt = iRequired_dt
    _iReceived_dt = iReceived_dt
    _iDue_dt = iDue_dt
    _sTax_cd = sTax_cd
    _iTerms_cd = iTerms_cd
    _sPosting_cd = sPosting_cd
    _sSalesrep_cd = sSalesrep_cd
    _sDunn_cd = sDunn_cd
    _sPrice_cd = sPrice_cd
    ' The amounts are stored exactly as passed. Nothing in this constructor checks that mTotal_amt
    ' equals the sum of its parts or that mDue_amt equals total minus paid. The caller must supply
    ' figures that agree with each other.
    _mTaxable_amt = mTaxable_amt
    _mNonTaxable_amt = mNonTaxable_amt
    _mTax_amt = mTax_amt
    _mFreight_amt = mFreight_amt
    _mTotal_amt = mTotal_amt
    _mPaid_amt = mPaid_amt
    _mDue_amt = mDue_amt
    _mBlanket_amt = mBlanket_amt
    _mShipped_amt = mShipped_amt
    _mDiscount_amt = mDiscount_amt
    ' fTax_pc is a Double, unlike the Decimal amounts around it. Multiplying a Decimal amount by
    ' it needs an explicit conversion. Binary floating point also cannot hold a rate such as 0.1
    ' exactly, so the product can differ from the exact decimal result in its last digits.
    _fTax_pc = fTax_pc
    _sCustomer_cd = sCustomer_cd
    _sCustomer_nm = sCustomer_nm
    _sCustomerAttn = sCustomerAttn
    _sCustomerAddress1 = sCustomerAddress1
    _sCustomerAddress2 = sCustomerAddress2
    _sCustomerAddress3 = sCustomerAddress3
    ' The customer block takes code, name, Attn and then three address lines. The ship-to block
    ' starting here takes code, Attn and then name. All of these are strings, so copying the
    ' customer argument order into the ship-to block still compiles but swaps the Attn and name
    ' values.
    _sShipTo_cd = sShipTo_cd
    _sShipToAttn = sShipToAttn
    _sShipTo_nm = sShipTo_nm
    _sShipToAddress1 = sShipToAddress1
    _sShipToAddress2 = sShipToAddress2
    _sShipToAddress3 = sShipToAddress3
    _sYourReference = sYourReference
    _sComment = sComment
    _sVia_cd = sVia_cd
    _sFob_cd = sFob_cd
    _sLocation_cd = sLocation_cd
    _iToApprove_num = iToApprove_num
    _iNextLine_id = iNextLine_id
    _sReference = sReference
    _sUserApproved = sUserApproved
    _iRecurring_typ = iRecurring_typ
    _iToRecur_num = iToRecur_num
    _iToRecur_dt = iToRecur_dt
    _iSplitComm_fl = iSplitComm_fl
    _iPrinted_num = iPrinted_num
    _iToBeInvoiced_num = iToBeInvoiced_num
    _iInvoiced_num = iInvoiced_num
    _iSource_typ = iSource_typ
    _iSource_num = iSource_num
    ' dtPost_dt and dtLastUpdate_dt are stored as given. This constructor does not stamp either
    ' one with the current time.
    _dtPost_dt = dtPost_dt
    _dtLastUpdate_dt = dtLastUpdate_dt
    ' entityID is a Long, as are transactionSalesOrderID, createdFromOrder, tranMin, tranMax and
    ' sVendor_cd. Any two of these can be swapped in the argument list without a compile error.
    _entityID = entityID
    _sCommentForOrder = sCommentForOrder
    _sStatus = sStatus
    _iShipmentOrder = iShipmentOrder
    _sOrderNote = sOrderNote
    ' sVendor_cd is a Long parameter despite its s prefix. A string argument here either fails to
    ' compile under Option Strict On or, with Option Strict Off, is converted at run time and
    ' throws InvalidCastException when it is not numeric.
    _sVendor_cd = sVendor_cd
    _sVendor_nm = sVendor_nm
    _sVendorAttn = sVendorAttn
    _sVendorAddress1 = sVendorAddress1
    _sVendorAddress2 = sVendorAddress2
    _sVendorAddress3 = sVendorAddress3
    ' Many adjacent parameters share a type, so arguments passed in the wrong position still
    ' compile. Each stage passes its flag, then its date, then its By name. Authorisation and
    ' payment are the exceptions, taking the By name before the date.
    _distributionPrintOrder = distributionPrintOrder
    _distributionPrintOrderDate = distributionPrintOrderDate
    _distributionPrintOrderBy = distributionPrintOrderBy
    _distributionVendorAcknowledge = distributionVendorAcknowledge
    _distributionVendorAcknowledgeDate = distributionVendorAcknowledgeDate
    _distributionVendorAcknowledgeBy = distributionVendorAcknowledgeBy
    _distributionGoodsDispatched = distributionGoodsDispatched
    _distributionGoodsDispatchedDate = distributionGoodsDispatchedDate
    _distributionGoodsDispatchedBy = distributionGoodsDispatchedBy
    _distributionGoodsReceived = distributionGoodsReceived
    _distributionGoodsReceivedDate = distributionGoodsReceivedDate
    _distributionGoodsReceivedBy = distributionGoodsReceivedBy
    ' transactionSalesOrderID sits between the goods-received stage and the print-invoice stage. A
    ' caller filling the stage arguments in order must put this Long between them.
    _transactionSalesOrderID = transactionSalesOrderID
    _distributionPrintInvoice = distributionPrintInvoice
    _distributionPrintInvoiceDate = distributionPrintInvoiceDate
    _distributionPrintInvoiceBy = distributionPrintInvoiceBy
    ' For this stage the By string comes before the date in the parameter list, the reverse of
    ' the print, acknowledge, dispatch and receive stages.
    _distributionAuthorised = distributionAuthorised
    _distributionAuthorisedBy = distributionAuthorisedBy
    _distributionAuthoriseDate = distributionAuthoriseDate
    ' sLastUpdate_id sits between the authorisation and payment stages, far from dtLastUpdate_dt
    ' earlier in the list. The two are stored independently.
    _sLastUpdate_id = sLastUpdate_id
    ' Payment also takes its By string before its date.
    _distributionPayment = distributionPayment
    _distributionPaymentBy = distributionPaymentBy
    _distributionPaymentDate = distributionPaymentDate
    ' blanketOrderNo is a string and has no link to mBlanket_amt. Each is stored exactly as
    ' passed.
    _blanketOrderNo = blanketOrderNo
    _createdFromOrder = createdFromOrder
    _consolidatedInvoiceNum = consolidatedInvoiceNum
    _approvedForPayment = approvedForPayment
    _invoiceReconComment = invoiceReconComment
    ' invoiceAmount and invoiceTaxAmount are stored independently of mTotal_amt and mTax_amt.
    ' Nothing in this constructor reconciles the invoice figures with the order figures.
    _invoiceAmount = invoiceAmount
    _invoiceTaxAmount = invoiceTaxAmount
    ' overWriteTax and freightTaxable are Byte. An Integer argument outside 0 to 255 throws
    ' OverflowException when it is converted at the call, before this constructor runs.
    _overWriteTax = overWriteTax
    _freightTaxable = freightTaxable
    ' mFreightTax_amt is passed after the two Byte flags, not next to mFreight_amt. It is not
    ' computed from freight, freightTaxable or fTax_pc.
    _mFreightTax_amt = mFreightTax_amt
    _orderClassID = orderClassID
    ' tranCount is an Integer, while tranMin and tranMax are Longs. Nothing checks that tranMin is
    ' at most tranMax or that tranCount agrees with them.
    _tranCount = tranCount
    _tranMin = tranMin
    _tranMax = tranMax
    _extendScheduleReceiveDateByHour = extendScheduleReceiveDateByHour
    _receivingComments = receivingComments
    _title = title
    ' splitOrder is a Short. An Integer argument above 32767 or below -32768 throws
    ' OverflowException when it is converted at the call.
    _splitOrder = splitOrder
    ' parentOrderID and originalApplyDate accept Nothing, so these two fields can be truly unset
    ' from this constructor.
    _parentOrderID = parentOrderID
    _originalApplyDate = originalApplyDate
    ' receivedShippingNotification is a Boolean, so this constructor has no way to record it as
    ' unset. False is stored as a real value.
    _receivedShippingNotification = receivedShippingNotification
    ' autoStatus is stored without any check against AutoStatusEnum. Any Integer is accepted here,
    ' including values that no enum member names.
    _autoStatus = autoStatus
  End Sub

  ''' <summary>
  ''' Creates a new instance of the <see cref="TransactionSupplyOrder">TransactionSupplyOrder</see> populating values from the DataRow provided.
  ''' </summary>
  ''' <param name="row">The <see cref="DataRow"/> to copy values from.</param>
  Public Sub New(ByVal row As DataRow)
    ' Each missing value becomes this class's unset value for its field, the same one Empty
    ' assigns. Numbers get their type's MinValue and dates get MxConstants.DATETIME_NULL.
    ' Strings become Nothing here, where Empty uses String.Empty. The exceptions are
    ' mBlanket_amt, ExtendScheduleReceiveDateByHour, OverWriteTax and FreightTaxable, which use
    ' zero, ReceivedShippingNotification, which uses False, and the two Nullable fields, which
    ' use Nothing.
    _concatNo = DataHelper.TryGetValueFromRow(Of String)(row, "ConcatNo", Nothing)
    ' The type argument is inferred from the default. Long.MinValue makes this a Long read,
    ' which matches the field. A default of a different type would change what is requested and
    ' could need a narrowing conversion on assignment.
    _iTransaction_num = DataHelper.TryGetValueFromRow(row, "iTransaction_num", Long.MinValue)
    ' iTransaction_typ uses a Long.MinValue default like iTransaction_num, so it is read as Long.
    ' The other _typ columns below use Integer.MinValue and are read as Integer.
    _iTransaction_typ = DataHelper.TryGetValueFromRow(row, "iTransaction_typ", Long.MinValue)
    ' Integer.MinValue is -2147483648. Its positive counterpart does not fit in an Integer, so
    ' negating an unset value or passing it to Math.Abs throws OverflowException.
    _iQuote_num = DataHelper.TryGetValueFromRow(row, "iQuote_num", Integer.MinValue)
    _iOrder_typ = DataHelper.TryGetValueFromRow(row, "iOrder_typ", Integer.MinValue)
    _iStatus_typ = DataHelper.TryGetValueFromRow(row, "iStatus_typ", Integer.MinValue)
    ' The explicit Of DateTime fixes the requested type as DateTime, whatever type
    ' MxConstants.DATETIME_NULL is declared with.
    _iEntry_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iEntry_dt", MxConstants.DATETIME_NULL)
    _iApply_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iApply_dt", MxConstants.DATETIME_NULL)
    _iRequired_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iRequired_dt", MxConstants.DATETIME_NULL)
    _iReceived_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iReceived_dt", MxConstants.DATETIME_NULL)
    _iDue_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iDue_dt", MxConstants.DATETIME_NULL)
    ' The explicit Of String is needed because a bare Nothing gives no type to infer, and VB
    ' would read the column as Object.
    _sTax_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sTax_cd", Nothing)
    ' iTerms_cd is numeric, unlike the string _cd columns around it. Its default is therefore
    ' Integer.MinValue, not Nothing.
    _iTerms_cd = DataHelper.TryGetValueFromRow(row, "iTerms_cd", Integer.MinValue)
    _sPosting_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sPosting_cd", Nothing)
    _sSalesrep_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sSalesrep_cd", Nothing)
    _sDunn_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sDunn_cd", Nothing)
    _sPrice_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sPrice_cd", Nothing)
    ' Decimal.MinValue is -79228162514264337593543950335, the most negative Decimal. Adding two
    ' unset amounts, or subtracting any positive amount from one, throws OverflowException.
    ' Check for the sentinel before doing arithmetic on any amount except mBlanket_amt.
    _mTaxable_amt = DataHelper.TryGetValueFromRow(row, "mTaxable_amt", Decimal.MinValue)
    ' A missing mNonTaxable_amt is Decimal.MinValue. Adding it to a real amount does not throw:
    ' 100 plus Decimal.MinValue simply gives a very large negative total. Only some sums with the
    ' sentinel overflow, so a wrong total can pass unnoticed.
    _mNonTaxable_amt = DataHelper.TryGetValueFromRow(row, "mNonTaxable_amt", Decimal.MinValue)
    _mTax_amt = DataHelper.TryGetValueFromRow(row, "mTax_amt", Decimal.MinValue)
    _mFreight_amt = DataHelper.TryGetValueFromRow(row, "mFreight_amt", Decimal.MinValue)
    _mTotal_amt = DataHelper.TryGetValueFromRow(row, "mTotal_amt", Decimal.MinValue)
    _mPaid_amt = DataHelper.TryGetValueFromRow(row, "mPaid_amt", Decimal.MinValue)
    _mDue_amt = DataHelper.TryGetValueFromRow(row, "mDue_amt", Decimal.MinValue)
    ' This default is zero, unlike the other amounts, and it matches the field initialiser and
    ' Empty.
    _mBlanket_amt = DataHelper.TryGetValueFromRow(row, "mBlanket_amt", Decimal.Zero)
    ' mShipped_amt defaults to Decimal.MinValue, not zero, so comparing it with mTotal_amt for a
    ' missing column compares a sentinel and not a real amount.
    _mShipped_amt = DataHelper.TryGetValueFromRow(row, "mShipped_amt", Decimal.MinValue)
    _mDiscount_amt = DataHelper.TryGetValueFromRow(row, "mDiscount_amt", Decimal.MinValue)
    ' Double.MinValue is the sentinel for an unset tax percentage. Multiplying an amount by it
    ' produces a huge negative number or negative infinity, not an error, so check for it before
    ' use.
    _fTax_pc = DataHelper.TryGetValueFromRow(row, "fTax_pc", Double.MinValue)
    ' Missing customer, ship-to and vendor strings become Nothing here. Concatenating them with &
    ' treats Nothing as an empty string, but calling a String method such as Trim on one throws
    ' NullReferenceException.
    _sCustomer_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomer_cd", Nothing)
    _sCustomer_nm = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomer_nm", Nothing)
    _sCustomerAttn = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomerAttn", Nothing)
    _sCustomerAddress1 = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomerAddress1", Nothing)
    _sCustomerAddress2 = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomerAddress2", Nothing)
    _sCustomerAddress3 = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomerAddress3", Nothing)
    _sShipTo_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sShipTo_cd", Nothing)
    _sShipToAttn = DataHelper.TryGetValueFromRow(Of String)(row, "sShipToAttn", Nothing)
    _sShipTo_nm = DataHelper.TryGetValueFromRow(Of String)(row, "sShipTo_nm", Nothing)
    _sShipToAddress1 = DataHelper.TryGetValueFromRow(Of String)(row, "sShipToAddress1", Nothing)
    _sShipToAddress2 = DataHelper.TryGetValueFromRow(Of String)(row, "sShipToAddress2", Nothing)
    _sShipToAddress3 = DataHelper.TryGetValueFromRow(Of String)(row, "sShipToAddress3", Nothing)
    _sYourReference = DataHelper.TryGetValueFromRow(Of String)(row, "sYourReference", Nothing)
    _sComment = DataHelper.TryGetValueFromRow(Of String)(row, "sComment", Nothing)
    _sVia_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sVia_cd", Nothing)
    _sFob_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sFob_cd", Nothing)
    _sLocation_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sLocation_cd", Nothing)
    ' iToApprove_num distinguishes zero from unset. Code that treats both as nothing to approve
    ' must test for 0 and for Integer.MinValue.
    _iToApprove_num = DataHelper.TryGetValueFromRow(row, "iToApprove_num", Integer.MinValue)
    ' An unset iNextLine_id is -2147483648. Adding 1 to produce the next line number gives
    ' -2147483647, not 1, so test for the sentinel before using it.
    _iNextLine_id = DataHelper.TryGetValueFromRow(row, "iNextLine_id", Integer.MinValue)
    _sReference = DataHelper.TryGetValueFromRow(Of String)(row, "sReference", Nothing)
    _sUserApproved = DataHelper.TryGetValueFromRow(Of String)(row, "sUserApproved", Nothing)
    ' iRecurring_typ, iToRecur_num and iToRecur_dt are read independently. A row can supply one
    ' without the others, and nothing here makes them consistent.
    _iRecurring_typ = DataHelper.TryGetValueFromRow(row, "iRecurring_typ", Integer.MinValue)
    _iToRecur_num = DataHelper.TryGetValueFromRow(row, "iToRecur_num", Integer.MinValue)
    ' iToRecur_dt is an Integer, not a DateTime. Its unset value is Integer.MinValue, not
    ' MxConstants.DATETIME_NULL.
    _iToRecur_dt = DataHelper.TryGetValueFromRow(row, "iToRecur_dt", Integer.MinValue)
    ' iSplitComm_fl is an Integer flag with the Integer.MinValue default. A test such as
    ' iSplitComm_fl <> 0 is True for a missing column, while iSplitComm_fl = 1 is False.
    _iSplitComm_fl = DataHelper.TryGetValueFromRow(row, "iSplitComm_fl", Integer.MinValue)
    ' iPrinted_num is a counter with the Integer.MinValue default. Incrementing a missing count
    ' gives -2147483647, not 1.
    _iPrinted_num = DataHelper.TryGetValueFromRow(row, "iPrinted_num", Integer.MinValue)
    _iToBeInvoiced_num = DataHelper.TryGetValueFromRow(row, "iToBeInvoiced_num", Integer.MinValue)
    _iInvoiced_num = DataHelper.TryGetValueFromRow(row, "iInvoiced_num", Integer.MinValue)
    _iSource_typ = DataHelper.TryGetValueFromRow(row, "iSource_typ", Integer.MinValue)
    _iSource_num = DataHelper.TryGetValueFromRow(row, "iSource_num", Integer.MinValue)
    ' dtPost_dt and dtLastUpdate_dt are read like the i..._dt columns, with
    ' MxConstants.DATETIME_NULL for a missing value.
    _dtPost_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "dtPost_dt", MxConstants.DATETIME_NULL)
    _dtLastUpdate_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "dtLastUpdate_dt", MxConstants.DATETIME_NULL)
    ' The column is named EntityID with a capital E, unlike the field. Every loader, Items and
    ' both PropertyInfo lists use this same spelling.
    _entityID = DataHelper.TryGetValueFromRow(row, "EntityID", Long.MinValue)
    _sCommentForOrder = DataHelper.TryGetValueFromRow(Of String)(row, "sCommentForOrder", Nothing)
    _sStatus = DataHelper.TryGetValueFromRow(Of String)(row, "sStatus", Nothing)
    _iShipmentOrder = DataHelper.TryGetValueFromRow(row, "iShipmentOrder", Integer.MinValue)
    _sOrderNote = DataHelper.TryGetValueFromRow(Of String)(row, "sOrderNote", Nothing)
    ' sVendor_cd holds a Long. Its unset value is Long.MinValue, not Nothing as for the other
    ' vendor fields.
    _sVendor_cd = DataHelper.TryGetValueFromRow(row, "sVendor_cd", Long.MinValue)
    _sVendor_nm = DataHelper.TryGetValueFromRow(Of String)(row, "sVendor_nm", Nothing)
    _sVendorAttn = DataHelper.TryGetValueFromRow(Of String)(row, "sVendorAttn", Nothing)
    _sVendorAddress1 = DataHelper.TryGetValueFromRow(Of String)(row, "sVendorAddress1", Nothing)
    _sVendorAddress2 = DataHelper.TryGetValueFromRow(Of String)(row, "sVendorAddress2", Nothing)
    _sVendorAddress3 = DataHelper.TryGetValueFromRow(Of String)(row, "sVendorAddress3", Nothing)
    ' Stage flags default to Integer.MinValue. For a missing column, DistributionPrintOrder = 1 is
    ' False, but DistributionPrintOrder <> 0 is True, so choose the test with the sentinel in
    ' mind.
    _distributionPrintOrder = DataHelper.TryGetValueFromRow(row, "DistributionPrintOrder", Integer.MinValue)
    ' Each stage date is read on its own. A row can hold a flag without a date, or a date without
    ' a flag, and this constructor accepts either.
    _distributionPrintOrderDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionPrintOrderDate", MxConstants.DATETIME_NULL)
    ' A missing By name becomes Nothing here, while Empty and the dictionary constructor use
    ' String.Empty. Compare By names with String.IsNullOrEmpty when both sources can occur.
    _distributionPrintOrderBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionPrintOrderBy", Nothing)
    _distributionVendorAcknowledge = DataHelper.TryGetValueFromRow(row, "DistributionVendorAcknowledge", Integer.MinValue)
    _distributionVendorAcknowledgeDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionVendorAcknowledgeDate", MxConstants.DATETIME_NULL)
    _distributionVendorAcknowledgeBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionVendorAcknowledgeBy", Nothing)
    _distributionGoodsDispatched = DataHelper.TryGetValueFromRow(row, "DistributionGoodsDispatched", Integer.MinValue)
    _distributionGoodsDispatchedDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionGoodsDispatchedDate", MxConstants.DATETIME_NULL)
    _distributionGoodsDispatchedBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionGoodsDispatchedBy", Nothing)
    _distributionGoodsReceived = DataHelper.TryGetValueFromRow(row, "DistributionGoodsReceived", Integer.MinValue)
    _distributionGoodsReceivedDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionGoodsReceivedDate", MxConstants.DATETIME_NULL)
    _distributionGoodsReceivedBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionGoodsReceivedBy", Nothing)
    ' TransactionSalesOrderID is read as a Long link. A test such as TransactionSalesOrderID > 0
    ' excludes both the Long.MinValue sentinel and zero.
    _transactionSalesOrderID = DataHelper.TryGetValueFromRow(row, "TransactionSalesOrderID", Long.MinValue)
    _distributionPrintInvoice = DataHelper.TryGetValueFromRow(row, "DistributionPrintInvoice", Integer.MinValue)
    _distributionPrintInvoiceDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionPrintInvoiceDate", MxConstants.DATETIME_NULL)
    _distributionPrintInvoiceBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionPrintInvoiceBy", Nothing)
    ' In the authorisation stage the column order is flag, By, Date. The date column is spelled
    ' DistributionAuthoriseDate, without the d that the flag and By columns have.
    _distributionAuthorised = DataHelper.TryGetValueFromRow(row, "DistributionAuthorised", Integer.MinValue)
    _distributionAuthorisedBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionAuthorisedBy", Nothing)
    _distributionAuthoriseDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
    ' sLastUpdate_id is a string id read separately from dtLastUpdate_dt. A row can set one
    ' without the other.
    _sLastUpdate_id = DataHelper.TryGetValueFromRow(Of String)(row, "sLastUpdate_id", Nothing)
    _distributionPayment = DataHelper.TryGetValueFromRow(row, "DistributionPayment", Integer.MinValue)
    _distributionPaymentBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionPaymentBy", Nothing)
    _distributionPaymentDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionPaymentDate", MxConstants.DATETIME_NULL)
    _blanketOrderNo = DataHelper.TryGetValueFromRow(Of String)(row, "BlanketOrderNo", Nothing)
    ' CreatedFromOrder is a Long link with Long.MinValue for missing. Its unset test differs from
    ' the empty-Nullable test that ParentOrderID needs.
    _createdFromOrder = DataHelper.TryGetValueFromRow(row, "CreatedFromOrder", Long.MinValue)
    _consolidatedInvoiceNum = DataHelper.TryGetValueFromRow(Of String)(row, "ConsolidatedInvoiceNum", Nothing)
    ' ApprovedForPayment is an Integer flag with the Integer.MinValue default. It is read
    ' separately from DistributionPayment and from the payment stage.
    _approvedForPayment = DataHelper.TryGetValueFromRow(row, "ApprovedForPayment", Integer.MinValue)
    _invoiceReconComment = DataHelper.TryGetValueFromRow(Of String)(row, "InvoiceReconComment", Nothing)
    ' InvoiceAmount and InvoiceTaxAmount default to Decimal.MinValue like the order amounts. For
    ' example, mTotal_amt minus a missing InvoiceAmount, 100 - Decimal.MinValue, throws
    ' OverflowException because the result is larger than Decimal.MaxValue.
    _invoiceAmount = DataHelper.TryGetValueFromRow(row, "InvoiceAmount", Decimal.MinValue)
    _invoiceTaxAmount = DataHelper.TryGetValueFromRow(row, "InvoiceTaxAmount", Decimal.MinValue)
    ' CType(0, Byte) makes the inferred type Byte. A plain 0 would infer Integer and leave a
    ' narrowing conversion into the Byte field.
    _overWriteTax = DataHelper.TryGetValueFromRow(row, "OverWriteTax", CType(0, Byte))
    _freightTaxable = DataHelper.TryGetValueFromRow(row, "FreightTaxable", CType(0, Byte))
    ' mFreightTax_amt is read as stored. It is not computed from mFreight_amt, FreightTaxable or
    ' fTax_pc.
    _mFreightTax_amt = DataHelper.TryGetValueFromRow(row, "mFreightTax_amt", Decimal.MinValue)
    _orderClassID = DataHelper.TryGetValueFromRow(row, "OrderClassID", Integer.MinValue)
    ' TranCount is read as Integer and TranMin and TranMax as Long, each with its own MinValue
    ' default. A row can supply some of the three and not others.
    _tranCount = DataHelper.TryGetValueFromRow(row, "TranCount", Integer.MinValue)
    _tranMin = DataHelper.TryGetValueFromRow(row, "TranMin", Long.MinValue)
    _tranMax = DataHelper.TryGetValueFromRow(row, "TranMax", Long.MinValue)
    ' The default 0 is an Integer literal, so the read is typed Integer like the field. Zero
    ' means no hour extension, with no separate sentinel.
    _extendScheduleReceiveDateByHour = DataHelper.TryGetValueFromRow(row, "ExtendScheduleReceiveDateByHour", 0)
    _receivingComments = DataHelper.TryGetValueFromRow(Of String)(row, "ReceivingComments", Nothing)
    ' Title is read here with a Nothing default. This is one of the two loaders that set it.
    _title = DataHelper.TryGetValueFromRow(Of String)(row, "Title", Nothing)
    ' Short.MinValue, -32768, is the unset value for SplitOrder.
    _splitOrder = DataHelper.TryGetValueFromRow(row, "SplitOrder", Short.MinValue)
    ' Nullable is named explicitly so that a missing value stays an empty Nullable. It does not
    ' fall back to a numeric sentinel as TransactionSalesOrderID and CreatedFromOrder do.
    _parentOrderID = DataHelper.TryGetValueFromRow(Of System.Nullable(Of Long))(row, "ParentOrderID", Nothing)
    _originalApplyDate = DataHelper.TryGetValueFromRow(Of System.Nullable(Of DateTime))(row, "OriginalApplyDate", Nothing)
    ' False is both the unset value and a real value, so an unset flag cannot be told apart from
    ' a stored False.
    _receivedShippingNotification = DataHelper.TryGetValueFromRow(row, "ReceivedShippingNotification", False)
    ' AutoStatus defaults to Integer.MinValue, a value that no AutoStatusEnum member holds.
    _autoStatus = DataHelper.TryGetValueFromRow(row, "AutoStatus", Integer.MinValue)
  End Sub

  ''' <summary>
  ''' Creates a new instance of the <see cref="TransactionSupplyOrder">TransactionSupplyOrder</see> populating values from the reader provided.
  ''' </summary>
  ''' <param name="reader">The <see cref="IDataReader"/> to copy values from.</param>
  Public Sub New(ByVal reader As IDataReader)
    ' This overload always closes the reader after one row. Use it only for single-row results.
    ' A loop over several rows must call the two-argument form with False.
    Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Creates a new instance of the <see cref="TransactionSupplyOrder">TransactionSupplyOrder</see> populating values from the reader provided.
  ''' </summary>
  ''' <param name="reader">The <see cref="IDataReader"/> to copy values from.</param>
  ''' <param name="closeAfterRead">If true, the provided reader will be closed after reading a single row.</param>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
    ' This constructor never calls Read. It takes values from whatever row the reader is on now,
    ' so the caller must move the reader to a row first.
    _concatNo = DataHelper.TryGetValueFromReader(Of String)(reader, "ConcatNo", Nothing)
    ' The reader is asked for the same column names the DataRow constructor uses. A renamed column
    ' must be changed in both loaders, in the dictionary constructor, in Items and in the
    ' PropertyInfo lists.
    _iTransaction_num = DataHelper.TryGetValueFromReader(reader, "iTransaction_num", Long.MinValue)
    _iTransaction_typ = DataHelper.TryGetValueFromReader(reader, "iTransaction_typ", Long.MinValue)
    _iQuote_num = DataHelper.TryGetValueFromReader(reader, "iQuote_num", Integer.MinValue)
    _iOrder_typ = DataHelper.TryGetValueFromReader(reader, "iOrder_typ", Integer.MinValue)
    _iStatus_typ = DataHelper.TryGetValueFromReader(reader, "iStatus_typ", Integer.MinValue)
    ' Dates from the reader fall back to MxConstants.DATETIME_NULL, matching the DataRow
    ' constructor and Empty, not the DateTime.MinValue that New() leaves.
    _iEntry_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iEntry_dt", MxConstants.DATETIME_NULL)
    _iApply_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iApply_dt", MxConstants.DATETIME_NULL)
    _iRequired_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iRequired_dt", MxConstants.DATETIME_NULL)
    _iReceived_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iReceived_dt", MxConstants.DATETIME_NULL)
    _iDue_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iDue_dt", MxConstants.DATETIME_NULL)
    _sTax_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sTax_cd", Nothing)
    _iTerms_cd = DataHelper.TryGetValueFromReader(reader, "iTerms_cd", Integer.MinValue)
    _sPosting_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sPosting_cd", Nothing)
    _sSalesrep_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sSalesrep_cd", Nothing)
    _sDunn_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sDunn_cd", Nothing)
    _sPrice_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sPrice_cd", Nothing)
    ' Reader amounts use the same Decimal.MinValue defaults as the DataRow constructor, so an
    ' instance from either loader carries the same sentinels for the same missing columns.
    _mTaxable_amt = DataHelper.TryGetValueFromReader(reader, "mTaxable_amt", Decimal.MinValue)
    _mNonTaxable_amt = DataHelper.TryGetValueFromReader(reader, "mNonTaxable_amt", Decimal.MinValue)
    _mTax_amt = DataHelper.TryGetValueFromReader(reader, "mTax_amt", Decimal.MinValue)
    _mFreight_amt = DataHelper.TryGetValueFromReader(reader, "mFreight_amt", Decimal.MinValue)
    _mTotal_amt = DataHelper.TryGetValueFromReader(reader, "mTotal_amt", Decimal.MinValue)
    _mPaid_amt = DataHelper.TryGetValueFromReader(reader, "mPaid_amt", Decimal.MinValue)
    _mDue_amt = DataHelper.TryGetValueFromReader(reader, "mDue_amt", Decimal.MinValue)
    ' mBlanket_amt again defaults to zero, so a missing blanket amount from the reader is
    ' indistinguishable from a stored zero.
    _mBlanket_amt = DataHelper.TryGetValueFromReader(reader, "mBlanket_amt", Decimal.Zero)
    _mShipped_amt = DataHelper.TryGetValueFromReader(reader, "mShipped_amt", Decimal.MinValue)
    _mDiscount_amt = DataHelper.TryGetValueFromReader(reader, "mDiscount_amt", Decimal.MinValue)
    ' fTax_pc falls back to Double.MinValue here too. Check for it before using the rate in a
    ' calculation.
    _fTax_pc = DataHelper.TryGetValueFromReader(reader, "fTax_pc", Double.MinValue)
    _sCustomer_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomer_cd", Nothing)
    _sCustomer_nm = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomer_nm", Nothing)
    _sCustomerAttn = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomerAttn", Nothing)
    _sCustomerAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomerAddress1", Nothing)
    _sCustomerAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomerAddress2", Nothing)
    _sCustomerAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomerAddress3", Nothing)
    _sShipTo_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipTo_cd", Nothing)
    _sShipToAttn = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipToAttn", Nothing)
    _sShipTo_nm = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipTo_nm", Nothing)
    _sShipToAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipToAddress1", Nothing)
    _sShipToAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipToAddress2", Nothing)
    _sShipToAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipToAddress3", Nothing)
    _sYourReference = DataHelper.TryGetValueFromReader(Of String)(reader, "sYourReference", Nothing)
    _sComment = DataHelper.TryGetValueFromReader(Of String)(reader, "sComment", Nothing)
    _sVia_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sVia_cd", Nothing)
    _sFob_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sFob_cd", Nothing)
    _sLocation_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sLocation_cd", Nothing)
    _iToApprove_num = DataHelper.TryGetValueFromReader(reader, "iToApprove_num", Integer.MinValue)
    _iNextLine_id = DataHelper.TryGetValueFromReader(reader, "iNextLine_id", Integer.MinValue)
    _sReference = DataHelper.TryGetValueFromReader(Of String)(reader, "sReference", Nothing)
    _sUserApproved = DataHelper.TryGetValueFromReader(Of String)(reader, "sUserApproved", Nothing)
    _iRecurring_typ = DataHelper.TryGetValueFromReader(reader, "iRecurring_typ", Integer.MinValue)
    _iToRecur_num = DataHelper.TryGetValueFromReader(reader, "iToRecur_num", Integer.MinValue)
    ' iToRecur_dt is read as an Integer from the reader as well. A DateTime column of that name
    ' would not match the Integer type requested here.
    _iToRecur_dt = DataHelper.TryGetValueFromReader(reader, "iToRecur_dt", Integer.MinValue)
    _iSplitComm_fl = DataHelper.TryGetValueFromReader(reader, "iSplitComm_fl", Integer.MinValue)
    _iPrinted_num = DataHelper.TryGetValueFromReader(reader, "iPrinted_num", Integer.MinValue)
    _iToBeInvoiced_num = DataHelper.TryGetValueFromReader(reader, "iToBeInvoiced_num", Integer.MinValue)
    _iInvoiced_num = DataHelper.TryGetValueFromReader(reader, "iInvoiced_num", Integer.MinValue)
    _iSource_typ = DataHelper.TryGetValueFromReader(reader, "iSource_typ", Integer.MinValue)
    _iSource_num = DataHelper.TryGetValueFromReader(reader, "iSource_num", Integer.MinValue)
    _dtPost_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "dtPost_dt", MxConstants.DATETIME_NULL)
    _dtLastUpdate_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "dtLastUpdate_dt", MxConstants.DATETIME_NULL)
    ' EntityID from the reader falls back to Long.MinValue, the same value Empty assigns.
    _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
    _sCommentForOrder = DataHelper.TryGetValueFromReader(Of String)(reader, "sCommentForOrder", Nothing)
    _sStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "sStatus", Nothing)
    _iShipmentOrder = DataHelper.TryGetValueFromReader(reader, "iShipmentOrder", Integer.MinValue)
    _sOrderNote = DataHelper.TryGetValueFromReader(Of String)(reader, "sOrderNote", Nothing)
    ' sVendor_cd is read as a Long from the reader. Its default, Long.MinValue, sets the type of
    ' the read.
    _sVendor_cd = DataHelper.TryGetValueFromReader(reader, "sVendor_cd", Long.MinValue)
    _sVendor_nm = DataHelper.TryGetValueFromReader(Of String)(reader, "sVendor_nm", Nothing)
    _sVendorAttn = DataHelper.TryGetValueFromReader(Of String)(reader, "sVendorAttn", Nothing)
    _sVendorAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "sVendorAddress1", Nothing)
    _sVendorAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "sVendorAddress2", Nothing)
    _sVendorAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "sVendorAddress3", Nothing)
    ' The stage flags, dates and By names are read in the same order and with the same defaults as
    ' in the DataRow constructor.
    _distributionPrintOrder = DataHelper.TryGetValueFromReader(reader, "DistributionPrintOrder", Integer.MinValue)
    _distributionPrintOrderDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionPrintOrderDate", MxConstants.DATETIME_NULL)
    _distributionPrintOrderBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionPrintOrderBy", Nothing)
    _distributionVendorAcknowledge = DataHelper.TryGetValueFromReader(reader, "DistributionVendorAcknowledge", Integer.MinValue)
    _distributionVendorAcknowledgeDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionVendorAcknowledgeDate", MxConstants.DATETIME_NULL)
    _distributionVendorAcknowledgeBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionVendorAcknowledgeBy", Nothing)
    _distributionGoodsDispatched = DataHelper.TryGetValueFromReader(reader, "DistributionGoodsDispatched", Integer.MinValue)
    _distributionGoodsDispatchedDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionGoodsDispatchedDate", MxConstants.DATETIME_NULL)
    _distributionGoodsDispatchedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionGoodsDispatchedBy", Nothing)
    _distributionGoodsReceived = DataHelper.TryGetValueFromReader(reader, "DistributionGoodsReceived", Integer.MinValue)
    _distributionGoodsReceivedDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionGoodsReceivedDate", MxConstants.DATETIME_NULL)
    _distributionGoodsReceivedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionGoodsReceivedBy", Nothing)
    ' TransactionSalesOrderID is read between the goods-received and print-invoice stages,
    ' matching the column order of the other loaders.
    _transactionSalesOrderID = DataHelper.TryGetValueFromReader(reader, "TransactionSalesOrderID", Long.MinValue)
    _distributionPrintInvoice = DataHelper.TryGetValueFromReader(reader, "DistributionPrintInvoice", Integer.MinValue)
    _distributionPrintInvoiceDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionPrintInvoiceDate", MxConstants.DATETIME_NULL)
    _distributionPrintInvoiceBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionPrintInvoiceBy", Nothing)
    _distributionAuthorised = DataHelper.TryGetValueFromReader(reader, "DistributionAuthorised", Integer.MinValue)
    _distributionAuthorisedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionAuthorisedBy", Nothing)
    _distributionAuthoriseDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
    _sLastUpdate_id = DataHelper.TryGetValueFromReader(Of String)(reader, "sLastUpdate_id", Nothing)
    _distributionPayment = DataHelper.TryGetValueFromReader(reader, "DistributionPayment", Integer.MinValue)
    _distributionPaymentBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionPaymentBy", Nothing)
    _distributionPaymentDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionPaymentDate", MxConstants.DATETIME_NULL)
    _blanketOrderNo = DataHelper.TryGetValueFromReader(Of String)(reader, "BlanketOrderNo", Nothing)
    _createdFromOrder = DataHelper.TryGetValueFromReader(reader, "CreatedFromOrder", Long.MinValue)
    _consolidatedInvoiceNum = DataHelper.TryGetValueFromReader(Of String)(reader, "ConsolidatedInvoiceNum", Nothing)
    _approvedForPayment = DataHelper.TryGetValueFromReader(reader, "ApprovedForPayment", Integer.MinValue)
    _invoiceReconComment = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceReconComment", Nothing)
    ' The invoice amounts use the Decimal.MinValue sentinel from the reader too.
    _invoiceAmount = DataHelper.TryGetValueFromReader(reader, "InvoiceAmount", Decimal.MinValue)
    _invoiceTaxAmount = DataHelper.TryGetValueFromReader(reader, "InvoiceTaxAmount", Decimal.MinValue)
    ' CType(0, Byte) keeps these two reads typed as Byte, matching their fields.
    _overWriteTax = DataHelper.TryGetValueFromReader(reader, "OverWriteTax", CType(0, Byte))
    _freightTaxable = DataHelper.TryGetValueFromReader(reader, "FreightTaxable", CType(0, Byte))
    _mFreightTax_amt = DataHelper.TryGetValueFromReader(reader, "mFreightTax_amt", Decimal.MinValue)
    _orderClassID = DataHelper.TryGetValueFromReader(reader, "OrderClassID", Integer.MinValue)
    _tranCount = DataHelper.TryGetValueFromReader(reader, "TranCount", Integer.MinValue)
    _tranMin = DataHelper.TryGetValueFromReader(reader, "TranMin", Long.MinValue)
    _tranMax = DataHelper.TryGetValueFromReader(reader, "TranMax", Long.MinValue)
    ' ExtendScheduleReceiveDateByHour falls back to zero here, as in every other source.
    _extendScheduleReceiveDateByHour = DataHelper.TryGetValueFromReader(reader, "ExtendScheduleReceiveDateByHour", 0)
    _receivingComments = DataHelper.TryGetValueFromReader(Of String)(reader, "ReceivingComments", Nothing)
    ' Title is not read here, so after this constructor it stays Nothing even when the reader
    ' has a Title column. The DataRow and dictionary constructors do set it.
    _splitOrder = DataHelper.TryGetValueFromReader(reader, "SplitOrder", Short.MinValue)
    ' The Nullable reads keep a missing ParentOrderID or OriginalApplyDate as an empty Nullable,
    ' as the DataRow constructor does.
    _parentOrderID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Long))(reader, "ParentOrderID", Nothing)
    _originalApplyDate = DataHelper.TryGetValueFromReader(Of System.Nullable(Of DateTime))(reader, "OriginalApplyDate", Nothing)
    ' ReceivedShippingNotification falls back to False, so a missing column reads the same as a
    ' stored False.
    _receivedShippingNotification = DataHelper.TryGetValueFromReader(reader, "ReceivedShippingNotification", False)
    _autoStatus = DataHelper.TryGetValueFromReader(reader, "AutoStatus", Integer.MinValue)

    ' Once the reader is closed, no later rows can be read from it. With closeAfterRead False,
    ' the caller keeps ownership of the reader and must close it.
    If (closeAfterRead) Then
      ' An exception from any read above skips this line, so the reader stays open whatever
      ' closeAfterRead says. A caller that must release the reader on failure needs its own
      ' Try/Finally or Using block.
      reader.Close()
    End If
  End Sub

  ''' <summary>
  ''' Creates a new instance of the <see cref="TransactionSupplyOrder">TransactionSupplyOrder</see> populating values from the dictionary provided.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    ' Strings default to String.Empty here, not Nothing as in the DataRow and reader
    ' constructors. The same missing key therefore gives an empty string from a dictionary and
    ' Nothing from a row. Code that tests Is Nothing sees the two sources differently.
    _concatNo = DataHelper.TryGetValueFromDictionary(dictionary, _
        "ConcatNo", String.Empty)
    ' Numbers and dates from the dictionary use the same MinValue and DATETIME_NULL defaults as
    ' the other loaders. Only the string defaults differ.
    _iTransaction_num = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iTransaction_num", Long.MinValue)
    _iTransaction_typ = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iTransaction_typ", Long.MinValue)
    _iQuote_num = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iQuote_num", Integer.MinValue)
    _iOrder_typ = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iOrder_typ", Integer.MinValue)
    _iStatus_typ = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iStatus_typ", Integer.MinValue)
    ' Dates keep the explicit Of DateTime here as well, so the read is typed DateTime whatever
    ' MxConstants.DATETIME_NULL is declared as.
    _iEntry_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "iEntry_dt", MxConstants.DATETIME_NULL)
    _iApply_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "iApply_dt", MxConstants.DATETIME_NULL)
    _iRequired_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "iRequired_dt", MxConstants.DATETIME_NULL)
    _iReceived_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "iReceived_dt", MxConstants.DATETIME_NULL)
    _iDue_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "iDue_dt", MxConstants.DATETIME_NULL)
    ' No type argument is needed for strings here, because the String.Empty default lets VB
    ' infer String.
    _sTax_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sTax_cd", String.Empty)
    ' iTerms_cd again falls back to Integer.MinValue, not to String.Empty like the string codes on
    ' either side of it.
    _iTerms_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iTerms_cd", Integer.MinValue)
    _sPosting_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sPosting_cd", String.Empty)
    _sSalesrep_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sSalesrep_cd", String.Empty)
    _sDunn_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sDunn_cd", String.Empty)
    _sPrice_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sPrice_cd", String.Empty)
    ' The dictionary amounts fall back to Decimal.MinValue, matching the row and reader loaders
    ' and Empty.
    _mTaxable_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mTaxable_amt", Decimal.MinValue)
    _mNonTaxable_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mNonTaxable_amt", Decimal.MinValue)
    _mTax_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mTax_amt", Decimal.MinValue)
    _mFreight_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mFreight_amt", Decimal.MinValue)
    _mTotal_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mTotal_amt", Decimal.MinValue)
    _mPaid_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mPaid_amt", Decimal.MinValue)
    _mDue_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mDue_amt", Decimal.MinValue)
    ' mBlanket_amt falls back to zero from the dictionary too, so every source agrees on its unset
    ' value.
    _mBlanket_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mBlanket_amt", Decimal.Zero)
    _mShipped_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mShipped_amt", Decimal.MinValue)
    _mDiscount_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mDiscount_amt", Decimal.MinValue)
    ' fTax_pc falls back to Double.MinValue, as in the other loaders.
    _fTax_pc = DataHelper.TryGetValueFromDictionary(dictionary, _
        "fTax_pc", Double.MinValue)
    ' A missing customer string here becomes String.Empty, so these fields are never Nothing after
    ' this constructor unless the dictionary itself supplies Nothing for a key.
    _sCustomer_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sCustomer_cd", String.Empty)
    _sCustomer_nm = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sCustomer_nm", String.Empty)
    _sCustomerAttn = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sCustomerAttn", String.Empty)
    _sCustomerAddress1 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sCustomerAddress1", String.Empty)
    _sCustomerAddress2 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sCustomerAddress2", String.Empty)
    _sCustomerAddress3 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sCustomerAddress3", String.Empty)
    _sShipTo_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sShipTo_cd", String.Empty)
    _sShipToAttn = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sShipToAttn", String.Empty)
    _sShipTo_nm = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sShipTo_nm", String.Empty)
    _sShipToAddress1 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sShipToAddress1", String.Empty)
    _sShipToAddress2 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sShipToAddress2", String.Empty)
    _sShipToAddress3 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sShipToAddress3", String.Empty)
    _sYourReference = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sYourReference", String.Empty)
    _sComment = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sComment", String.Empty)
    _sVia_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sVia_cd", String.Empty)
    _sFob_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sFob_cd", String.Empty)
    _sLocation_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sLocation_cd", String.Empty)
    _iToApprove_num = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iToApprove_num", Integer.MinValue)
    _iNextLine_id = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iNextLine_id", Integer.MinValue)
    _sReference = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sReference", String.Empty)
    _sUserApproved = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sUserApproved", String.Empty)
    _iRecurring_typ = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iRecurring_typ", Integer.MinValue)
    _iToRecur_num = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iToRecur_num", Integer.MinValue)
    ' iToRecur_dt falls back to Integer.MinValue here, consistent with its Integer type.
    _iToRecur_dt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iToRecur_dt", Integer.MinValue)
    _iSplitComm_fl = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iSplitComm_fl", Integer.MinValue)
    _iPrinted_num = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iPrinted_num", Integer.MinValue)
    _iToBeInvoiced_num = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iToBeInvoiced_num", Integer.MinValue)
    _iInvoiced_num = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iInvoiced_num", Integer.MinValue)
    _iSource_typ = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iSource_typ", Integer.MinValue)
    _iSource_num = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iSource_num", Integer.MinValue)
    _dtPost_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "dtPost_dt", MxConstants.DATETIME_NULL)
    _dtLastUpdate_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "dtLastUpdate_dt", MxConstants.DATETIME_NULL)
    ' The key is EntityID with a capital E, matching the Items key, so an Items dictionary
    ' supplies this value under the expected name.
    _entityID = DataHelper.TryGetValueFromDictionary(dictionary, _
        "EntityID", Long.MinValue)
    _sCommentForOrder = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sCommentForOrder", String.Empty)
    _sStatus = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sStatus", String.Empty)
    _iShipmentOrder = DataHelper.TryGetValueFromDictionary(dictionary, _
        "iShipmentOrder", Integer.MinValue)
    _sOrderNote = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sOrderNote", String.Empty)
    ' sVendor_cd is read as a Long here as well. A dictionary that holds a vendor code as text
    ' under this key does not match the Long type requested.
    _sVendor_cd = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sVendor_cd", Long.MinValue)
    _sVendor_nm = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sVendor_nm", String.Empty)
    _sVendorAttn = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sVendorAttn", String.Empty)
    _sVendorAddress1 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sVendorAddress1", String.Empty)
    _sVendorAddress2 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sVendorAddress2", String.Empty)
    _sVendorAddress3 = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sVendorAddress3", String.Empty)
    ' The stage keys carry the capital D used by Items, and their defaults mirror the other
    ' loaders except for the By strings, which become String.Empty.
    _distributionPrintOrder = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionPrintOrder", Integer.MinValue)
    _distributionPrintOrderDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "DistributionPrintOrderDate", MxConstants.DATETIME_NULL)
    _distributionPrintOrderBy = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionPrintOrderBy", String.Empty)
    _distributionVendorAcknowledge = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionVendorAcknowledge", Integer.MinValue)
    _distributionVendorAcknowledgeDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "DistributionVendorAcknowledgeDate", MxConstants.DATETIME_NULL)
    _distributionVendorAcknowledgeBy = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionVendorAcknowledgeBy", String.Empty)
    _distributionGoodsDispatched = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionGoodsDispatched", Integer.MinValue)
    _distributionGoodsDispatchedDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "DistributionGoodsDispatchedDate", MxConstants.DATETIME_NULL)
    _distributionGoodsDispatchedBy = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionGoodsDispatchedBy", String.Empty)
    _distributionGoodsReceived = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionGoodsReceived", Integer.MinValue)
    _distributionGoodsReceivedDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "DistributionGoodsReceivedDate", MxConstants.DATETIME_NULL)
    _distributionGoodsReceivedBy = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionGoodsReceivedBy", String.Empty)
    ' TransactionSalesOrderID falls back to Long.MinValue here too.
    _transactionSalesOrderID = DataHelper.TryGetValueFromDictionary(dictionary, _
        "TransactionSalesOrderID", Long.MinValue)
    _distributionPrintInvoice = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionPrintInvoice", Integer.MinValue)
    _distributionPrintInvoiceDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "DistributionPrintInvoiceDate", MxConstants.DATETIME_NULL)
    _distributionPrintInvoiceBy = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionPrintInvoiceBy", String.Empty)
    _distributionAuthorised = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionAuthorised", Integer.MinValue)
    _distributionAuthorisedBy = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionAuthorisedBy", String.Empty)
    _distributionAuthoriseDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
    _sLastUpdate_id = DataHelper.TryGetValueFromDictionary(dictionary, _
        "sLastUpdate_id", String.Empty)
    _distributionPayment = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionPayment", Integer.MinValue)
    _distributionPaymentBy = DataHelper.TryGetValueFromDictionary(dictionary, _
        "DistributionPaymentBy", String.Empty)
    _distributionPaymentDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, _
        "DistributionPaymentDate", MxConstants.DATETIME_NULL)
    ' BlanketOrderNo becomes String.Empty when missing, while mBlanket_amt becomes zero. The two
    ' are read independently.
    _blanketOrderNo = DataHelper.TryGetValueFromDictionary(dictionary, _
        "BlanketOrderNo", String.Empty)
    _createdFromOrder = DataHelper.TryGetValueFromDictionary(dictionary, _
        "CreatedFromOrder", Long.MinValue)
    _consolidatedInvoiceNum = DataHelper.TryGetValueFromDictionary(dictionary, _
        "ConsolidatedInvoiceNum", String.Empty)
    _approvedForPayment = DataHelper.TryGetValueFromDictionary(dictionary, _
        "ApprovedForPayment", Integer.MinValue)
    _invoiceReconComment = DataHelper.TryGetValueFromDictionary(dictionary, _
        "InvoiceReconComment", String.Empty)
    _invoiceAmount = DataHelper.TryGetValueFromDictionary(dictionary, _
        "InvoiceAmount", Decimal.MinValue)
    _invoiceTaxAmount = DataHelper.TryGetValueFromDictionary(dictionary, _
        "InvoiceTaxAmount", Decimal.MinValue)
    ' The Byte flags fall back to zero, matching the other sources and Empty.
    _overWriteTax = DataHelper.TryGetValueFromDictionary(dictionary, _
        "OverWriteTax", CType(0, Byte))
    _freightTaxable = DataHelper.TryGetValueFromDictionary(dictionary, _
        "FreightTaxable", CType(0, Byte))
    _mFreightTax_amt = DataHelper.TryGetValueFromDictionary(dictionary, _
        "mFreightTax_amt", Decimal.MinValue)
    _orderClassID = DataHelper.TryGetValueFromDictionary(dictionary, _
        "OrderClassID", Integer.MinValue)
    _tranCount = DataHelper.TryGetValueFromDictionary(dictionary, _
        "TranCount", Integer.MinValue)
    _tranMin = DataHelper.TryGetValueFromDictionary(dictionary, _
        "TranMin", Long.MinValue)
    _tranMax = DataHelper.TryGetValueFromDictionary(dictionary, _
        "TranMax", Long.MinValue)
    ' ExtendScheduleReceiveDateByHour falls back to zero here as in every other source, so zero is
    ' its unset value everywhere.
    _extendScheduleReceiveDateByHour = DataHelper.TryGetValueFromDictionary(dictionary, _
        "ExtendScheduleReceiveDateByHour", 0)
    _receivingComments = DataHelper.TryGetValueFromDictionary(dictionary, _
        "ReceivingComments", String.Empty)
    ' Title is read here with a String.Empty default, so after this constructor it matches the
    ' String.Empty that Empty assigns.
    _title = DataHelper.TryGetValueFromDictionary(dictionary, _
        "Title", String.Empty)
    ' Int16.MinValue is the same value as the Short.MinValue the other loaders use.
    _splitOrder = DataHelper.TryGetValueFromDictionary(dictionary, _
        "SplitOrder", Int16.MinValue)
    ' Explicit Nullable typing keeps a missing key as an empty Nullable, not zero.
    _parentOrderID = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of Long))(dictionary, _
        "ParentOrderID", Nothing)
    ' OriginalApplyDate, like ParentOrderID, stays an empty Nullable when its key is missing.
    _originalApplyDate = DataHelper.TryGetValueFromDictionary(Of System.Nullable(Of DateTime))(dictionary, _
        "OriginalApplyDate", Nothing)
    ' CType(Nothing, Boolean) is False, the same default the DataRow and reader constructors
    ' pass.
    _receivedShippingNotification = DataHelper.TryGetValueFromDictionary(dictionary, _
        "ReceivedShippingNotification", CType(Nothing, Boolean))
    ' AutoStatus falls back to Integer.MinValue, as in the other loaders and Empty.
    _autoStatus = DataHelper.TryGetValueFromDictionary(dictionary, _
        "AutoStatus", Integer.MinValue)
  End Sub

#End Region

#Region "Fields"
  ''' <summary>
  ''' The backing fields are hidden from the debugger so that only the properties show. Inspect
  ''' values through the properties.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concatNo As String
  ''' <summary>
  ''' Long field, zero after New() and Long.MinValue when loaded without a value or taken from
  ''' Empty.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTransaction_num As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTransaction_typ As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iQuote_num As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iOrder_typ As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iStatus_typ As Integer
  ''' <summary>
  ''' This and the four fields after it are DateTime despite the i prefix. Their equality follows
  ''' DateTime.Equals, which compares ticks.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iEntry_dt As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iApply_dt As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iRequired_dt As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iReceived_dt As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iDue_dt As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sTax_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTerms_cd As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sPosting_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSalesrep_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sDunn_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sPrice_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTaxable_amt As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mNonTaxable_amt As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTax_amt As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mFreight_amt As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTotal_amt As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mPaid_amt As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mDue_amt As Decimal
  ''' <summary>
  ''' This initialiser and the one on _extendScheduleReceiveDateByHour are the only ones. After
  ''' New() the other numbers are zero, strings are Nothing and dates are DateTime.MinValue, not
  ''' the sentinels Empty uses. A new instance is therefore not equal to Empty field by field.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mBlanket_amt As Decimal = 0.0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mShipped_amt As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mDiscount_amt As Decimal
  ''' <summary>
  ''' A Double, the only floating-point field in the class. All the money fields are Decimal.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fTax_pc As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sCustomer_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sCustomer_nm As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sCustomerAttn As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sCustomerAddress1 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sCustomerAddress2 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sCustomerAddress3 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sShipTo_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sShipToAttn As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sShipTo_nm As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sShipToAddress1 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sShipToAddress2 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sShipToAddress3 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sYourReference As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sComment As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sVia_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sFob_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sLocation_cd As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iToApprove_num As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iNextLine_id As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sReference As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sUserApproved As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iRecurring_typ As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iToRecur_num As Integer
  ''' <summary>
  ''' An Integer despite the _dt suffix. It is compared and stored as a number, not as a date.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iToRecur_dt As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iSplitComm_fl As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iPrinted_num As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iToBeInvoiced_num As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iInvoiced_num As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iSource_typ As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iSource_num As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dtPost_dt As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dtLastUpdate_dt As DateTime
  ''' <summary>
  ''' Stored under the property name EntityID and the Items key EntityID.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sCommentForOrder As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sStatus As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iShipmentOrder As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sOrderNote As String
  ''' <summary>
  ''' A Long despite the s prefix. Its neighbours holding vendor name and address are strings.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sVendor_cd As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sVendor_nm As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sVendorAttn As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sVendorAddress1 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sVendorAddress2 As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sVendorAddress3 As String
  ''' <summary>
  ''' Each stage uses three fields, an Integer flag, a DateTime and a By string, and each field has
  ''' its own setter and event.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPrintOrder As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPrintOrderDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPrintOrderBy As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionVendorAcknowledge As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionVendorAcknowledgeDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionVendorAcknowledgeBy As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionGoodsDispatched As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionGoodsDispatchedDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionGoodsDispatchedBy As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionGoodsReceived As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionGoodsReceivedDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionGoodsReceivedBy As String
  ''' <summary>
  ''' A Long link to another order, placed among the stage fields.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSalesOrderID As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPrintInvoice As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPrintInvoiceDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPrintInvoiceBy As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionAuthorised As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionAuthorisedBy As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionAuthoriseDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sLastUpdate_id As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPayment As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPaymentBy As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _distributionPaymentDate As DateTime
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _blanketOrderNo As String
  ''' <summary>
  ''' A Long link with a MinValue sentinel, unlike _parentOrderID below, which is Nullable.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _createdFromOrder As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _consolidatedInvoiceNum As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _approvedForPayment As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceReconComment As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceAmount As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceTaxAmount As Decimal
  ''' <summary>
  ''' A Byte holds 0 to 255, with no unset value apart from zero.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overWriteTax As Byte
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _freightTaxable As Byte
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mFreightTax_amt As Decimal
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderClassID As Integer
  ''' <summary>
  ''' _tranCount is an Integer, while _tranMin and _tranMax are Longs.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tranCount As Integer
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tranMin As Long
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tranMax As Long
  ''' <summary>
  ''' Zero here matches the loaders' default, so a default-constructed instance and a loaded one
  ''' agree on this field.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _extendScheduleReceiveDateByHour As Integer = 0
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receivingComments As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _title As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _splitOrder As Short
  ''' <summary>
  ''' The two Nullable fields start empty after New(). They are the only fields that can be truly
  ''' unset without a sentinel.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentOrderID As System.Nullable(Of Long)
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _originalApplyDate As System.Nullable(Of DateTime)
  ''' <summary>
  ''' A Boolean with no unset state. False after New() is the same value the loaders use when the
  ''' column is missing.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receivedShippingNotification As Boolean
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoStatus As Integer
  ''' <summary>
  ''' _empty is Shared, so it is not part of an instance's serialized state and is rebuilt on
  ''' first use in each application domain.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionSupplyOrder
  ''' <summary>
  ''' Nothing means the Items snapshot must be rebuilt. Every setter sets it back to Nothing
  ''' when its value changes. The field carries no NonSerialized attribute, so
  ''' a cached snapshot is serialized along with the instance.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

  ''' <summary>
  ''' ConcatNo keeps its capital C in the Items key, the event name and both PropertyInfo lists,
  ''' even though the field is _concatNo.
  ''' </summary>
  Public Overridable Property ConcatNo() As String
    Get
      Return _concatNo
    End Get
    Set(ByVal value As String)
      ' Order matters in this test. The first clause catches a Nothing field receiving a value,
      ' so the second clause only calls _concatNo.Equals when _concatNo is not Nothing or when
      ' value is Nothing, and in that second case the value check stops it first. This is what
      ' keeps Equals from being called on a Nothing field. String.Equals is ordinal and
      ' case-sensitive, so "ab" set to "AB" counts as a change. Nothing and String.Empty also
      ' count as different values, so an empty string set over Nothing raises the event.
      If _concatNo Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _concatNo.Equals(value)) OrElse _
        (value Is Nothing AndAlso _concatNo IsNot Nothing) Then

        _concatNo = value

        ' The event fires after the cache is cleared. A handler that reads Items while the
        ' event is running gets the dictionary rebuilt from the new field values.
        _items = Nothing
        OnPropertyChanged("ConcatNo")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Every property here is Overridable. A subclass override that does not call MyBase skips the
  ''' change test, the cache reset and the event, while Items still reads the base field directly.
  ''' </summary>
  Public Overridable Property iTransaction_num() As Long
    Get
      Return _iTransaction_num
    End Get
    Set(ByVal value As Long)
      ' CObj on a value type always boxes to a non-Nothing object. That makes the first and
      ' third clauses false for Long, so only the Equals comparison decides. Assigning the value
      ' already held raises no event and keeps the cached Items, which is why reassigning a
      ' sentinel on Empty is silent.
      If CObj(_iTransaction_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iTransaction_num.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iTransaction_num) IsNot Nothing) Then

        ' The field is written before _items is cleared and the event is raised, so a handler
        ' reading iTransaction_num through the getter sees the new value.
        _iTransaction_num = value

        _items = Nothing
        ' The event name is a literal string. Renaming the property does not change this string or
        ' the Items key, so both must be edited by hand to keep them in step.
        OnPropertyChanged("iTransaction_num")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Although named as a type code, this is a Long. Its unset value is Long.MinValue,
  ''' -9223372036854775808, and negating that value throws OverflowException.
  ''' </summary>
  Public Overridable Property iTransaction_typ() As Long
    Get
      Return _iTransaction_typ
    End Get
    Set(ByVal value As Long)
      If CObj(_iTransaction_typ) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iTransaction_typ.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iTransaction_typ) IsNot Nothing) Then

        _iTransaction_typ = value

        _items = Nothing
        OnPropertyChanged("iTransaction_typ")

      End If
    End Set
  End Property


  ''' <summary>
  ''' An unset iQuote_num is Integer.MinValue. A test such as iQuote_num &gt; 0 excludes it, but
  ''' iQuote_num &lt;&gt; 0 does not.
  ''' </summary>
  Public Overridable Property iQuote_num() As Integer
    Get
      Return _iQuote_num
    End Get
    Set(ByVal value As Integer)
      If CObj(_iQuote_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iQuote_num.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iQuote_num) IsNot Nothing) Then

        _iQuote_num = value

        _items = Nothing
        OnPropertyChanged("iQuote_num")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Any Integer is accepted. Nothing checks the value against a fixed list of order types.
  ''' </summary>
  Public Overridable Property iOrder_typ() As Integer
    Get
      Return _iOrder_typ
    End Get
    Set(ByVal value As Integer)
      If CObj(_iOrder_typ) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iOrder_typ.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iOrder_typ) IsNot Nothing) Then

        _iOrder_typ = value

        _items = Nothing
        OnPropertyChanged("iOrder_typ")

      End If
    End Set
  End Property


  ''' <summary>
  ''' iStatus_typ is independent of the sStatus string and of AutoStatus. Setting one never changes
  ''' the others.
  ''' </summary>
  Public Overridable Property iStatus_typ() As Integer
    Get
      Return _iStatus_typ
    End Get
    Set(ByVal value As Integer)
      If CObj(_iStatus_typ) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iStatus_typ.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iStatus_typ) IsNot Nothing) Then

        _iStatus_typ = value

        _items = Nothing
        OnPropertyChanged("iStatus_typ")

      End If
    End Set
  End Property


  ''' <summary>
  ''' DateTime.Equals compares ticks only. Assigning the same instant with a different Kind raises
  ''' no event and keeps the old Kind.
  ''' </summary>
  Public Overridable Property iEntry_dt() As DateTime
    Get
      Return _iEntry_dt
    End Get
    Set(ByVal value As DateTime)
      If CObj(_iEntry_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iEntry_dt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iEntry_dt) IsNot Nothing) Then

        _iEntry_dt = value

        _items = Nothing
        OnPropertyChanged("iEntry_dt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' iApply_dt and OriginalApplyDate are separate fields. Changing iApply_dt leaves
  ''' OriginalApplyDate as it was, and only OriginalApplyDate is Nullable.
  ''' </summary>
  Public Overridable Property iApply_dt() As DateTime
    Get
      Return _iApply_dt
    End Get
    Set(ByVal value As DateTime)
      If CObj(_iApply_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iApply_dt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iApply_dt) IsNot Nothing) Then

        _iApply_dt = value

        _items = Nothing
        OnPropertyChanged("iApply_dt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' iRequired_dt is stored as given. No property here adds ExtendScheduleReceiveDateByHour to it.
  ''' </summary>
  Public Overridable Property iRequired_dt() As DateTime
    Get
      Return _iRequired_dt
    End Get
    Set(ByVal value As DateTime)
      If CObj(_iRequired_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iRequired_dt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iRequired_dt) IsNot Nothing) Then

        _iRequired_dt = value

        _items = Nothing
        OnPropertyChanged("iRequired_dt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' iReceived_dt and DistributionGoodsReceivedDate are set separately. Assigning one does not
  ''' update the other.
  ''' </summary>
  Public Overridable Property iReceived_dt() As DateTime
    Get
      Return _iReceived_dt
    End Get
    Set(ByVal value As DateTime)
      If CObj(_iReceived_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iReceived_dt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iReceived_dt) IsNot Nothing) Then

        _iReceived_dt = value

        _items = Nothing
        OnPropertyChanged("iReceived_dt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' iDue_dt is not derived from iApply_dt and iTerms_cd. It holds whatever was loaded or assigned.
  ''' </summary>
  Public Overridable Property iDue_dt() As DateTime
    Get
      Return _iDue_dt
    End Get
    Set(ByVal value As DateTime)
      If CObj(_iDue_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iDue_dt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iDue_dt) IsNot Nothing) Then

        _iDue_dt = value

        _items = Nothing
        OnPropertyChanged("iDue_dt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' As with every string property, Nothing and String.Empty are different values to this setter.
  ''' Switching between them raises PropertyChanged and clears the Items cache.
  ''' </summary>
  Public Overridable Property sTax_cd() As String
    Get
      Return _sTax_cd
    End Get
    Set(ByVal value As String)
      If _sTax_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sTax_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sTax_cd IsNot Nothing) Then

        _sTax_cd = value

        _items = Nothing
        OnPropertyChanged("sTax_cd")

      End If
    End Set
  End Property


  ''' <summary>
  ''' A numeric code, unlike the string _cd properties around it. Its unset value is
  ''' Integer.MinValue, so formatting it directly shows -2147483648.
  ''' </summary>
  Public Overridable Property iTerms_cd() As Integer
    Get
      Return _iTerms_cd
    End Get
    Set(ByVal value As Integer)
      If CObj(_iTerms_cd) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iTerms_cd.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iTerms_cd) IsNot Nothing) Then

        _iTerms_cd = value

        _items = Nothing
        OnPropertyChanged("iTerms_cd")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Trailing spaces count as a difference. For example, 'A ' set over 'A' raises PropertyChanged
  ''' and clears Items.
  ''' </summary>
  Public Overridable Property sPosting_cd() As String
    Get
      Return _sPosting_cd
    End Get
    Set(ByVal value As String)
      If _sPosting_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sPosting_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sPosting_cd IsNot Nothing) Then

        _sPosting_cd = value

        _items = Nothing
        OnPropertyChanged("sPosting_cd")

      End If
    End Set
  End Property


  ''' <summary>
  ''' The setter neither trims nor validates. The string is stored exactly as given.
  ''' </summary>
  Public Overridable Property sSalesrep_cd() As String
    Get
      Return _sSalesrep_cd
    End Get
    Set(ByVal value As String)
      If _sSalesrep_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sSalesrep_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sSalesrep_cd IsNot Nothing) Then

        _sSalesrep_cd = value

        _items = Nothing
        OnPropertyChanged("sSalesrep_cd")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Assigning an equal string from a different instance raises nothing, because Equals compares
  ''' characters, not references.
  ''' </summary>
  Public Overridable Property sDunn_cd() As String
    Get
      Return _sDunn_cd
    End Get
    Set(ByVal value As String)
      If _sDunn_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sDunn_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sDunn_cd IsNot Nothing) Then

        _sDunn_cd = value

        _items = Nothing
        OnPropertyChanged("sDunn_cd")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Assigning Nothing over a non-empty code is caught by the third clause. The field then holds
  ''' Nothing, even if it was first loaded with String.Empty.
  ''' </summary>
  Public Overridable Property sPrice_cd() As String
    Get
      Return _sPrice_cd
    End Get
    Set(ByVal value As String)
      If _sPrice_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sPrice_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sPrice_cd IsNot Nothing) Then

        _sPrice_cd = value

        _items = Nothing
        OnPropertyChanged("sPrice_cd")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Decimal.Equals compares numeric value and ignores scale, so 1.0 set over 1.00 counts as
  ''' unchanged. The stored value keeps its old scale of two digits.
  ''' </summary>
  Public Overridable Property mTaxable_amt() As Decimal
    Get
      Return _mTaxable_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mTaxable_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mTaxable_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mTaxable_amt) IsNot Nothing) Then

        _mTaxable_amt = value

        _items = Nothing
        OnPropertyChanged("mTaxable_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' With only one amount unset the sum does not throw. For example, mTaxable_amt 100 plus
  ''' mNonTaxable_amt Decimal.MinValue gives a very large negative total, so check both amounts for
  ''' the sentinel before adding.
  ''' </summary>
  Public Overridable Property mNonTaxable_amt() As Decimal
    Get
      Return _mNonTaxable_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mNonTaxable_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mNonTaxable_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mNonTaxable_amt) IsNot Nothing) Then

        _mNonTaxable_amt = value

        _items = Nothing
        OnPropertyChanged("mNonTaxable_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' mTax_amt is not recomputed from mTaxable_amt and fTax_pc. A change to either leaves this
  ''' amount as stored.
  ''' </summary>
  Public Overridable Property mTax_amt() As Decimal
    Get
      Return _mTax_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mTax_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mTax_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mTax_amt) IsNot Nothing) Then

        _mTax_amt = value

        _items = Nothing
        OnPropertyChanged("mTax_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Setting mFreight_amt updates neither mFreightTax_amt nor FreightTaxable.
  ''' </summary>
  Public Overridable Property mFreight_amt() As Decimal
    Get
      Return _mFreight_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mFreight_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mFreight_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mFreight_amt) IsNot Nothing) Then

        _mFreight_amt = value

        _items = Nothing
        OnPropertyChanged("mFreight_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' mTotal_amt is stored as given. Nothing here derives it from the taxable, tax or freight
  ''' amounts, so changing one of those leaves mTotal_amt as it was.
  ''' </summary>
  Public Overridable Property mTotal_amt() As Decimal
    Get
      Return _mTotal_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mTotal_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mTotal_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mTotal_amt) IsNot Nothing) Then

        _mTotal_amt = value

        _items = Nothing
        OnPropertyChanged("mTotal_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' mDue_amt is not derived here from mTotal_amt minus mPaid_amt. Raising mPaid_amt leaves
  ''' mDue_amt unchanged.
  ''' </summary>
  Public Overridable Property mPaid_amt() As Decimal
    Get
      Return _mPaid_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mPaid_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mPaid_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mPaid_amt) IsNot Nothing) Then

        _mPaid_amt = value

        _items = Nothing
        OnPropertyChanged("mPaid_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' A test such as mDue_amt &gt; 0 treats an unset value, Decimal.MinValue, as nothing owed. Test
  ''' for the sentinel first when unset and zero must be told apart.
  ''' </summary>
  Public Overridable Property mDue_amt() As Decimal
    Get
      Return _mDue_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mDue_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mDue_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mDue_amt) IsNot Nothing) Then

        _mDue_amt = value

        _items = Nothing
        OnPropertyChanged("mDue_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' This is the only amount whose unset value is zero. Every source and Empty agree on zero.
  ''' </summary>
  Public Overridable Property mBlanket_amt() As Decimal
    Get
      Return _mBlanket_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mBlanket_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mBlanket_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mBlanket_amt) IsNot Nothing) Then

        _mBlanket_amt = value

        _items = Nothing
        OnPropertyChanged("mBlanket_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' mShipped_amt is not updated by DistributionGoodsDispatched or iShipmentOrder. Each is set
  ''' separately.
  ''' </summary>
  Public Overridable Property mShipped_amt() As Decimal
    Get
      Return _mShipped_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mShipped_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mShipped_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mShipped_amt) IsNot Nothing) Then

        _mShipped_amt = value

        _items = Nothing
        OnPropertyChanged("mShipped_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' The discount is stored as a plain amount. Nothing here applies it to mTotal_amt or checks its
  ''' sign.
  ''' </summary>
  Public Overridable Property mDiscount_amt() As Decimal
    Get
      Return _mDiscount_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mDiscount_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mDiscount_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mDiscount_amt) IsNot Nothing) Then

        _mDiscount_amt = value

        _items = Nothing
        OnPropertyChanged("mDiscount_amt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning either in place
  ''' of its partner raises no event.
  ''' </summary>
  Public Overridable Property fTax_pc() As Double
    Get
      Return _fTax_pc
    End Get
    Set(ByVal value As Double)
      If CObj(_fTax_pc) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _fTax_pc.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_fTax_pc) IsNot Nothing) Then

        _fTax_pc = value

        _items = Nothing
        OnPropertyChanged("fTax_pc")

      End If
    End Set
  End Property


  ''' <summary>
  ''' The customer, ship-to and vendor strings are not linked to each other. Changing sCustomer_cd
  ''' does not refresh sCustomer_nm or the address lines.
  ''' </summary>
  Public Overridable Property sCustomer_cd() As String
    Get
      Return _sCustomer_cd
    End Get
    Set(ByVal value As String)
      If _sCustomer_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sCustomer_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sCustomer_cd IsNot Nothing) Then

        _sCustomer_cd = value

        _items = Nothing
        OnPropertyChanged("sCustomer_cd")

      End If
    End Set
  End Property


  Public Overridable Property sCustomer_nm() As String
    Get
      Return _sCustomer_nm
    End Get
    Set(ByVal value As String)
      If _sCustomer_nm Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sCustomer_nm.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sCustomer_nm IsNot Nothing) Then

        _sCustomer_nm = value

        _items = Nothing
        OnPropertyChanged("sCustomer_nm")

      End If
    End Set
  End Property


  Public Overridable Property sCustomerAttn() As String
    Get
      Return _sCustomerAttn
    End Get
    Set(ByVal value As String)
      If _sCustomerAttn Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sCustomerAttn.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sCustomerAttn IsNot Nothing) Then

        _sCustomerAttn = value

        _items = Nothing
        OnPropertyChanged("sCustomerAttn")

      End If
    End Set
  End Property


  ''' <summary>
  ''' The address lines are three separate strings with no combined property. Code that builds an
  ''' address block must handle lines that are Nothing and lines that are String.Empty.
  ''' </summary>
  Public Overridable Property sCustomerAddress1() As String
    Get
      Return _sCustomerAddress1
    End Get
    Set(ByVal value As String)
      If _sCustomerAddress1 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sCustomerAddress1.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sCustomerAddress1 IsNot Nothing) Then

        _sCustomerAddress1 = value

        _items = Nothing
        OnPropertyChanged("sCustomerAddress1")

      End If
    End Set
  End Property


  Public Overridable Property sCustomerAddress2() As String
    Get
      Return _sCustomerAddress2
    End Get
    Set(ByVal value As String)
      If _sCustomerAddress2 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sCustomerAddress2.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sCustomerAddress2 IsNot Nothing) Then

        _sCustomerAddress2 = value

        _items = Nothing
        OnPropertyChanged("sCustomerAddress2")

      End If
    End Set
  End Property


  Public Overridable Property sCustomerAddress3() As String
    Get
      Return _sCustomerAddress3
    End Get
    Set(ByVal value As String)
      If _sCustomerAddress3 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sCustomerAddress3.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sCustomerAddress3 IsNot Nothing) Then

        _sCustomerAddress3 = value

        _items = Nothing
        OnPropertyChanged("sCustomerAddress3")

      End If
    End Set
  End Property


  ''' <summary>
  ''' The ship-to code is independent of sCustomer_cd. Nothing copies the customer address into
  ''' blank ship-to fields.
  ''' </summary>
  Public Overridable Property sShipTo_cd() As String
    Get
      Return _sShipTo_cd
    End Get
    Set(ByVal value As String)
      If _sShipTo_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sShipTo_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sShipTo_cd IsNot Nothing) Then

        _sShipTo_cd = value

        _items = Nothing
        OnPropertyChanged("sShipTo_cd")

      End If
    End Set
  End Property


  Public Overridable Property sShipToAttn() As String
    Get
      Return _sShipToAttn
    End Get
    Set(ByVal value As String)
      If _sShipToAttn Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sShipToAttn.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sShipToAttn IsNot Nothing) Then

        _sShipToAttn = value

        _items = Nothing
        OnPropertyChanged("sShipToAttn")

      End If
    End Set
  End Property


  Public Overridable Property sShipTo_nm() As String
    Get
      Return _sShipTo_nm
    End Get
    Set(ByVal value As String)
      If _sShipTo_nm Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sShipTo_nm.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sShipTo_nm IsNot Nothing) Then

        _sShipTo_nm = value

        _items = Nothing
        OnPropertyChanged("sShipTo_nm")

      End If
    End Set
  End Property


  Public Overridable Property sShipToAddress1() As String
    Get
      Return _sShipToAddress1
    End Get
    Set(ByVal value As String)
      If _sShipToAddress1 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sShipToAddress1.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sShipToAddress1 IsNot Nothing) Then

        _sShipToAddress1 = value

        _items = Nothing
        OnPropertyChanged("sShipToAddress1")

      End If
    End Set
  End Property


  Public Overridable Property sShipToAddress2() As String
    Get
      Return _sShipToAddress2
    End Get
    Set(ByVal value As String)
      If _sShipToAddress2 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sShipToAddress2.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sShipToAddress2 IsNot Nothing) Then

        _sShipToAddress2 = value

        _items = Nothing
        OnPropertyChanged("sShipToAddress2")

      End If
    End Set
  End Property


  Public Overridable Property sShipToAddress3() As String
    Get
      Return _sShipToAddress3
    End Get
    Set(ByVal value As String)
      If _sShipToAddress3 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sShipToAddress3.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sShipToAddress3 IsNot Nothing) Then

        _sShipToAddress3 = value

        _items = Nothing
        OnPropertyChanged("sShipToAddress3")

      End If
    End Set
  End Property


  ''' <summary>
  ''' sYourReference and sReference are separate strings. Neither falls back to the other when it is
  ''' empty.
  ''' </summary>
  Public Overridable Property sYourReference() As String
    Get
      Return _sYourReference
    End Get
    Set(ByVal value As String)
      If _sYourReference Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sYourReference.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sYourReference IsNot Nothing) Then

        _sYourReference = value

        _items = Nothing
        OnPropertyChanged("sYourReference")

      End If
    End Set
  End Property


  ''' <summary>
  ''' sComment, sCommentForOrder, sOrderNote, ReceivingComments and InvoiceReconComment are five
  ''' separate text fields, each raising its own change event.
  ''' </summary>
  Public Overridable Property sComment() As String
    Get
      Return _sComment
    End Get
    Set(ByVal value As String)
      If _sComment Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sComment.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sComment IsNot Nothing) Then

        _sComment = value

        _items = Nothing
        OnPropertyChanged("sComment")

      End If
    End Set
  End Property


  Public Overridable Property sVia_cd() As String
    Get
      Return _sVia_cd
    End Get
    Set(ByVal value As String)
      If _sVia_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sVia_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sVia_cd IsNot Nothing) Then

        _sVia_cd = value

        _items = Nothing
        OnPropertyChanged("sVia_cd")

      End If
    End Set
  End Property


  Public Overridable Property sFob_cd() As String
    Get
      Return _sFob_cd
    End Get
    Set(ByVal value As String)
      If _sFob_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sFob_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sFob_cd IsNot Nothing) Then

        _sFob_cd = value

        _items = Nothing
        OnPropertyChanged("sFob_cd")

      End If
    End Set
  End Property


  Public Overridable Property sLocation_cd() As String
    Get
      Return _sLocation_cd
    End Get
    Set(ByVal value As String)
      If _sLocation_cd Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sLocation_cd.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sLocation_cd IsNot Nothing) Then

        _sLocation_cd = value

        _items = Nothing
        OnPropertyChanged("sLocation_cd")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Zero and the unset Integer.MinValue are different values here. Code that treats either one as
  ''' nothing to approve must test for both.
  ''' </summary>
  Public Overridable Property iToApprove_num() As Integer
    Get
      Return _iToApprove_num
    End Get
    Set(ByVal value As Integer)
      If CObj(_iToApprove_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iToApprove_num.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iToApprove_num) IsNot Nothing) Then

        _iToApprove_num = value

        _items = Nothing
        OnPropertyChanged("iToApprove_num")

      End If
    End Set
  End Property


  Public Overridable Property iNextLine_id() As Integer
    Get
      Return _iNextLine_id
    End Get
    Set(ByVal value As Integer)
      If CObj(_iNextLine_id) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iNextLine_id.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iNextLine_id) IsNot Nothing) Then

        _iNextLine_id = value

        _items = Nothing
        OnPropertyChanged("iNextLine_id")

      End If
    End Set
  End Property


  Public Overridable Property sReference() As String
    Get
      Return _sReference
    End Get
    Set(ByVal value As String)
      If _sReference Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sReference.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sReference IsNot Nothing) Then

        _sReference = value

        _items = Nothing
        OnPropertyChanged("sReference")

      End If
    End Set
  End Property


  ''' <summary>
  ''' sUserApproved is separate from DistributionAuthorisedBy. Setting one leaves the other
  ''' unchanged.
  ''' </summary>
  Public Overridable Property sUserApproved() As String
    Get
      Return _sUserApproved
    End Get
    Set(ByVal value As String)
      If _sUserApproved Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sUserApproved.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sUserApproved IsNot Nothing) Then

        _sUserApproved = value

        _items = Nothing
        OnPropertyChanged("sUserApproved")

      End If
    End Set
  End Property


  ''' <summary>
  ''' iRecurring_typ, iToRecur_num and iToRecur_dt are set independently. Nothing keeps them
  ''' consistent with one another.
  ''' </summary>
  Public Overridable Property iRecurring_typ() As Integer
    Get
      Return _iRecurring_typ
    End Get
    Set(ByVal value As Integer)
      If CObj(_iRecurring_typ) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iRecurring_typ.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iRecurring_typ) IsNot Nothing) Then

        _iRecurring_typ = value

        _items = Nothing
        OnPropertyChanged("iRecurring_typ")

      End If
    End Set
  End Property


  Public Overridable Property iToRecur_num() As Integer
    Get
      Return _iToRecur_num
    End Get
    Set(ByVal value As Integer)
      If CObj(_iToRecur_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iToRecur_num.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iToRecur_num) IsNot Nothing) Then

        _iToRecur_num = value

        _items = Nothing
        OnPropertyChanged("iToRecur_num")

      End If
    End Set
  End Property


  ''' <summary>
  ''' This date-named field is an Integer, so the Integer change test applies, not DateTime
  ''' equality.
  ''' </summary>
  Public Overridable Property iToRecur_dt() As Integer
    Get
      Return _iToRecur_dt
    End Get
    Set(ByVal value As Integer)
      If CObj(_iToRecur_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iToRecur_dt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iToRecur_dt) IsNot Nothing) Then

        _iToRecur_dt = value

        _items = Nothing
        OnPropertyChanged("iToRecur_dt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' A flag held as an Integer. When the value is unset, iSplitComm_fl &lt;&gt; 0 is True, so test
  ''' against the specific value that marks the flag as on.
  ''' </summary>
  Public Overridable Property iSplitComm_fl() As Integer
    Get
      Return _iSplitComm_fl
    End Get
    Set(ByVal value As Integer)
      If CObj(_iSplitComm_fl) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iSplitComm_fl.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iSplitComm_fl) IsNot Nothing) Then

        _iSplitComm_fl = value

        _items = Nothing
        OnPropertyChanged("iSplitComm_fl")

      End If
    End Set
  End Property


  ''' <summary>
  ''' A counter whose unset value is Integer.MinValue. iPrinted_num + 1 on an unset value gives
  ''' -2147483647, so test for the sentinel before incrementing.
  ''' </summary>
  Public Overridable Property iPrinted_num() As Integer
    Get
      Return _iPrinted_num
    End Get
    Set(ByVal value As Integer)
      If CObj(_iPrinted_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iPrinted_num.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iPrinted_num) IsNot Nothing) Then

        _iPrinted_num = value

        _items = Nothing
        OnPropertyChanged("iPrinted_num")

      End If
    End Set
  End Property


  ''' <summary>
  ''' iToBeInvoiced_num and iInvoiced_num are stored separately. Nothing here checks that the
  ''' invoiced count stays within the count to be invoiced.
  ''' </summary>
  Public Overridable Property iToBeInvoiced_num() As Integer
    Get
      Return _iToBeInvoiced_num
    End Get
    Set(ByVal value As Integer)
      If CObj(_iToBeInvoiced_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iToBeInvoiced_num.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iToBeInvoiced_num) IsNot Nothing) Then

        _iToBeInvoiced_num = value

        _items = Nothing
        OnPropertyChanged("iToBeInvoiced_num")

      End If
    End Set
  End Property


  Public Overridable Property iInvoiced_num() As Integer
    Get
      Return _iInvoiced_num
    End Get
    Set(ByVal value As Integer)
      If CObj(_iInvoiced_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iInvoiced_num.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iInvoiced_num) IsNot Nothing) Then

        _iInvoiced_num = value

        _items = Nothing
        OnPropertyChanged("iInvoiced_num")

      End If
    End Set
  End Property


  Public Overridable Property iSource_typ() As Integer
    Get
      Return _iSource_typ
    End Get
    Set(ByVal value As Integer)
      If CObj(_iSource_typ) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iSource_typ.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iSource_typ) IsNot Nothing) Then

        _iSource_typ = value

        _items = Nothing
        OnPropertyChanged("iSource_typ")

      End If
    End Set
  End Property


  ''' <summary>
  ''' iSource_num is an Integer, while the other order links, CreatedFromOrder and
  ''' TransactionSalesOrderID, are Longs.
  ''' </summary>
  Public Overridable Property iSource_num() As Integer
    Get
      Return _iSource_num
    End Get
    Set(ByVal value As Integer)
      If CObj(_iSource_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iSource_num.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iSource_num) IsNot Nothing) Then

        _iSource_num = value

        _items = Nothing
        OnPropertyChanged("iSource_num")

      End If
    End Set
  End Property


  ''' <summary>
  ''' dtPost_dt and dtLastUpdate_dt are plain stored values. No setter here stamps dtLastUpdate_dt
  ''' when another property changes.
  ''' </summary>
  Public Overridable Property dtPost_dt() As DateTime
    Get
      Return _dtPost_dt
    End Get
    Set(ByVal value As DateTime)
      If CObj(_dtPost_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _dtPost_dt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_dtPost_dt) IsNot Nothing) Then

        _dtPost_dt = value

        _items = Nothing
        OnPropertyChanged("dtPost_dt")

      End If
    End Set
  End Property


  Public Overridable Property dtLastUpdate_dt() As DateTime
    Get
      Return _dtLastUpdate_dt
    End Get
    Set(ByVal value As DateTime)
      If CObj(_dtLastUpdate_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _dtLastUpdate_dt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_dtLastUpdate_dt) IsNot Nothing) Then

        _dtLastUpdate_dt = value

        _items = Nothing
        OnPropertyChanged("dtLastUpdate_dt")

      End If
    End Set
  End Property


  ''' <summary>
  ''' The key and column are EntityID, capitalised unlike the field. Its unset value is
  ''' Long.MinValue.
  ''' </summary>
  Public Overridable Property EntityID() As Long
    Get
      Return _entityID
    End Get
    Set(ByVal value As Long)
      If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then

        _entityID = value

        _items = Nothing
        OnPropertyChanged("EntityID")

      End If
    End Set
  End Property


  Public Overridable Property sCommentForOrder() As String
    Get
      Return _sCommentForOrder
    End Get
    Set(ByVal value As String)
      If _sCommentForOrder Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sCommentForOrder.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sCommentForOrder IsNot Nothing) Then

        _sCommentForOrder = value

        _items = Nothing
        OnPropertyChanged("sCommentForOrder")

      End If
    End Set
  End Property


  Public Overridable Property sStatus() As String
    Get
      Return _sStatus
    End Get
    Set(ByVal value As String)
      If _sStatus Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sStatus.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sStatus IsNot Nothing) Then

        _sStatus = value

        _items = Nothing
        OnPropertyChanged("sStatus")

      End If
    End Set
  End Property


  ''' <summary>
  ''' An Integer with Integer.MinValue as its unset value. It has no link to the goods-dispatched
  ''' stage.
  ''' </summary>
  Public Overridable Property iShipmentOrder() As Integer
    Get
      Return _iShipmentOrder
    End Get
    Set(ByVal value As Integer)
      If CObj(_iShipmentOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _iShipmentOrder.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_iShipmentOrder) IsNot Nothing) Then

        _iShipmentOrder = value

        _items = Nothing
        OnPropertyChanged("iShipmentOrder")

      End If
    End Set
  End Property


  Public Overridable Property sOrderNote() As String
    Get
      Return _sOrderNote
    End Get
    Set(ByVal value As String)
      If _sOrderNote Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sOrderNote.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sOrderNote IsNot Nothing) Then

        _sOrderNote = value

        _items = Nothing
        OnPropertyChanged("sOrderNote")

      End If
    End Set
  End Property


  ''' <summary>
  ''' This property is a Long. It uses the value-type change test, not the string one its
  ''' neighbours use.
  ''' </summary>
  Public Overridable Property sVendor_cd() As Long
    Get
      Return _sVendor_cd
    End Get
    Set(ByVal value As Long)
      If CObj(_sVendor_cd) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _sVendor_cd.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_sVendor_cd) IsNot Nothing) Then

        _sVendor_cd = value

        _items = Nothing
        OnPropertyChanged("sVendor_cd")

      End If
    End Set
  End Property


  ''' <summary>
  ''' The vendor name and address are strings beside a Long vendor code. Setting sVendor_cd does not
  ''' refresh them.
  ''' </summary>
  Public Overridable Property sVendor_nm() As String
    Get
      Return _sVendor_nm
    End Get
    Set(ByVal value As String)
      If _sVendor_nm Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sVendor_nm.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sVendor_nm IsNot Nothing) Then

        _sVendor_nm = value

        _items = Nothing
        OnPropertyChanged("sVendor_nm")

      End If
    End Set
  End Property


  Public Overridable Property sVendorAttn() As String
    Get
      Return _sVendorAttn
    End Get
    Set(ByVal value As String)
      If _sVendorAttn Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sVendorAttn.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sVendorAttn IsNot Nothing) Then

        _sVendorAttn = value

        _items = Nothing
        OnPropertyChanged("sVendorAttn")

      End If
    End Set
  End Property


  Public Overridable Property sVendorAddress1() As String
    Get
      Return _sVendorAddress1
    End Get
    Set(ByVal value As String)
      If _sVendorAddress1 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sVendorAddress1.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sVendorAddress1 IsNot Nothing) Then

        _sVendorAddress1 = value

        _items = Nothing
        OnPropertyChanged("sVendorAddress1")

      End If
    End Set
  End Property


  Public Overridable Property sVendorAddress2() As String
    Get
      Return _sVendorAddress2
    End Get
    Set(ByVal value As String)
      If _sVendorAddress2 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sVendorAddress2.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sVendorAddress2 IsNot Nothing) Then

        _sVendorAddress2 = value

        _items = Nothing
        OnPropertyChanged("sVendorAddress2")

      End If
    End Set
  End Property


  Public Overridable Property sVendorAddress3() As String
    Get
      Return _sVendorAddress3
    End Get
    Set(ByVal value As String)
      If _sVendorAddress3 Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sVendorAddress3.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sVendorAddress3 IsNot Nothing) Then

        _sVendorAddress3 = value

        _items = Nothing
        OnPropertyChanged("sVendorAddress3")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Each stage flag is an Integer with Integer.MinValue as its unset value, not zero. A flag
  ''' loaded from a missing column reads as a large negative number, not False or zero.
  ''' </summary>
  Public Overridable Property DistributionPrintOrder() As Integer
    Get
      Return _distributionPrintOrder
    End Get
    Set(ByVal value As Integer)
      If CObj(_distributionPrintOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionPrintOrder.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionPrintOrder) IsNot Nothing) Then

        _distributionPrintOrder = value

        _items = Nothing
        OnPropertyChanged("DistributionPrintOrder")

      End If
    End Set
  End Property


  ''' <summary>
  ''' A stage date that was never loaded holds MxConstants.DATETIME_NULL from the loaders and
  ''' Empty, but DateTime.MinValue after New().
  ''' </summary>
  Public Overridable Property DistributionPrintOrderDate() As DateTime
    Get
      Return _distributionPrintOrderDate
    End Get
    Set(ByVal value As DateTime)
      If CObj(_distributionPrintOrderDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionPrintOrderDate.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionPrintOrderDate) IsNot Nothing) Then

        _distributionPrintOrderDate = value

        _items = Nothing
        OnPropertyChanged("DistributionPrintOrderDate")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Each stage has a flag, a date and a By string behind three separate setters. Setting the flag
  ''' does not stamp the date or the By name, and each assignment raises its own event.
  ''' </summary>
  Public Overridable Property DistributionPrintOrderBy() As String
    Get
      Return _distributionPrintOrderBy
    End Get
    Set(ByVal value As String)
      If _distributionPrintOrderBy Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _distributionPrintOrderBy.Equals(value)) OrElse _
        (value Is Nothing AndAlso _distributionPrintOrderBy IsNot Nothing) Then

        _distributionPrintOrderBy = value

        _items = Nothing
        OnPropertyChanged("DistributionPrintOrderBy")

      End If
    End Set
  End Property


  ''' <summary>
  ''' No setter enforces the order of stages. A vendor acknowledgement can be set while
  ''' DistributionPrintOrder is still unset.
  ''' </summary>
  Public Overridable Property DistributionVendorAcknowledge() As Integer
    Get
      Return _distributionVendorAcknowledge
    End Get
    Set(ByVal value As Integer)
      If CObj(_distributionVendorAcknowledge) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionVendorAcknowledge.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionVendorAcknowledge) IsNot Nothing) Then

        _distributionVendorAcknowledge = value

        _items = Nothing
        OnPropertyChanged("DistributionVendorAcknowledge")

      End If
    End Set
  End Property


  Public Overridable Property DistributionVendorAcknowledgeDate() As DateTime
    Get
      Return _distributionVendorAcknowledgeDate
    End Get
    Set(ByVal value As DateTime)
      If CObj(_distributionVendorAcknowledgeDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionVendorAcknowledgeDate.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionVendorAcknowledgeDate) IsNot Nothing) Then

        _distributionVendorAcknowledgeDate = value

        _items = Nothing
        OnPropertyChanged("DistributionVendorAcknowledgeDate")

      End If
    End Set
  End Property


  Public Overridable Property DistributionVendorAcknowledgeBy() As String
    Get
      Return _distributionVendorAcknowledgeBy
    End Get
    Set(ByVal value As String)
      If _distributionVendorAcknowledgeBy Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _distributionVendorAcknowledgeBy.Equals(value)) OrElse _
        (value Is Nothing AndAlso _distributionVendorAcknowledgeBy IsNot Nothing) Then

        _distributionVendorAcknowledgeBy = value

        _items = Nothing
        OnPropertyChanged("DistributionVendorAcknowledgeBy")

      End If
    End Set
  End Property


  ''' <summary>
  ''' This flag is not linked to iShipmentOrder or mShipped_amt.
  ''' </summary>
  Public Overridable Property DistributionGoodsDispatched() As Integer
    Get
      Return _distributionGoodsDispatched
    End Get
    Set(ByVal value As Integer)
      If CObj(_distributionGoodsDispatched) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionGoodsDispatched.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionGoodsDispatched) IsNot Nothing) Then

        _distributionGoodsDispatched = value

        _items = Nothing
        OnPropertyChanged("DistributionGoodsDispatched")

      End If
    End Set
  End Property


  Public Overridable Property DistributionGoodsDispatchedDate() As DateTime
    Get
      Return _distributionGoodsDispatchedDate
    End Get
    Set(ByVal value As DateTime)
      If CObj(_distributionGoodsDispatchedDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionGoodsDispatchedDate.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionGoodsDispatchedDate) IsNot Nothing) Then

        _distributionGoodsDispatchedDate = value

        _items = Nothing
        OnPropertyChanged("DistributionGoodsDispatchedDate")

      End If
    End Set
  End Property


  Public Overridable Property DistributionGoodsDispatchedBy() As String
    Get
      Return _distributionGoodsDispatchedBy
    End Get
    Set(ByVal value As String)
      If _distributionGoodsDispatchedBy Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _distributionGoodsDispatchedBy.Equals(value)) OrElse _
        (value Is Nothing AndAlso _distributionGoodsDispatchedBy IsNot Nothing) Then

        _distributionGoodsDispatchedBy = value

        _items = Nothing
        OnPropertyChanged("DistributionGoodsDispatchedBy")

      End If
    End Set
  End Property


  ''' <summary>
  ''' This flag is not linked to ReceivedShippingNotification or iReceived_dt. Each is set on its
  ''' own.
  ''' </summary>
  Public Overridable Property DistributionGoodsReceived() As Integer
    Get
      Return _distributionGoodsReceived
    End Get
    Set(ByVal value As Integer)
      If CObj(_distributionGoodsReceived) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionGoodsReceived.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionGoodsReceived) IsNot Nothing) Then

        _distributionGoodsReceived = value

        _items = Nothing
        OnPropertyChanged("DistributionGoodsReceived")

      End If
    End Set
  End Property


  Public Overridable Property DistributionGoodsReceivedDate() As DateTime
    Get
      Return _distributionGoodsReceivedDate
    End Get
    Set(ByVal value As DateTime)
      If CObj(_distributionGoodsReceivedDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionGoodsReceivedDate.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionGoodsReceivedDate) IsNot Nothing) Then

        _distributionGoodsReceivedDate = value

        _items = Nothing
        OnPropertyChanged("DistributionGoodsReceivedDate")

      End If
    End Set
  End Property


  Public Overridable Property DistributionGoodsReceivedBy() As String
    Get
      Return _distributionGoodsReceivedBy
    End Get
    Set(ByVal value As String)
      If _distributionGoodsReceivedBy Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _distributionGoodsReceivedBy.Equals(value)) OrElse _
        (value Is Nothing AndAlso _distributionGoodsReceivedBy IsNot Nothing) Then

        _distributionGoodsReceivedBy = value

        _items = Nothing
        OnPropertyChanged("DistributionGoodsReceivedBy")

      End If
    End Set
  End Property


  ''' <summary>
  ''' A Long link with Long.MinValue as its unset value. A test such as TransactionSalesOrderID &gt;
  ''' 0 excludes both the sentinel and zero.
  ''' </summary>
  Public Overridable Property TransactionSalesOrderID() As Long
    Get
      Return _transactionSalesOrderID
    End Get
    Set(ByVal value As Long)
      If CObj(_transactionSalesOrderID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _transactionSalesOrderID.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_transactionSalesOrderID) IsNot Nothing) Then

        _transactionSalesOrderID = value

        _items = Nothing
        OnPropertyChanged("TransactionSalesOrderID")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Stage flags are Integers, not Booleans. Any value can be stored, so code reading them must
  ''' agree on which values mean done.
  ''' </summary>
  Public Overridable Property DistributionPrintInvoice() As Integer
    Get
      Return _distributionPrintInvoice
    End Get
    Set(ByVal value As Integer)
      If CObj(_distributionPrintInvoice) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionPrintInvoice.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionPrintInvoice) IsNot Nothing) Then

        _distributionPrintInvoice = value

        _items = Nothing
        OnPropertyChanged("DistributionPrintInvoice")

      End If
    End Set
  End Property


  Public Overridable Property DistributionPrintInvoiceDate() As DateTime
    Get
      Return _distributionPrintInvoiceDate
    End Get
    Set(ByVal value As DateTime)
      If CObj(_distributionPrintInvoiceDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionPrintInvoiceDate.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionPrintInvoiceDate) IsNot Nothing) Then

        _distributionPrintInvoiceDate = value

        _items = Nothing
        OnPropertyChanged("DistributionPrintInvoiceDate")

      End If
    End Set
  End Property


  Public Overridable Property DistributionPrintInvoiceBy() As String
    Get
      Return _distributionPrintInvoiceBy
    End Get
    Set(ByVal value As String)
      If _distributionPrintInvoiceBy Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _distributionPrintInvoiceBy.Equals(value)) OrElse _
        (value Is Nothing AndAlso _distributionPrintInvoiceBy IsNot Nothing) Then

        _distributionPrintInvoiceBy = value

        _items = Nothing
        OnPropertyChanged("DistributionPrintInvoiceBy")

      End If
    End Set
  End Property


  ''' <summary>
  ''' Authorisation follows the same flag, date and By pattern as the other stages. Only the
  ''' constructor parameter order differs.
  ''' </summary>
  Public Overridable Property DistributionAuthorised() As Integer
    Get
      Return _distributionAuthorised
    End Get
    Set(ByVal value As Integer)
      If CObj(_distributionAuthorised) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionAuthorised.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionAuthorised) IsNot Nothing) Then

        _distributionAuthorised = value

        _items = Nothing
        OnPropertyChanged("DistributionAuthorised")

      End If
    End Set
  End Property


  Public Overridable Property DistributionAuthorisedBy() As String
    Get
      Return _distributionAuthorisedBy
    End Get
    Set(ByVal value As String)
      If _distributionAuthorisedBy Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _distributionAuthorisedBy.Equals(value)) OrElse _
        (value Is Nothing AndAlso _distributionAuthorisedBy IsNot Nothing) Then

        _distributionAuthorisedBy = value

        _items = Nothing
        OnPropertyChanged("DistributionAuthorisedBy")

      End If
    End Set
  End Property


  ''' <summary>
  ''' This property name is spelled Authorise, without the d that DistributionAuthorised and
  ''' DistributionAuthorisedBy have. The Items key and column use the same spelling, so code must
  ''' use DistributionAuthoriseDate exactly.
  ''' </summary>
  Public Overridable Property DistributionAuthoriseDate() As DateTime
    Get
      Return _distributionAuthoriseDate
    End Get
    Set(ByVal value As DateTime)
      If CObj(_distributionAuthoriseDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionAuthoriseDate.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionAuthoriseDate) IsNot Nothing) Then

        _distributionAuthoriseDate = value

        _items = Nothing
        OnPropertyChanged("DistributionAuthoriseDate")

      End If
    End Set
  End Property


  ''' <summary>
  ''' A string id, not a date. It is set independently of dtLastUpdate_dt.
  ''' </summary>
  Public Overridable Property sLastUpdate_id() As String
    Get
      Return _sLastUpdate_id
    End Get
    Set(ByVal value As String)
      If _sLastUpdate_id Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _sLastUpdate_id.Equals(value)) OrElse _
        (value Is Nothing AndAlso _sLastUpdate_id IsNot Nothing) Then

        _sLastUpdate_id = value

        _items = Nothing
        OnPropertyChanged("sLastUpdate_id")

      End If
    End Set
  End Property


  ''' <summary>
  ''' DistributionPayment and ApprovedForPayment are separate Integers. Approving does not mark
  ''' payment, and marking payment does not approve.
  ''' </summary>
  Public Overridable Property DistributionPayment() As Integer
    Get
      Return _distributionPayment
    End Get
    Set(ByVal value As Integer)
      If CObj(_distributionPayment) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionPayment.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionPayment) IsNot Nothing) Then

        _distributionPayment = value

        _items = Nothing
        OnPropertyChanged("DistributionPayment")

      End If
    End Set
  End Property


  Public Overridable Property DistributionPaymentBy() As String
    Get
      Return _distributionPaymentBy
    End Get
    Set(ByVal value As String)
      If _distributionPaymentBy Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _distributionPaymentBy.Equals(value)) OrElse _
        (value Is Nothing AndAlso _distributionPaymentBy IsNot Nothing) Then

        _distributionPaymentBy = value

        _items = Nothing
        OnPropertyChanged("DistributionPaymentBy")

      End If
    End Set
  End Property


  Public Overridable Property DistributionPaymentDate() As DateTime
    Get
      Return _distributionPaymentDate
    End Get
    Set(ByVal value As DateTime)
      If CObj(_distributionPaymentDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _distributionPaymentDate.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_distributionPaymentDate) IsNot Nothing) Then

        _distributionPaymentDate = value

        _items = Nothing
        OnPropertyChanged("DistributionPaymentDate")

      End If
    End Set
  End Property


  ''' <summary>
  ''' BlanketOrderNo is a string and mBlanket_amt a Decimal. Setting one does not touch the other.
  ''' </summary>
  Public Overridable Property BlanketOrderNo() As String
    Get
      Return _blanketOrderNo
    End Get
    Set(ByVal value As String)
      If _blanketOrderNo Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _blanketOrderNo.Equals(value)) OrElse _
        (value Is Nothing AndAlso _blanketOrderNo IsNot Nothing) Then

        _blanketOrderNo = value

        _items = Nothing
        OnPropertyChanged("BlanketOrderNo")

      End If
    End Set
  End Property

  ''' <summary>
  ''' CreatedFromOrder uses Long.MinValue for unset, while ParentOrderID uses an empty Nullable.
  ''' The two link fields need different tests for "no order".
  ''' </summary>
  Public Overridable Property CreatedFromOrder() As Long
    Get
      Return _createdFromOrder
    End Get
    Set(ByVal value As Long)
      If CObj(_createdFromOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _createdFromOrder.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_createdFromOrder) IsNot Nothing) Then

        _createdFromOrder = value

        _items = Nothing
        OnPropertyChanged("CreatedFromOrder")

      End If
    End Set
  End Property

  ''' <summary>
  ''' ConsolidatedInvoiceNum is a string, unlike the Long order links.
  ''' </summary>
  Public Overridable Property ConsolidatedInvoiceNum() As String
    Get
      Return _consolidatedInvoiceNum
    End Get
    Set(ByVal value As String)
      If _consolidatedInvoiceNum Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _consolidatedInvoiceNum.Equals(value)) OrElse _
        (value Is Nothing AndAlso _consolidatedInvoiceNum IsNot Nothing) Then

        _consolidatedInvoiceNum = value

        _items = Nothing
        OnPropertyChanged("ConsolidatedInvoiceNum")

      End If
    End Set
  End Property

  Public Overridable Property ApprovedForPayment() As Integer
    Get
      Return _approvedForPayment
    End Get
    Set(ByVal value As Integer)
      If CObj(_approvedForPayment) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _approvedForPayment.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_approvedForPayment) IsNot Nothing) Then

        _approvedForPayment = value

        _items = Nothing
        OnPropertyChanged("ApprovedForPayment")

      End If
    End Set
  End Property

  Public Overridable Property InvoiceReconComment() As String
    Get
      Return _invoiceReconComment
    End Get
    Set(ByVal value As String)
      If _invoiceReconComment Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _invoiceReconComment.Equals(value)) OrElse _
        (value Is Nothing AndAlso _invoiceReconComment IsNot Nothing) Then

        _invoiceReconComment = value

        _items = Nothing
        OnPropertyChanged("InvoiceReconComment")

      End If
    End Set
  End Property

  ''' <summary>
  ''' InvoiceAmount's unset value is Decimal.MinValue. Subtracting it from an order amount, for
  ''' example 100 - Decimal.MinValue, throws OverflowException because the result is larger than
  ''' Decimal.MaxValue.
  ''' </summary>
  Public Overridable Property InvoiceAmount() As Decimal
    Get
      Return _invoiceAmount
    End Get
    Set(ByVal value As Decimal)
      If CObj(_invoiceAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _invoiceAmount.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_invoiceAmount) IsNot Nothing) Then

        _invoiceAmount = value

        _items = Nothing
        OnPropertyChanged("InvoiceAmount")

      End If
    End Set
  End Property

  Public Overridable Property InvoiceTaxAmount() As Decimal
    Get
      Return _invoiceTaxAmount
    End Get
    Set(ByVal value As Decimal)
      If CObj(_invoiceTaxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _invoiceTaxAmount.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_invoiceTaxAmount) IsNot Nothing) Then

        _invoiceTaxAmount = value

        _items = Nothing
        OnPropertyChanged("InvoiceTaxAmount")

      End If
    End Set
  End Property

  ''' <summary>
  ''' Byte has no MinValue sentinel in this class. Zero is both unset and a real value.
  ''' </summary>
  Public Overridable Property OverWriteTax() As Byte
    Get
      Return _overWriteTax
    End Get
    Set(ByVal value As Byte)
      If CObj(_overWriteTax) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _overWriteTax.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_overWriteTax) IsNot Nothing) Then

        _overWriteTax = value

        _items = Nothing
        OnPropertyChanged("OverWriteTax")

      End If
    End Set
  End Property

  ''' <summary>
  ''' A Byte used as a flag. Every value from 0 to 255 is accepted, not only 0 and 1.
  ''' </summary>
  Public Overridable Property FreightTaxable() As Byte
    Get
      Return _freightTaxable
    End Get
    Set(ByVal value As Byte)
      If CObj(_freightTaxable) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _freightTaxable.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_freightTaxable) IsNot Nothing) Then

        _freightTaxable = value

        _items = Nothing
        OnPropertyChanged("FreightTaxable")

      End If
    End Set
  End Property

  ''' <summary>
  ''' Not computed from mFreight_amt, FreightTaxable or fTax_pc. It holds whatever was loaded or
  ''' set.
  ''' </summary>
  Public Overridable Property mFreightTax_amt() As Decimal
    Get
      Return _mFreightTax_amt
    End Get
    Set(ByVal value As Decimal)
      If CObj(_mFreightTax_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _mFreightTax_amt.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_mFreightTax_amt) IsNot Nothing) Then

        _mFreightTax_amt = value

        _items = Nothing
        OnPropertyChanged("mFreightTax_amt")

      End If
    End Set
  End Property

  Public Overridable Property OrderClassID() As Integer
    Get
      Return _orderClassID
    End Get
    Set(ByVal value As Integer)
      If CObj(_orderClassID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _orderClassID.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_orderClassID) IsNot Nothing) Then

        _orderClassID = value

        _items = Nothing
        OnPropertyChanged("OrderClassID")

      End If
    End Set
  End Property

  ''' <summary>
  ''' TranCount is not derived from TranMin and TranMax. For example, TranMin 10 and TranMax 14 do
  ''' not set a count of 5.
  ''' </summary>
  Public Overridable Property TranCount() As Integer
    Get
      Return _tranCount
    End Get
    Set(ByVal value As Integer)
      If CObj(_tranCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _tranCount.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_tranCount) IsNot Nothing) Then

        _tranCount = value

        _items = Nothing
        OnPropertyChanged("TranCount")

      End If
    End Set
  End Property

  ''' <summary>
  ''' TranMin and TranMax are Longs with Long.MinValue as their unset value. Comparing an unset
  ''' TranMax with any real TranMin treats the maximum as smaller.
  ''' </summary>
  Public Overridable Property TranMin() As Long
    Get
      Return _tranMin
    End Get
    Set(ByVal value As Long)
      If CObj(_tranMin) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _tranMin.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_tranMin) IsNot Nothing) Then

        _tranMin = value

        _items = Nothing
        OnPropertyChanged("TranMin")

      End If
    End Set
  End Property

  Public Overridable Property TranMax() As Long
    Get
      Return _tranMax
    End Get
    Set(ByVal value As Long)
      If CObj(_tranMax) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _tranMax.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_tranMax) IsNot Nothing) Then

        _tranMax = value

        _items = Nothing
        OnPropertyChanged("TranMax")

      End If
    End Set
  End Property

  ''' <summary>
  ''' A whole number of hours with no range check. A negative number is stored as given.
  ''' </summary>
  Public Overridable Property ExtendScheduleReceiveDateByHour() As Integer
    Get
      Return _extendScheduleReceiveDateByHour
    End Get
    Set(ByVal value As Integer)
      If CObj(_extendScheduleReceiveDateByHour) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _extendScheduleReceiveDateByHour.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_extendScheduleReceiveDateByHour) IsNot Nothing) Then

        ' There is no sentinel for this field. Zero is the unset value, and setting zero on a
        ' new instance raises no event.
        _extendScheduleReceiveDateByHour = value
        _items = Nothing
        OnPropertyChanged("ExtendScheduleReceiveDateByHour")

      End If
    End Set
  End Property

  Public Overridable Property ReceivingComments() As String
    Get
      Return _receivingComments
    End Get
    Set(ByVal value As String)
      If _receivingComments Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _receivingComments.Equals(value)) OrElse _
        (value Is Nothing AndAlso _receivingComments IsNot Nothing) Then

        _receivingComments = value

        _items = Nothing
        OnPropertyChanged("ReceivingComments")

      End If
    End Set
  End Property

  ''' <summary>
  ''' Title is set by the DataRow and dictionary constructors but not by the reader constructor.
  ''' After loading from a reader it holds Nothing unless assigned here.
  ''' </summary>
  Public Overridable Property Title() As String
    Get
      Return _title
    End Get
    Set(ByVal value As String)
      If _title Is Nothing AndAlso value IsNot Nothing OrElse _
        (value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse _
        (value Is Nothing AndAlso _title IsNot Nothing) Then

        _title = value

        _items = Nothing
        OnPropertyChanged("Title")

      End If
    End Set
  End Property

  ''' <summary>
  ''' Short.MinValue, -32768, is the unset value here. Any value from -32768 to 32767 is accepted
  ''' with no range check.
  ''' </summary>
  Public Overridable Property SplitOrder() As Short
    Get
      Return _splitOrder
    End Get
    Set(ByVal value As Short)
      If CObj(_splitOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _splitOrder.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_splitOrder) IsNot Nothing) Then

        _splitOrder = value

        _items = Nothing
        OnPropertyChanged("SplitOrder")

      End If
    End Set
  End Property

  ''' <summary>
  ''' ParentOrderID, CreatedFromOrder and TransactionSalesOrderID are three separate links to other
  ''' orders. Setting one leaves the others as they were.
  ''' </summary>
  Public Overridable Property ParentOrderID() As System.Nullable(Of Long)
    Get
      Return _parentOrderID
    End Get
    Set(ByVal value As System.Nullable(Of Long))
      ' The change test passes the whole Nullable to Value.Equals. An empty Nullable boxes to
      ' Nothing, so a stored value compared with Nothing counts as a change. For example, 42 set
      ' to Nothing raises the event, while 42 set to 42 does not. When both the field and the
      ' new value are empty, neither clause holds, so Nothing set to Nothing raises no event.
      ' The first clause covers the move from empty to a value, which the second cannot test
      ' because it only runs when the field has a value.
      If (Not _parentOrderID.HasValue AndAlso value.HasValue) OrElse _
          (_parentOrderID.HasValue AndAlso Not _parentOrderID.Value.Equals(value)) Then

        _parentOrderID = value

        _items = Nothing
        OnPropertyChanged("ParentOrderID")

      End If
    End Set
  End Property


  Public Overridable Property OriginalApplyDate() As System.Nullable(Of DateTime)
    Get
      Return _originalApplyDate
    End Get
    Set(ByVal value As System.Nullable(Of DateTime))
      ' This uses the same change test as ParentOrderID, with DateTime equality in place of Long
      ' equality. DateTime.Equals compares ticks only. A value with the same ticks but a
      ' different Kind counts as unchanged, keeps the old Kind, and raises no event.
      If (Not _originalApplyDate.HasValue AndAlso value.HasValue) OrElse _
          (_originalApplyDate.HasValue AndAlso Not _originalApplyDate.Value.Equals(value)) Then

        _originalApplyDate = value

        _items = Nothing
        OnPropertyChanged("OriginalApplyDate")

      End If
    End Set
  End Property

  ''' <summary>
  ''' A Boolean always boxes to non-Nothing, so only Equals decides. False set over the initial
  ''' False raises no event.
  ''' </summary>
  Public Overridable Property ReceivedShippingNotification() As Boolean
    Get
      Return _receivedShippingNotification
    End Get
    Set(ByVal value As Boolean)
      If CObj(_receivedShippingNotification) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _receivedShippingNotification.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_receivedShippingNotification) IsNot Nothing) Then

        _receivedShippingNotification = value

        _items = Nothing
        OnPropertyChanged("ReceivedShippingNotification")

      End If
    End Set
  End Property

  ''' <summary>
  ''' This property holds an Integer, while AutoStatusEnum is Byte-backed. Values outside 0 to
  ''' 255, including the Integer.MinValue sentinel, throw on conversion to the enum.
  ''' </summary>
  Public Overridable Property AutoStatus() As Integer
    Get
      Return _autoStatus
    End Get
    Set(ByVal value As Integer)
      If CObj(_autoStatus) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
        (CObj(value) IsNot Nothing AndAlso Not _autoStatus.Equals(value)) OrElse _
        (CObj(value) Is Nothing AndAlso CObj(_autoStatus) IsNot Nothing) Then

        _autoStatus = value

        _items = Nothing
        OnPropertyChanged("AutoStatus")

      End If
    End Set
  End Property


#End Region

#Region " Properties "

  ''' <summary>
  ''' Returns a dictionary of all properties.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Items is built lazily and cached until a setter sets _items back to Nothing. The
      ' dictionary handed out is the cache itself. An entry a caller changes or removes in it
      ' stays that way until the next property change rebuilds it. Dictionary.Add throws
      ' ArgumentException on a repeated key, so every key added below must be unique.
      If _items Is Nothing Then
        ' The new Dictionary uses the default string comparer, so keys are case-sensitive and a
        ' lookup of entityID does not find the EntityID entry.
        _items = New Dictionary(Of String, Object)
        ' The keys match the column names the DataRow, reader and dictionary constructors read,
        ' including the capitalised ConcatNo and EntityID. This is why Items can be fed back to
        ' New(IDictionary) with matching keys. A new field needs the same key in all four
        ' places.
        _items.Add("ConcatNo", _concatNo)
        ' Value-type fields are boxed as they are added, so each entry is a copy of the field
        ' taken when the dictionary is built.
        _items.Add("iTransaction_num", _iTransaction_num)
        _items.Add("iTransaction_typ", _iTransaction_typ)
        _items.Add("iQuote_num", _iQuote_num)
        _items.Add("iOrder_typ", _iOrder_typ)
        _items.Add("iStatus_typ", _iStatus_typ)
        ' Dates are stored as boxed DateTime values. An unset date appears as whatever sentinel
        ' the field holds, not as Nothing.
        _items.Add("iEntry_dt", _iEntry_dt)
        _items.Add("iApply_dt", _iApply_dt)
        _items.Add("iRequired_dt", _iRequired_dt)
        _items.Add("iReceived_dt", _iReceived_dt)
        _items.Add("iDue_dt", _iDue_dt)
        _items.Add("sTax_cd", _sTax_cd)
        _items.Add("iTerms_cd", _iTerms_cd)
        _items.Add("sPosting_cd", _sPosting_cd)
        _items.Add("sSalesrep_cd", _sSalesrep_cd)
        _items.Add("sDunn_cd", _sDunn_cd)
        _items.Add("sPrice_cd", _sPrice_cd)
        ' Unset amounts appear as boxed Decimal.MinValue. Consumers summing these entries need the
        ' same sentinel check as code using the properties.
        _items.Add("mTaxable_amt", _mTaxable_amt)
        _items.Add("mNonTaxable_amt", _mNonTaxable_amt)
        _items.Add("mTax_amt", _mTax_amt)
        _items.Add("mFreight_amt", _mFreight_amt)
        _items.Add("mTotal_amt", _mTotal_amt)
        _items.Add("mPaid_amt", _mPaid_amt)
        _items.Add("mDue_amt", _mDue_amt)
        _items.Add("mBlanket_amt", _mBlanket_amt)
        _items.Add("mShipped_amt", _mShipped_amt)
        _items.Add("mDiscount_amt", _mDiscount_amt)
        ' The tax percentage is a boxed Double, the one floating-point entry.
        _items.Add("fTax_pc", _fTax_pc)
        _items.Add("sCustomer_cd", _sCustomer_cd)
        _items.Add("sCustomer_nm", _sCustomer_nm)
        _items.Add("sCustomerAttn", _sCustomerAttn)
        _items.Add("sCustomerAddress1", _sCustomerAddress1)
        _items.Add("sCustomerAddress2", _sCustomerAddress2)
        _items.Add("sCustomerAddress3", _sCustomerAddress3)
        _items.Add("sShipTo_cd", _sShipTo_cd)
        _items.Add("sShipToAttn", _sShipToAttn)
        _items.Add("sShipTo_nm", _sShipTo_nm)
        _items.Add("sShipToAddress1", _sShipToAddress1)
        _items.Add("sShipToAddress2", _sShipToAddress2)
        _items.Add("sShipToAddress3", _sShipToAddress3)
        _items.Add("sYourReference", _sYourReference)
        _items.Add("sComment", _sComment)
        _items.Add("sVia_cd", _sVia_cd)
        _items.Add("sFob_cd", _sFob_cd)
        _items.Add("sLocation_cd", _sLocation_cd)
        _items.Add("iToApprove_num", _iToApprove_num)
        _items.Add("iNextLine_id", _iNextLine_id)
        _items.Add("sReference", _sReference)
        _items.Add("sUserApproved", _sUserApproved)
        _items.Add("iRecurring_typ", _iRecurring_typ)
        _items.Add("iToRecur_num", _iToRecur_num)
        _items.Add("iToRecur_dt", _iToRecur_dt)
        _items.Add("iSplitComm_fl", _iSplitComm_fl)
        _items.Add("iPrinted_num", _iPrinted_num)
        _items.Add("iToBeInvoiced_num", _iToBeInvoiced_num)
        _items.Add("iInvoiced_num", _iInvoiced_num)
        _items.Add("iSource_typ", _iSource_typ)
        _items.Add("iSource_num", _iSource_num)
        _items.Add("dtPost_dt", _dtPost_dt)
        _items.Add("dtLastUpdate_dt", _dtLastUpdate_dt)
        _items.Add("EntityID", _entityID)
        _items.Add("sCommentForOrder", _sCommentForOrder)
        _items.Add("sStatus", _sStatus)
        _items.Add("iShipmentOrder", _iShipmentOrder)
        _items.Add("sOrderNote", _sOrderNote)
        ' sVendor_cd is boxed as a Long even though its key starts with s.
        _items.Add("sVendor_cd", _sVendor_cd)
        _items.Add("sVendor_nm", _sVendor_nm)
        _items.Add("sVendorAttn", _sVendorAttn)
        _items.Add("sVendorAddress1", _sVendorAddress1)
        _items.Add("sVendorAddress2", _sVendorAddress2)
        _items.Add("sVendorAddress3", _sVendorAddress3)
        ' Each stage adds its flag, date and By entries as three separate keys.
        _items.Add("DistributionPrintOrder", _distributionPrintOrder)
        _items.Add("DistributionPrintOrderDate", _distributionPrintOrderDate)
        _items.Add("DistributionPrintOrderBy", _distributionPrintOrderBy)
        _items.Add("DistributionVendorAcknowledge", _distributionVendorAcknowledge)
        _items.Add("DistributionVendorAcknowledgeDate", _distributionVendorAcknowledgeDate)
        _items.Add("DistributionVendorAcknowledgeBy", _distributionVendorAcknowledgeBy)
        _items.Add("DistributionGoodsDispatched", _distributionGoodsDispatched)
        _items.Add("DistributionGoodsDispatchedDate", _distributionGoodsDispatchedDate)
        _items.Add("DistributionGoodsDispatchedBy", _distributionGoodsDispatchedBy)
        _items.Add("DistributionGoodsReceived", _distributionGoodsReceived)
        _items.Add("DistributionGoodsReceivedDate", _distributionGoodsReceivedDate)
        _items.Add("DistributionGoodsReceivedBy", _distributionGoodsReceivedBy)
        _items.Add("TransactionSalesOrderID", _transactionSalesOrderID)
        _items.Add("DistributionPrintInvoice", _distributionPrintInvoice)
        _items.Add("DistributionPrintInvoiceDate", _distributionPrintInvoiceDate)
        _items.Add("DistributionPrintInvoiceBy", _distributionPrintInvoiceBy)
        _items.Add("DistributionAuthorised", _distributionAuthorised)
        _items.Add("DistributionAuthorisedBy", _distributionAuthorisedBy)
        _items.Add("DistributionAuthoriseDate", _distributionAuthoriseDate)
        _items.Add("sLastUpdate_id", _sLastUpdate_id)
        _items.Add("DistributionPayment", _distributionPayment)
        _items.Add("DistributionPaymentBy", _distributionPaymentBy)
        _items.Add("DistributionPaymentDate", _distributionPaymentDate)
        _items.Add("BlanketOrderNo", _blanketOrderNo)
        _items.Add("CreatedFromOrder", _createdFromOrder)
        _items.Add("ConsolidatedInvoiceNum", _consolidatedInvoiceNum)
        _items.Add("ApprovedForPayment", _approvedForPayment)
        _items.Add("InvoiceReconComment", _invoiceReconComment)
        _items.Add("InvoiceAmount", _invoiceAmount)
        _items.Add("InvoiceTaxAmount", _invoiceTaxAmount)
        ' The Byte flags are boxed as Byte. DirectCast of such an entry to Integer throws
        ' InvalidCastException, while CType converts it.
        _items.Add("OverWriteTax", _overWriteTax)
        _items.Add("FreightTaxable", _freightTaxable)
        _items.Add("mFreightTax_amt", _mFreightTax_amt)
        _items.Add("OrderClassID", _orderClassID)
        _items.Add("TranCount", _tranCount)
        _items.Add("TranMin", _tranMin)
        _items.Add("TranMax", _tranMax)
        _items.Add("ExtendScheduleReceiveDateByHour", _extendScheduleReceiveDateByHour)
        _items.Add("ReceivingComments", _receivingComments)
        ' Title is included in Items and PropertyInformation but not in
        ' ReaderPropertyInformation.
        _items.Add("Title", _title)
        ' SplitOrder is boxed as a Short, so the DirectCast rule for the Byte entries applies here
        ' as well.
        _items.Add("SplitOrder", _splitOrder)
        ' A Nullable with no value boxes to Nothing. The entry for an unset ParentOrderID is
        ' therefore a plain Nothing, not an empty Nullable, and consumers must test the entry
        ' for Nothing before they cast it.
        _items.Add("ParentOrderID", _parentOrderID)
        ' OriginalApplyDate follows the same boxing rule as ParentOrderID. An unset value
        ' becomes a Nothing entry, and a set value becomes a boxed DateTime.
        _items.Add("OriginalApplyDate", _originalApplyDate)
        ' The Boolean is boxed as a real True or False, never Nothing.
        _items.Add("ReceivedShippingNotification", _receivedShippingNotification)
        _items.Add("AutoStatus", _autoStatus)
      End If
      Return _items
    End Get
  End Property


#End Region

#Region "Methods"

  ''' <summary>
  ''' Gets an empty instance of the <see cref="TransactionSupplyOrder" /> domain object.
  ''' </summary>
  ''' <returns>A empty instance of the <see cref="TransactionSupplyOrder" /> domain object.</returns>
  Public Shared ReadOnly Property Empty() As TransactionSupplyOrder
    Get
      ' Empty is built once per application domain, on first use, and kept in the shared field.
      ' Its properties are set through the public setters, not the fields. Each assignment that
      ' differs from the type default raises PropertyChanged on the new instance and clears its
      ' _items cache.
      If _empty Is Nothing Then
        ' The instance is built with the parameterless constructor, so the setters below compare
        ' against its New() values: zeros, Nothing strings and DateTime.MinValue dates.
        _empty = New TransactionSupplyOrder
        With _empty
          ' Empty uses String.Empty for its strings. The DataRow and reader constructors leave
          ' missing strings as Nothing, and only the dictionary constructor agrees with Empty. A
          ' field loaded from a row therefore does not equal the same field on Empty. To treat
          ' both as unset, test with String.IsNullOrEmpty.
          .ConcatNo = String.Empty
          ' Long.MinValue is the unset value for every Long property except the Nullable
          ' ParentOrderID.
          .iTransaction_num = Long.MinValue
          .iTransaction_typ = Long.MinValue
          .iQuote_num = Integer.MinValue
          .iOrder_typ = Integer.MinValue
          .iStatus_typ = Integer.MinValue
          ' Dates on Empty use MxConstants.DATETIME_NULL, matching the loaders but not a New()
          ' instance.
          .iEntry_dt = MxConstants.DATETIME_NULL
          .iApply_dt = MxConstants.DATETIME_NULL
          .iRequired_dt = MxConstants.DATETIME_NULL
          .iReceived_dt = MxConstants.DATETIME_NULL
          .iDue_dt = MxConstants.DATETIME_NULL
          .sTax_cd = String.Empty
          .iTerms_cd = Integer.MinValue
          .sPosting_cd = String.Empty
          .sSalesrep_cd = String.Empty
          .sDunn_cd = String.Empty
          .sPrice_cd = String.Empty
          ' Every amount on Empty except mBlanket_amt is Decimal.MinValue, so adding two of them
          ' throws OverflowException.
          .mTaxable_amt = Decimal.MinValue
          .mNonTaxable_amt = Decimal.MinValue
          .mTax_amt = Decimal.MinValue
          .mFreight_amt = Decimal.MinValue
          .mTotal_amt = Decimal.MinValue
          .mPaid_amt = Decimal.MinValue
          .mDue_amt = Decimal.MinValue
          ' The field initialiser already holds zero, so this assignment raises no event.
          ' mBlanket_amt is the one amount whose unset value is zero and not Decimal.MinValue.
          ' Totals that add it need no sentinel check for this field, but they still need one
          ' for the other amounts.
          .mBlanket_amt = 0.0
          .mShipped_amt = Decimal.MinValue
          .mDiscount_amt = Decimal.MinValue
          ' fTax_pc on Empty is Double.MinValue, the same default the loaders use.
          .fTax_pc = Double.MinValue
          .sCustomer_cd = String.Empty
          .sCustomer_nm = String.Empty
          .sCustomerAttn = String.Empty
          .sCustomerAddress1 = String.Empty
          .sCustomerAddress2 = String.Empty
          .sCustomerAddress3 = String.Empty
          .sShipTo_cd = String.Empty
          .sShipToAttn = String.Empty
          .sShipTo_nm = String.Empty
          .sShipToAddress1 = String.Empty
          .sShipToAddress2 = String.Empty
          .sShipToAddress3 = String.Empty
          .sYourReference = String.Empty
          .sComment = String.Empty
          .sVia_cd = String.Empty
          .sFob_cd = String.Empty
          .sLocation_cd = String.Empty
          .iToApprove_num = Integer.MinValue
          .iNextLine_id = Integer.MinValue
          .sReference = String.Empty
          .sUserApproved = String.Empty
          .iRecurring_typ = Integer.MinValue
          .iToRecur_num = Integer.MinValue
          .iToRecur_dt = Integer.MinValue
          .iSplitComm_fl = Integer.MinValue
          .iPrinted_num = Integer.MinValue
          .iToBeInvoiced_num = Integer.MinValue
          .iInvoiced_num = Integer.MinValue
          .iSource_typ = Integer.MinValue
          .iSource_num = Integer.MinValue
          .dtPost_dt = MxConstants.DATETIME_NULL
          .dtLastUpdate_dt = MxConstants.DATETIME_NULL
          ' EntityID on Empty is Long.MinValue, the same value a loader gives for a missing
          ' EntityID.
          .EntityID = Long.MinValue
          .sCommentForOrder = String.Empty
          .sStatus = String.Empty
          .iShipmentOrder = Integer.MinValue
          .sOrderNote = String.Empty
          .sVendor_cd = Long.MinValue
          .sVendor_nm = String.Empty
          .sVendorAttn = String.Empty
          .sVendorAddress1 = String.Empty
          .sVendorAddress2 = String.Empty
          .sVendorAddress3 = String.Empty
          ' Each stage on Empty has an Integer.MinValue flag, a DATETIME_NULL date and a
          ' String.Empty By name.
          .DistributionPrintOrder = Integer.MinValue
          .DistributionPrintOrderDate = MxConstants.DATETIME_NULL
          .DistributionPrintOrderBy = String.Empty
          .DistributionVendorAcknowledge = Integer.MinValue
          .DistributionVendorAcknowledgeDate = MxConstants.DATETIME_NULL
          .DistributionVendorAcknowledgeBy = String.Empty
          .DistributionGoodsDispatched = Integer.MinValue
          .DistributionGoodsDispatchedDate = MxConstants.DATETIME_NULL
          .DistributionGoodsDispatchedBy = String.Empty
          .DistributionGoodsReceived = Integer.MinValue
          .DistributionGoodsReceivedDate = MxConstants.DATETIME_NULL
          .DistributionGoodsReceivedBy = String.Empty
          ' The sales-order link on Empty is Long.MinValue, like CreatedFromOrder a few lines
          ' below.
          .TransactionSalesOrderID = Long.MinValue
          .DistributionPrintInvoice = Integer.MinValue
          .DistributionPrintInvoiceDate = MxConstants.DATETIME_NULL
          .DistributionPrintInvoiceBy = String.Empty
          .DistributionAuthorised = Integer.MinValue
          .DistributionAuthorisedBy = String.Empty
          .DistributionAuthoriseDate = MxConstants.DATETIME_NULL
          .sLastUpdate_id = String.Empty
          .DistributionPayment = Integer.MinValue
          .DistributionPaymentBy = String.Empty
          .DistributionPaymentDate = MxConstants.DATETIME_NULL
          .BlanketOrderNo = String.Empty
          .CreatedFromOrder = Long.MinValue
          .ConsolidatedInvoiceNum = String.Empty
          .ApprovedForPayment = Integer.MinValue
          .InvoiceReconComment = String.Empty
          .InvoiceAmount = Decimal.MinValue
          .InvoiceTaxAmount = Decimal.MinValue
          ' OverWriteTax and FreightTaxable use zero as their unset value, not a MinValue
          ' sentinel. A zero loaded from storage cannot be told apart from an unset one.
          .OverWriteTax = 0
          .FreightTaxable = 0
          .mFreightTax_amt = Decimal.MinValue
          .OrderClassID = Integer.MinValue
          .TranCount = Integer.MinValue
          .TranMin = Long.MinValue
          .TranMax = Long.MinValue
          ' Zero is both the initialiser and the loader default here, so this assignment is
          ' silent. Zero is the value every source uses when the hour extension is unset.
          .ExtendScheduleReceiveDateByHour = 0
          .ReceivingComments = String.Empty
          ' Title on Empty is String.Empty, while an instance loaded from a reader holds Nothing
          ' for it.
          .Title = String.Empty
          ' SplitOrder on Empty is -32768, the same value the loaders use.
          .SplitOrder = Short.MinValue
          ' The field starts as an empty Nullable, so assigning Nothing changes nothing and
          ' raises no event.
          .ParentOrderID = Nothing
          .OriginalApplyDate = Nothing
          ' Nothing converts to False for a Boolean. This assignment matches the field default
          ' and is silent.
          .ReceivedShippingNotification = Nothing
          ' Integer.MinValue is outside the 0 to 8 range of AutoStatusEnum. Converting this
          ' sentinel to the enum throws OverflowException.
          .AutoStatus = Integer.MinValue
        End With
      End If

      ' Every caller gets this same instance. A property set on the value returned here is seen
      ' by every later caller of Empty, and it is never rebuilt because _empty is no longer
      ' Nothing.
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' Gets an <see cref="PropertyInfoCollection">PropertyInfoCollection</see> containing the
  ''' <see cref="PropertyInfo">PropertyInfos</see> for this object.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' A new collection is built by reflection on every call, so callers that need it often
    ' should keep the result. Type.GetProperty matches names case-sensitively and returns
    ' Nothing for a name that matches no property. Renaming a property without renaming its
    ' string here adds a Nothing entry and raises no error.
    Dim result As New PropertyInfoCollection
    Dim t As Type = GetType(TransactionSupplyOrder)
    ' The order here follows the full constructor's parameter list and the Items keys. Code that
    ' pairs these lists by position depends on the order staying the same in all three.
    result.Add(t.GetProperty("ConcatNo"))
    ' GetProperty with only a name searches public instance and static properties, including
    ' inherited ones, so each name here is found wherever it is declared.
    result.Add(t.GetProperty("iTransaction_num"))
    result.Add(t.GetProperty("iTransaction_typ"))
    result.Add(t.GetProperty("iQuote_num"))
    result.Add(t.GetProperty("iOrder_typ"))
    result.Add(t.GetProperty("iStatus_typ"))
    result.Add(t.GetProperty("iEntry_dt"))
    result.Add(t.GetProperty("iApply_dt"))
    result.Add(t.GetProperty("iRequired_dt"))
    result.Add(t.GetProperty("iReceived_dt"))
    result.Add(t.GetProperty("iDue_dt"))
    result.Add(t.GetProperty("sTax_cd"))
    result.Add(t.GetProperty("iTerms_cd"))
    result.Add(t.GetProperty("sPosting_cd"))
    result.Add(t.GetProperty("sSalesrep_cd"))
    result.Add(t.GetProperty("sDunn_cd"))
    result.Add(t.GetProperty("sPrice_cd"))
    result.Add(t.GetProperty("mTaxable_amt"))
    result.Add(t.GetProperty("mNonTaxable_amt"))
    result.Add(t.GetProperty("mTax_amt"))
    result.Add(t.GetProperty("mFreight_amt"))
    result.Add(t.GetProperty("mTotal_amt"))
    result.Add(t.GetProperty("mPaid_amt"))
    result.Add(t.GetProperty("mDue_amt"))
    result.Add(t.GetProperty("mBlanket_amt"))
    result.Add(t.GetProperty("mShipped_amt"))
    result.Add(t.GetProperty("mDiscount_amt"))
    result.Add(t.GetProperty("fTax_pc"))
    result.Add(t.GetProperty("sCustomer_cd"))
    result.Add(t.GetProperty("sCustomer_nm"))
    result.Add(t.GetProperty("sCustomerAttn"))
    result.Add(t.GetProperty("sCustomerAddress1"))
    result.Add(t.GetProperty("sCustomerAddress2"))
    result.Add(t.GetProperty("sCustomerAddress3"))
    result.Add(t.GetProperty("sShipTo_cd"))
    result.Add(t.GetProperty("sShipToAttn"))
    result.Add(t.GetProperty("sShipTo_nm"))
    result.Add(t.GetProperty("sShipToAddress1"))
    result.Add(t.GetProperty("sShipToAddress2"))
    result.Add(t.GetProperty("sShipToAddress3"))
    result.Add(t.GetProperty("sYourReference"))
    result.Add(t.GetProperty("sComment"))
    result.Add(t.GetProperty("sVia_cd"))
    result.Add(t.GetProperty("sFob_cd"))
    result.Add(t.GetProperty("sLocation_cd"))
    result.Add(t.GetProperty("iToApprove_num"))
    result.Add(t.GetProperty("iNextLine_id"))
    result.Add(t.GetProperty("sReference"))
    result.Add(t.GetProperty("sUserApproved"))
    result.Add(t.GetProperty("iRecurring_typ"))
    result.Add(t.GetProperty("iToRecur_num"))
    result.Add(t.GetProperty("iToRecur_dt"))
    result.Add(t.GetProperty("iSplitComm_fl"))
    result.Add(t.GetProperty("iPrinted_num"))
    result.Add(t.GetProperty("iToBeInvoiced_num"))
    result.Add(t.GetProperty("iInvoiced_num"))
    result.Add(t.GetProperty("iSource_typ"))
    result.Add(t.GetProperty("iSource_num"))
    result.Add(t.GetProperty("dtPost_dt"))
    result.Add(t.GetProperty("dtLastUpdate_dt"))
    ' EntityID is looked up with a capital E, the property's own spelling.
    result.Add(t.GetProperty("EntityID"))
    result.Add(t.GetProperty("sCommentForOrder"))
    result.Add(t.GetProperty("sStatus"))
    result.Add(t.GetProperty("iShipmentOrder"))
    result.Add(t.GetProperty("sOrderNote"))
    result.Add(t.GetProperty("sVendor_cd"))
    result.Add(t.GetProperty("sVendor_nm"))
    result.Add(t.GetProperty("sVendorAttn"))
    result.Add(t.GetProperty("sVendorAddress1"))
    result.Add(t.GetProperty("sVendorAddress2"))
    result.Add(t.GetProperty("sVendorAddress3"))
    result.Add(t.GetProperty("DistributionPrintOrder"))
    result.Add(t.GetProperty("DistributionPrintOrderDate"))
    result.Add(t.GetProperty("DistributionPrintOrderBy"))
    result.Add(t.GetProperty("DistributionVendorAcknowledge"))
    result.Add(t.GetProperty("DistributionVendorAcknowledgeDate"))
    result.Add(t.GetProperty("DistributionVendorAcknowledgeBy"))
    result.Add(t.GetProperty("DistributionGoodsDispatched"))
    result.Add(t.GetProperty("DistributionGoodsDispatchedDate"))
    result.Add(t.GetProperty("DistributionGoodsDispatchedBy"))
    result.Add(t.GetProperty("DistributionGoodsReceived"))
    result.Add(t.GetProperty("DistributionGoodsReceivedDate"))
    result.Add(t.GetProperty("DistributionGoodsReceivedBy"))
    result.Add(t.GetProperty("TransactionSalesOrderID"))
    result.Add(t.GetProperty("DistributionPrintInvoice"))
    result.Add(t.GetProperty("DistributionPrintInvoiceDate"))
    result.Add(t.GetProperty("DistributionPrintInvoiceBy"))
    result.Add(t.GetProperty("DistributionAuthorised"))
    result.Add(t.GetProperty("DistributionAuthorisedBy"))
    result.Add(t.GetProperty("DistributionAuthoriseDate"))
    result.Add(t.GetProperty("sLastUpdate_id"))
    result.Add(t.GetProperty("DistributionPayment"))
    result.Add(t.GetProperty("DistributionPaymentBy"))
    result.Add(t.GetProperty("DistributionPaymentDate"))
    result.Add(t.GetProperty("BlanketOrderNo"))
    result.Add(t.GetProperty("CreatedFromOrder"))
    result.Add(t.GetProperty("ConsolidatedInvoiceNum"))
    result.Add(t.GetProperty("ApprovedForPayment"))
    result.Add(t.GetProperty("InvoiceReconComment"))
    result.Add(t.GetProperty("InvoiceAmount"))
    result.Add(t.GetProperty("InvoiceTaxAmount"))
    result.Add(t.GetProperty("OverWriteTax"))
    result.Add(t.GetProperty("FreightTaxable"))
    result.Add(t.GetProperty("mFreightTax_amt"))
    result.Add(t.GetProperty("OrderClassID"))
    result.Add(t.GetProperty("TranCount"))
    result.Add(t.GetProperty("TranMin"))
    result.Add(t.GetProperty("TranMax"))
    result.Add(t.GetProperty("ExtendScheduleReceiveDateByHour"))
    result.Add(t.GetProperty("ReceivingComments"))
    ' Title appears in this list but not in ReaderPropertyInformation, so the two lists differ in
    ' length by that one entry.
    result.Add(t.GetProperty("Title"))
    result.Add(t.GetProperty("SplitOrder"))
    result.Add(t.GetProperty("ParentOrderID"))
    result.Add(t.GetProperty("OriginalApplyDate"))
    result.Add(t.GetProperty("ReceivedShippingNotification"))
    result.Add(t.GetProperty("AutoStatus"))
    ' Each call returns a new collection, so a caller changing it does not affect later calls.
    Return result
  End Function

  ''' <summary>
  ''' Gets an <see cref="PropertyInfoCollection">PropertyInfoCollection</see> containing the
  ''' <see cref="PropertyInfo">PropertyInfos</see> for this object that will be loaded from the reader.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' This list mirrors the columns New(IDataReader) loads. Title is absent from both this list
    ' and that constructor, so keep them in step: a field added to one belongs in the other.
    Dim result As New PropertyInfoCollection
    Dim t As Type = GetType(TransactionSupplyOrder)
    ' This list runs in the same order as PropertyInformation, apart from the missing Title.
    result.Add(t.GetProperty("ConcatNo"))
    result.Add(t.GetProperty("iTransaction_num"))
    result.Add(t.GetProperty("iTransaction_typ"))
    result.Add(t.GetProperty("iQuote_num"))
    result.Add(t.GetProperty("iOrder_typ"))
    result.Add(t.GetProperty("iStatus_typ"))
    result.Add(t.GetProperty("iEntry_dt"))
    result.Add(t.GetProperty("iApply_dt"))
    result.Add(t.GetProperty("iRequired_dt"))
    result.Add(t.GetProperty("iReceived_dt"))
    result.Add(t.GetProperty("iDue_dt"))
    result.Add(t.GetProperty("sTax_cd"))
    result.Add(t.GetProperty("iTerms_cd"))
    result.Add(t.GetProperty("sPosting_cd"))
    result.Add(t.GetProperty("sSalesrep_cd"))
    result.Add(t.GetProperty("sDunn_cd"))
    result.Add(t.GetProperty("sPrice_cd"))
    result.Add(t.GetProperty("mTaxable_amt"))
    result.Add(t.GetProperty("mNonTaxable_amt"))
    result.Add(t.GetProperty("mTax_amt"))
    result.Add(t.GetProperty("mFreight_amt"))
    result.Add(t.GetProperty("mTotal_amt"))
    result.Add(t.GetProperty("mPaid_amt"))
    result.Add(t.GetProperty("mDue_amt"))
    result.Add(t.GetProperty("mBlanket_amt"))
    result.Add(t.GetProperty("mShipped_amt"))
    result.Add(t.GetProperty("mDiscount_amt"))
    result.Add(t.GetProperty("fTax_pc"))
    result.Add(t.GetProperty("sCustomer_cd"))
    result.Add(t.GetProperty("sCustomer_nm"))
    result.Add(t.GetProperty("sCustomerAttn"))
    result.Add(t.GetProperty("sCustomerAddress1"))
    result.Add(t.GetProperty("sCustomerAddress2"))
    result.Add(t.GetProperty("sCustomerAddress3"))
    result.Add(t.GetProperty("sShipTo_cd"))
    result.Add(t.GetProperty("sShipToAttn"))
    result.Add(t.GetProperty("sShipTo_nm"))
    result.Add(t.GetProperty("sShipToAddress1"))
    result.Add(t.GetProperty("sShipToAddress2"))
    result.Add(t.GetProperty("sShipToAddress3"))
    result.Add(t.GetProperty("sYourReference"))
    result.Add(t.GetProperty("sComment"))
    result.Add(t.GetProperty("sVia_cd"))
    result.Add(t.GetProperty("sFob_cd"))
    result.Add(t.GetProperty("sLocation_cd"))
    result.Add(t.GetProperty("iToApprove_num"))
    result.Add(t.GetProperty("iNextLine_id"))
    result.Add(t.GetProperty("sReference"))
    result.Add(t.GetProperty("sUserApproved"))
    result.Add(t.GetProperty("iRecurring_typ"))
    result.Add(t.GetProperty("iToRecur_num"))
    result.Add(t.GetProperty("iToRecur_dt"))
    result.Add(t.GetProperty("iSplitComm_fl"))
    result.Add(t.GetProperty("iPrinted_num"))
    result.Add(t.GetProperty("iToBeInvoiced_num"))
    result.Add(t.GetProperty("iInvoiced_num"))
    result.Add(t.GetProperty("iSource_typ"))
    result.Add(t.GetProperty("iSource_num"))
    result.Add(t.GetProperty("dtPost_dt"))
    result.Add(t.GetProperty("dtLastUpdate_dt"))
    result.Add(t.GetProperty("EntityID"))
    result.Add(t.GetProperty("sCommentForOrder"))
    result.Add(t.GetProperty("sStatus"))
    result.Add(t.GetProperty("iShipmentOrder"))
    result.Add(t.GetProperty("sOrderNote"))
    result.Add(t.GetProperty("sVendor_cd"))
    result.Add(t.GetProperty("sVendor_nm"))
    result.Add(t.GetProperty("sVendorAttn"))
    result.Add(t.GetProperty("sVendorAddress1"))
    result.Add(t.GetProperty("sVendorAddress2"))
    result.Add(t.GetProperty("sVendorAddress3"))
    result.Add(t.GetProperty("DistributionPrintOrder"))
    result.Add(t.GetProperty("DistributionPrintOrderDate"))
    result.Add(t.GetProperty("DistributionPrintOrderBy"))
    result.Add(t.GetProperty("DistributionVendorAcknowledge"))
    result.Add(t.GetProperty("DistributionVendorAcknowledgeDate"))
    result.Add(t.GetProperty("DistributionVendorAcknowledgeBy"))
    result.Add(t.GetProperty("DistributionGoodsDispatched"))
    result.Add(t.GetProperty("DistributionGoodsDispatchedDate"))
    result.Add(t.GetProperty("DistributionGoodsDispatchedBy"))
    result.Add(t.GetProperty("DistributionGoodsReceived"))
    result.Add(t.GetProperty("DistributionGoodsReceivedDate"))
    result.Add(t.GetProperty("DistributionGoodsReceivedBy"))
    result.Add(t.GetProperty("TransactionSalesOrderID"))
    result.Add(t.GetProperty("DistributionPrintInvoice"))
    result.Add(t.GetProperty("DistributionPrintInvoiceDate"))
    result.Add(t.GetProperty("DistributionPrintInvoiceBy"))
    result.Add(t.GetProperty("DistributionAuthorised"))
    result.Add(t.GetProperty("DistributionAuthorisedBy"))
    result.Add(t.GetProperty("DistributionAuthoriseDate"))
    result.Add(t.GetProperty("sLastUpdate_id"))
    result.Add(t.GetProperty("DistributionPayment"))
    result.Add(t.GetProperty("DistributionPaymentBy"))
    result.Add(t.GetProperty("DistributionPaymentDate"))
    result.Add(t.GetProperty("BlanketOrderNo"))
    result.Add(t.GetProperty("CreatedFromOrder"))
    result.Add(t.GetProperty("ConsolidatedInvoiceNum"))
    result.Add(t.GetProperty("ApprovedForPayment"))
    result.Add(t.GetProperty("InvoiceReconComment"))
    result.Add(t.GetProperty("InvoiceAmount"))
    result.Add(t.GetProperty("InvoiceTaxAmount"))
    result.Add(t.GetProperty("OverWriteTax"))
    result.Add(t.GetProperty("FreightTaxable"))
    result.Add(t.GetProperty("mFreightTax_amt"))
    result.Add(t.GetProperty("OrderClassID"))
    result.Add(t.GetProperty("TranCount"))
    result.Add(t.GetProperty("TranMin"))
    result.Add(t.GetProperty("TranMax"))
    result.Add(t.GetProperty("ExtendScheduleReceiveDateByHour"))
    result.Add(t.GetProperty("ReceivingComments"))
    result.Add(t.GetProperty("SplitOrder"))
    result.Add(t.GetProperty("ParentOrderID"))
    result.Add(t.GetProperty("OriginalApplyDate"))
    result.Add(t.GetProperty("ReceivedShippingNotification"))
    result.Add(t.GetProperty("AutoStatus"))
    ' A new collection is returned on each call, as in PropertyInformation.
    Return result
  End Function

#End Region

  ''' <summary>
  ''' The enum is backed by Byte, but AutoStatus is an Integer property. A conversion with CType
  ''' checks only that the number fits a Byte, not that it names a member. For example, 3 gives
  ''' SystemAutoReceive, 9 gives an unnamed value with no error, and Integer.MinValue or 256
  ''' throws OverflowException.
  ''' </summary>
  Public Enum AutoStatusEnum As Byte
    ''' <summary>
    ''' An AutoStatusEnum variable that is never assigned holds 0, which is NoAutoAction.
    ''' </summary>
    NoAutoAction = 0
    SystemAutoSubmit = 1
    SystemAutoAuthorise = 2
    SystemAutoReceive = 3
    SystemAutoCreate = 4
    ''' <summary>
    ''' The names for 1 to 4 start with System and those for 6 to 8 start with User. PastCutOff, at
    ''' 5, sits between the two groups.
    ''' </summary>
    PastCutOff = 5
    UserAutoSubmit = 6
    UserAutoAuthorise = 7
    UserAutoReceive = 8
  End Enum

End Class
