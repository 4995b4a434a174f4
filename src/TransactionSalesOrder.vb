Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Class that represents a tTransaction table row.
''' </summary>
<Serializable()>
Public Class TransactionSalesOrder
    Inherits EntityBase

#Region " Private Fields "

    ''' <summary>
    ''' Every field below has a property, an Items key and a column name that match it once the
    ''' leading underscore is dropped, though some differ in the case of the first letter, as
    ''' _entityID against EntityID and _vendorID against VendorID. Nothing links the positional
    ''' constructor, the three loaders, Items, Empty and PropertyInformation except these
    ''' spellings. A new field has to be added to each of them by hand, in the same order, or
    ''' the lists drift apart without any compile error.
    ''' </summary>
    Private _iTransaction_num As Long
    Private _iTransaction_typ As Long
    ''' <summary>
    ''' Loading without the column, or reading Empty, leaves Int32.MinValue here (-2147483648), but
    ''' the parameterless constructor leaves 0. A test for "absent" that compares only with
    ''' Int32.MinValue misses an order built with New() whose value was never assigned.
    ''' </summary>
    Private _iQuote_num As Integer
    Private _iOrder_typ As Integer
    Private _iStatus_typ As Integer
    ''' <summary>
    ''' This is the first of five DateTime fields kept side by side. Title reads this one through
    ''' its property and prints it with the short date format. So whatever a loader left here,
    ''' including the date fallback constant, appears in the title text.
    ''' </summary>
    Private _iEntry_dt As DateTime
    Private _iApply_dt As DateTime
    Private _iRequired_dt As DateTime
    Private _iReceived_dt As DateTime
    Private _iDue_dt As DateTime
    ''' <summary>
    ''' Text fields can start as Nothing or as String.Empty, depending on how the order was built.
    ''' Code that reads them has to handle both before calling members such as Length or Trim,
    ''' because calling a member on Nothing throws NullReferenceException.
    ''' </summary>
    Private _sTax_cd As String
    Private _iTerms_cd As Integer
    Private _sPosting_cd As String
    Private _sSalesrep_cd As String
    Private _sDunn_cd As String
    Private _sPrice_cd As String
    ''' <summary>
    ''' This starts a block of ten Decimal amounts, from taxable through discount. Nothing in this
    ''' class derives one amount from another. Total, paid and due are each stored exactly as
    ''' assigned, so changing mPaid_amt leaves mDue_amt at its old value until something assigns it
    ''' too.
    ''' </summary>
    Private _mTaxable_amt As Decimal
    Private _mNonTaxable_amt As Decimal
    Private _mTax_amt As Decimal
    Private _mFreight_amt As Decimal
    Private _mTotal_amt As Decimal
    Private _mPaid_amt As Decimal
    Private _mDue_amt As Decimal
    Private _mBlanket_amt As Decimal
    Private _mShipped_amt As Decimal
    Private _mDiscount_amt As Decimal
    ''' <summary>
    ''' This is the only Double field. Unlike the Decimal amounts, it holds a binary fraction, so a
    ''' rate such as 0.1 is stored as the nearest Double, and the round-trip format "R" prints 0.1
    ''' while G17 prints 0.10000000000000001. Its absent marker is Double.MinValue, not NaN.
    ''' </summary>
    Private _fTax_pc As Double
    Private _sCustomer_cd As String
    Private _sCustomer_nm As String
    Private _sCustomerAttn As String
    Private _sCustomerAddress1 As String
    Private _sCustomerAddress2 As String
    Private _sCustomerAddress3 As String
    Private _sShipTo_cd As String
    Private _sShipToAttn As String
    Private _sShipTo_nm As String
    Private _sShipToAddress1 As String
    Private _sShipToAddress2 As String
    Private _sShipToAddress3 As String
    Private _sYourReference As String
    Private _sComment As String
    Private _sVia_cd As String
    Private _sFob_cd As String
    Private _sLocation_cd As String
    Private _iToApprove_num As Integer
    Private _iNextLine_id As Integer
    Private _sReference As String
    Private _sUserApproved As String
    Private _iRecurring_typ As Integer
    Private _iToRecur_num As Integer
    ''' <summary>
    ''' Declared Integer, even though its name ends the same way as several DateTime fields. Every
    ''' loader reads it with Of Integer and falls back to Int32.MinValue, not the date constant, and
    ''' Empty sets it the same way. No code here ever stores a DateTime in it.
    ''' </summary>
    Private _iToRecur_dt As Integer
    Private _iSplitComm_fl As Integer
    Private _iPrinted_num As Integer
    Private _iToBeInvoiced_num As Integer
    Private _iInvoiced_num As Integer
    Private _iSource_typ As Integer
    Private _iSource_num As Integer
    Private _dtPost_dt As DateTime
    Private _dtLastUpdate_dt As DateTime
    ''' <summary>
    ''' Long, with Int64.MinValue as the absent marker in every loader and in Empty. The property
    ''' and the Items key are spelled EntityID. Reflection by the field's own spelling therefore
    ''' finds nothing, because Type.GetProperty("entityID") is case-sensitive and returns Nothing.
    ''' </summary>
    Private _entityID As Long
    Private _sCommentForOrder As String
    Private _sStatus As String
    Private _iShipmentOrder As Integer
    Private _sOrderNote As String
    ''' <summary>
    ''' This opens four groups of three fields with the same shape: an Integer, then a DateTime,
    ''' then a String. Each group is loaded, placed in Items and listed in PropertyInformation as
    ''' three separate members. Nothing ties a group together, so setting the Integer leaves its
    ''' date and name unchanged.
    ''' </summary>
    Private _distributionAuthorised As Integer
    Private _distributionAuthoriseDate As DateTime
    Private _distributionAuthorisedBy As String
    Private _distributionSupplyOrderCreated As Integer
    Private _distributionSupplyOrderCreateDate As DateTime
    Private _distributionSupplyOrderAuthorisedBy As String
    Private _distributionPrintInvoice As Integer
    Private _distributionPrintInvoiceDate As DateTime
    Private _distributionPrintInvoiceBy As String
    Private _distributionPayment As Integer
    Private _distributionPaymentDate As DateTime
    Private _distributionPaymentBy As String
    ''' <summary>
    ''' A String, while the similarly named _dtLastUpdate_dt is a DateTime. The two are assigned
    ''' independently. No setter in this class stamps either of them when some other property
    ''' changes.
    ''' </summary>
    Private _sLastUpdate_id As String
    ''' <summary>
    ''' Long, like _iTransaction_num and _entityID. The dictionary loader falls back to
    ''' Long.MinValue and Empty assigns System.Int64.MinValue; both are the same value,
    ''' -9223372036854775808.
    ''' </summary>
    Private _vendorID As Long
    Private _vendorName As String
    Private _blanketOrderNo As String
    ''' <summary>
    ''' OverWriteTax and FreightTaxable are Bytes, and every loader and Empty fall back to 0 for
    ''' them. So an absent flag cannot be told apart from a stored 0, unlike the integer fields,
    ''' whose fallback is Int32.MinValue.
    ''' </summary>
    Private _overWriteTax As Byte
    Private _freightTaxable As Byte
    ''' <summary>
    ''' A Decimal amount declared after the two Byte flags, not in the block of ten amounts above.
    ''' It follows the same rules as those amounts: Decimal.MinValue when absent from a loader's
    ''' source or read from Empty, and 0 after the parameterless constructor.
    ''' </summary>
    Private _mFreightTax_amt As Decimal
    ''' <summary>
    ''' Integer, with the usual Int32.MinValue marker. Its column, Items key and property all use
    ''' the capitalised spelling OrderClassID, while the field begins in lower case.
    ''' </summary>
    Private _orderClassID As Integer
    ''' <summary>
    ''' This is the last field before the sort fields. Its marker is Int32.MinValue, so unlike the
    ''' two sort fields below, a missing value can be told apart from a stored 0.
    ''' </summary>
    Private _daysToCover As Integer

    '>>Cust Portal
    Private _customSortByField As Integer = 0
    ''' <summary>
    ''' Both sort fields start at 0, and every loader falls back to 0 for them rather than
    ''' Int32.MinValue. So 0 here means either "stored as 0" or "not supplied", with no way to
    ''' tell the two apart.
    ''' </summary>
    Private _customerSortDirection As Integer = 0
    ''' <summary>
    ''' Has no initializer, so a parameterless construction leaves it at 0. The loaders and
    ''' Empty use Decimal.MinValue when the value is absent, so 0 and Decimal.MinValue can both
    ''' appear depending on how the order was created.
    ''' </summary>
    Private _controlOrderTotal As Decimal
    '<<Cust Portal

    Private Shared _empty As TransactionSalesOrder

    ''' <summary>
    ''' Lazily built snapshot returned by Items. It is Nothing until Items is first read, and
    ''' every property setter resets it to Nothing when a value actually changes, so the next
    ''' read rebuilds it from the fields. Code that writes a backing field directly after
    ''' construction must also set this to Nothing, or Items keeps reporting the old value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its type default: 0 for numbers, Nothing for strings, and
    ''' DateTime.MinValue for dates, with the two sort fields at their initializer of 0. These
    ''' are not the markers Empty and the loaders use, so an instance made here does not match
    ''' Empty field by field, and amounts read as 0 rather than Decimal.MinValue.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Positional constructor taking one argument per field, in field order. Arguments are
    ''' stored exactly as given, with no fallbacks substituted and no change notification, since
    ''' nothing can be listening yet and the Items cache has not been built. Callers pass every
    ''' argument by position. Inserting a parameter anywhere but the end shifts each later
    ''' argument onto the wrong field, and where neighbouring parameters share a type the
    ''' compiler cannot catch it.
    ''' </summary>
    Public Sub New( _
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
                        ByVal distributionAuthorised As Integer, _
                        ByVal distributionAuthoriseDate As DateTime, _
                        ByVal distributionAuthorisedBy As String, _
                        ByVal distributionSupplyOrderCreated As Integer, _
                        ByVal distributionSupplyOrderCreateDate As DateTime, _
                        ByVal distributionSupplyOrderAuthorisedBy As String, _
                        ByVal distributionPrintInvoice As Integer, _
                        ByVal distributionPrintInvoiceDate As DateTime, _
                        ByVal distributionPrintInvoiceBy As String, _
                        ByVal distributionPayment As Integer, _
                        ByVal distributionPaymentDate As DateTime, _
                        ByVal distributionPaymentBy As String, _
                        ByVal sLastUpdate_id As String, _
                         ByVal vendorID As Long, _
                        ByVal vendorName As String, _
                        ByVal blanketOrderNo As String, _
                        ByVal overWriteTax As Byte, _
                        ByVal freightTaxable As Byte, _
                        ByVal mFreightTax_amt As Decimal, _
                         ByVal orderClassID As Integer, _
                        ByVal daysToCover As Integer, _
                        ByVal customSortByField As Integer, _
                         ByVal customerSortDirection As Integer, _
                         ByVal controlOrderTotal As Decimal)

        ' In Visual Basic, names are case-insensitive, so each parameter here shares its name with
        ' the matching property and hides it inside this constructor. The fields therefore have to
        ' be written with their underscore; a line such as iTransaction_num = iTransaction_num
        ' would assign the parameter to itself. The assignments also bypass the setters, so no
        ' marker is put in: passing 0 for an amount stores 0.
        _iTransaction_num = iTransaction_num
        _iTransaction_typ = iTransaction_typ
        _iQuote_num = iQuote_num
        _iOrder_typ = iOrder_typ
        _iStatus_typ = iStatus_typ
        ' Each DateTime is stored with whatever Kind the caller gives it. Later setter calls
        ' compare only ticks, so the Kind chosen here survives any later assignment of a value
        ' with equal ticks.
        _iEntry_dt = iEntry_dt
        _iApply_dt = iApply_dt
        _iRequired_dt = iRequired_dt
        _iReceived_dt = iReceived_dt
        _iDue_dt = iDue_dt
        ' Nothing passed for a string stays Nothing. This constructor does not swap it for
        ' String.Empty, as Empty and the dictionary loader do for absent text.
        _sTax_cd = sTax_cd
        _iTerms_cd = iTerms_cd
        _sPosting_cd = sPosting_cd
        _sSalesrep_cd = sSalesrep_cd
        _sDunn_cd = sDunn_cd
        _sPrice_cd = sPrice_cd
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
        ' A NaN, infinite or negative rate is stored as passed. No argument of this constructor is
        ' range-checked, and neither is any date or amount.
        _fTax_pc = fTax_pc
        _sCustomer_cd = sCustomer_cd
        _sCustomer_nm = sCustomer_nm
        _sCustomerAttn = sCustomerAttn
        _sCustomerAddress1 = sCustomerAddress1
        _sCustomerAddress2 = sCustomerAddress2
        _sCustomerAddress3 = sCustomerAddress3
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
        _dtPost_dt = dtPost_dt
        _dtLastUpdate_dt = dtLastUpdate_dt
        _entityID = entityID
        _sCommentForOrder = sCommentForOrder
        _sStatus = sStatus
        _iShipmentOrder = iShipmentOrder
        _sOrderNote = sOrderNote
        _distributionAuthorised = distributionAuthorised
        _distributionAuthoriseDate = distributionAuthoriseDate
        _distributionAuthorisedBy = distributionAuthorisedBy
        _distributionSupplyOrderCreated = distributionSupplyOrderCreated
        _distributionSupplyOrderCreateDate = distributionSupplyOrderCreateDate
        _distributionSupplyOrderAuthorisedBy = distributionSupplyOrderAuthorisedBy
        _distributionPrintInvoice = distributionPrintInvoice
        _distributionPrintInvoiceDate = distributionPrintInvoiceDate
        _distributionPrintInvoiceBy = distributionPrintInvoiceBy
        _distributionPayment = distributionPayment
        _distributionPaymentDate = distributionPaymentDate
        _distributionPaymentBy = distributionPaymentBy
        _sLastUpdate_id = sLastUpdate_id
        _vendorID = vendorID
        _vendorName = vendorName
        _blanketOrderNo = blanketOrderNo
        ' The two flags are Byte parameters. A caller holding an Integer has to convert it, and
        ' CByte on a value above 255 or below 0 throws OverflowException at the call site, before
        ' this constructor runs.
        _overWriteTax = overWriteTax
        _freightTaxable = freightTaxable
        _mFreightTax_amt = mFreightTax_amt
        ' As with every other field, the caller's value is kept unchanged. To mark OrderClassID or
        ' DaysToCover as absent in the same way the loaders do, the caller has to pass
        ' Int32.MinValue explicitly.
        _orderClassID = orderClassID
        _daysToCover = daysToCover
        ' The sort fields' initializers of 0 are overwritten here by whatever the caller
        ' passes, including Int32.MinValue if that is what arrives.
        _customSortByField = customSortByField
        _customerSortDirection = customerSortDirection
        '>>Cust Portal
        _controlOrderTotal = controlOrderTotal
        '<<Cust Portal
    End Sub

    ''' <summary>
    ''' Builds the order from a DataRow whose column names match the keys used in Items. The
    ''' last argument of each call is the default handed to DataHelper: MinValue of the type for
    ''' numbers, MxConstants.DATETIME_NULL for dates, and Nothing for strings. These are the
    ''' same markers Empty holds, except for strings, where Empty has String.Empty.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        ' Each call names the column, the type to read it as, and the value to fall back on. The
        ' generic argument also fixes the type of that fallback, so Long.MinValue here and
        ' Int32.MinValue on Integer columns must match the field being assigned. Copying a line to
        ' a field of another type means changing all three parts.
        _iTransaction_num = DataHelper.TryGetValueFromRow(Of Long)(row, "iTransaction_num", Long.MinValue)
        _iTransaction_typ = DataHelper.TryGetValueFromRow(Of Long)(row, "iTransaction_typ", Long.MinValue)
        ' System.Int32.MinValue on the Integer columns and Long.MinValue on the Long columns are
        ' simply each type's own minimum constant. Each line has to use the one that fits the
        ' field it assigns.
        _iQuote_num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iQuote_num", System.Int32.MinValue)
        _iOrder_typ = DataHelper.TryGetValueFromRow(Of Integer)(row, "iOrder_typ", System.Int32.MinValue)
        _iStatus_typ = DataHelper.TryGetValueFromRow(Of Integer)(row, "iStatus_typ", System.Int32.MinValue)
        ' MxConstants.DATETIME_NULL is the date fallback in all three loaders and in Empty.
        ' Code testing whether a date was supplied should compare against that constant, not a
        ' literal date, and should keep in mind that a parameterless construction leaves dates
        ' at DateTime.MinValue instead.
        _iEntry_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iEntry_dt", MxConstants.DATETIME_NULL)
        _iApply_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iApply_dt", MxConstants.DATETIME_NULL)
        _iRequired_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iRequired_dt", MxConstants.DATETIME_NULL)
        _iReceived_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iReceived_dt", MxConstants.DATETIME_NULL)
        _iDue_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "iDue_dt", MxConstants.DATETIME_NULL)
        ' Row and reader loading fall back to Nothing for strings, while the dictionary
        ' constructor and Empty use String.Empty. The string setters treat Nothing and "" as
        ' different values. So the same order loaded from a row and from a dictionary can
        ' differ on every absent text column, and assigning one onto the other raises a change
        ' for each.
        _sTax_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sTax_cd", CType(Nothing, String))
        ' Read as Integer with Int32.MinValue, although every other field whose name ends in _cd
        ' is a String read with a Nothing fallback. A change to its type has to be mirrored in the
        ' reader and dictionary constructors, Empty, the positional parameter and the property.
        _iTerms_cd = DataHelper.TryGetValueFromRow(Of Integer)(row, "iTerms_cd", System.Int32.MinValue)
        _sPosting_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sPosting_cd", CType(Nothing, String))
        _sSalesrep_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sSalesrep_cd", CType(Nothing, String))
        _sDunn_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sDunn_cd", CType(Nothing, String))
        _sPrice_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sPrice_cd", CType(Nothing, String))
        ' Decimal.MinValue marks an absent amount. It is -79228162514264337593543950335, the
        ' most negative Decimal. Adding -1 to it throws OverflowException, and adding 100
        ' gives -79228162514264337593543950235, which swamps any real total. Amounts need
        ' checking against this marker before they are summed or compared.
        _mTaxable_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mTaxable_amt", Decimal.MinValue)
        _mNonTaxable_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mNonTaxable_amt", Decimal.MinValue)
        _mTax_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mTax_amt", Decimal.MinValue)
        _mFreight_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mFreight_amt", Decimal.MinValue)
        _mTotal_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mTotal_amt", Decimal.MinValue)
        _mPaid_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mPaid_amt", Decimal.MinValue)
        _mDue_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mDue_amt", Decimal.MinValue)
        _mBlanket_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mBlanket_amt", Decimal.MinValue)
        _mShipped_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mShipped_amt", Decimal.MinValue)
        _mDiscount_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mDiscount_amt", Decimal.MinValue)
        ' Double.MinValue, about -1.7976931348623157E+308, marks an absent rate. It is finite,
        ' not NaN. Arithmetic on it raises no exception but produces huge negative results;
        ' multiplying it by 2 gives negative infinity.
        _fTax_pc = DataHelper.TryGetValueFromRow(Of Double)(row, "fTax_pc", Double.MinValue)
        ' The six customer text columns here and the six ship-to columns after them are read
        ' independently. Nothing copies customer values into the ship-to fields when the ship-to
        ' columns are absent, so those stay Nothing.
        _sCustomer_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomer_cd", CType(Nothing, String))
        _sCustomer_nm = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomer_nm", CType(Nothing, String))
        _sCustomerAttn = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomerAttn", CType(Nothing, String))
        _sCustomerAddress1 = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomerAddress1", CType(Nothing, String))
        _sCustomerAddress2 = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomerAddress2", CType(Nothing, String))
        _sCustomerAddress3 = DataHelper.TryGetValueFromRow(Of String)(row, "sCustomerAddress3", CType(Nothing, String))
        _sShipTo_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sShipTo_cd", CType(Nothing, String))
        _sShipToAttn = DataHelper.TryGetValueFromRow(Of String)(row, "sShipToAttn", CType(Nothing, String))
        _sShipTo_nm = DataHelper.TryGetValueFromRow(Of String)(row, "sShipTo_nm", CType(Nothing, String))
        _sShipToAddress1 = DataHelper.TryGetValueFromRow(Of String)(row, "sShipToAddress1", CType(Nothing, String))
        _sShipToAddress2 = DataHelper.TryGetValueFromRow(Of String)(row, "sShipToAddress2", CType(Nothing, String))
        _sShipToAddress3 = DataHelper.TryGetValueFromRow(Of String)(row, "sShipToAddress3", CType(Nothing, String))
        _sYourReference = DataHelper.TryGetValueFromRow(Of String)(row, "sYourReference", CType(Nothing, String))
        _sComment = DataHelper.TryGetValueFromRow(Of String)(row, "sComment", CType(Nothing, String))
        _sVia_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sVia_cd", CType(Nothing, String))
        _sFob_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sFob_cd", CType(Nothing, String))
        _sLocation_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sLocation_cd", CType(Nothing, String))
        _iToApprove_num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iToApprove_num", System.Int32.MinValue)
        _iNextLine_id = DataHelper.TryGetValueFromRow(Of Integer)(row, "iNextLine_id", System.Int32.MinValue)
        _sReference = DataHelper.TryGetValueFromRow(Of String)(row, "sReference", CType(Nothing, String))
        _sUserApproved = DataHelper.TryGetValueFromRow(Of String)(row, "sUserApproved", CType(Nothing, String))
        _iRecurring_typ = DataHelper.TryGetValueFromRow(Of Integer)(row, "iRecurring_typ", System.Int32.MinValue)
        _iToRecur_num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iToRecur_num", System.Int32.MinValue)
        _iToRecur_dt = DataHelper.TryGetValueFromRow(Of Integer)(row, "iToRecur_dt", System.Int32.MinValue)
        _iSplitComm_fl = DataHelper.TryGetValueFromRow(Of Integer)(row, "iSplitComm_fl", System.Int32.MinValue)
        _iPrinted_num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iPrinted_num", System.Int32.MinValue)
        _iToBeInvoiced_num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iToBeInvoiced_num", System.Int32.MinValue)
        _iInvoiced_num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iInvoiced_num", System.Int32.MinValue)
        _iSource_typ = DataHelper.TryGetValueFromRow(Of Integer)(row, "iSource_typ", System.Int32.MinValue)
        _iSource_num = DataHelper.TryGetValueFromRow(Of Integer)(row, "iSource_num", System.Int32.MinValue)
        ' These two dates fall back to the same constant as the five earlier dates. So an order
        ' whose row lacks both columns reports dtPost_dt equal to dtLastUpdate_dt, and code
        ' comparing the two has to check for the constant first.
        _dtPost_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "dtPost_dt", MxConstants.DATETIME_NULL)
        _dtLastUpdate_dt = DataHelper.TryGetValueFromRow(Of DateTime)(row, "dtLastUpdate_dt", MxConstants.DATETIME_NULL)
        ' The column is read as "EntityID", cased differently from the field. The Items key,
        ' the property and the PropertyInformation entry all use this spelling, so all four
        ' must change together.
        _entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _sCommentForOrder = DataHelper.TryGetValueFromRow(Of String)(row, "sCommentForOrder", CType(Nothing, String))
        _sStatus = DataHelper.TryGetValueFromRow(Of String)(row, "sStatus", CType(Nothing, String))
        _iShipmentOrder = DataHelper.TryGetValueFromRow(Of Integer)(row, "iShipmentOrder", System.Int32.MinValue)
        _sOrderNote = DataHelper.TryGetValueFromRow(Of String)(row, "sOrderNote", CType(Nothing, String))
        ' From here on the column names begin with a capital letter while the fields do not.
        ' The column spelling, not the field spelling, is what Items and PropertyInformation
        ' use.
        _distributionAuthorised = DataHelper.TryGetValueFromRow(Of Integer)(row, "DistributionAuthorised", System.Int32.MinValue)
        ' Each Distribution date falls back to the date constant, its flag to Int32.MinValue and
        ' its name to Nothing. A row that lacks all three columns of a group therefore gives three
        ' different markers, one per type.
        _distributionAuthoriseDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
        _distributionAuthorisedBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionAuthorisedBy", CType(Nothing, String))
        _distributionSupplyOrderCreated = DataHelper.TryGetValueFromRow(Of Integer)(row, "DistributionSupplyOrderCreated", System.Int32.MinValue)
        _distributionSupplyOrderCreateDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionSupplyOrderCreateDate", MxConstants.DATETIME_NULL)
        _distributionSupplyOrderAuthorisedBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionSupplyOrderAuthorisedBy", CType(Nothing, String))
        _distributionPrintInvoice = DataHelper.TryGetValueFromRow(Of Integer)(row, "DistributionPrintInvoice", System.Int32.MinValue)
        _distributionPrintInvoiceDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionPrintInvoiceDate", MxConstants.DATETIME_NULL)
        _distributionPrintInvoiceBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionPrintInvoiceBy", CType(Nothing, String))
        _distributionPayment = DataHelper.TryGetValueFromRow(Of Integer)(row, "DistributionPayment", System.Int32.MinValue)
        _distributionPaymentDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "DistributionPaymentDate", MxConstants.DATETIME_NULL)
        _distributionPaymentBy = DataHelper.TryGetValueFromRow(Of String)(row, "DistributionPaymentBy", CType(Nothing, String))
        _sLastUpdate_id = DataHelper.TryGetValueFromRow(Of String)(row, "sLastUpdate_id", CType(Nothing, String))
        ' Read as Long. The Long.MinValue fallback here is the same number that Empty assigns as
        ' System.Int64.MinValue, so an order with no VendorID column matches Empty on this field.
        _vendorID = DataHelper.TryGetValueFromRow(Of Long)(row, "VendorID", Long.MinValue)
        _vendorName = DataHelper.TryGetValueFromRow(Of String)(row, "VendorName", CType(Nothing, String))
        _blanketOrderNo = DataHelper.TryGetValueFromRow(Of String)(row, "BlanketOrderNo", CType(Nothing, String))
        ' CType(Nothing, Byte) evaluates to 0, the Byte default. Apart from the two sort fields,
        ' these two flags are the only numeric fields whose fallback is not the type's MinValue.
        _overWriteTax = DataHelper.TryGetValueFromRow(Of Byte)(row, "OverWriteTax", CType(Nothing, Byte))
        _freightTaxable = DataHelper.TryGetValueFromRow(Of Byte)(row, "FreightTaxable", CType(Nothing, Byte))
        ' Falls back to Decimal.MinValue, so this amount also needs a marker check before it is
        ' used in arithmetic, even though it sits apart from the other amounts in the field list.
        _mFreightTax_amt = DataHelper.TryGetValueFromRow(Of Decimal)(row, "mFreightTax_amt", Decimal.MinValue)
        _orderClassID = DataHelper.TryGetValueFromRow(Of Integer)(row, "OrderClassID", System.Int32.MinValue)
        _daysToCover = DataHelper.TryGetValueFromRow(Of Integer)(row, "DaysToCover", System.Int32.MinValue)
        ' These two are the only integer columns that fall back to 0 rather than
        ' Int32.MinValue, matching the field initializers.
        _customSortByField = DataHelper.TryGetValueFromRow(Of Integer)(row, "CustomSortByField", CType(0, Integer))
        _customerSortDirection = DataHelper.TryGetValueFromRow(Of Integer)(row, "CustomerSortDirection", CType(0, Integer))

        '>>Cust Portal
        _controlOrderTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "ControlOrderTotal", Decimal.MinValue)

    End Sub

    ''' <summary>
    ''' This overload closes the reader after reading one row. Because the reader is then
    ''' closed, this form cannot be used inside a loop over a result set. A loop has to use the
    ''' two-argument form with closeAfterRead set to False and close the reader itself.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Me.New has to be the first statement of a constructor in Visual Basic. So this overload
        ' can do nothing before delegating, and any statement added after it would run only once
        ' the reader has already been closed.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the columns of the row the reader is currently on. Column names and fallbacks are
    ''' the same as in the DataRow constructor, including Nothing for absent strings.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Nothing in this constructor calls reader.Read. The caller must already have moved the
        ' reader onto a row, and each call below reads one named column of that current row. The
        ' query must return columns under exactly these names for the values to be picked up.
        _iTransaction_num = DataHelper.TryGetValueFromReader(Of Long)(reader, "iTransaction_num", Long.MinValue)
        _iTransaction_typ = DataHelper.TryGetValueFromReader(Of Long)(reader, "iTransaction_typ", Long.MinValue)
        _iQuote_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iQuote_num", System.Int32.MinValue)
        _iOrder_typ = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iOrder_typ", System.Int32.MinValue)
        _iStatus_typ = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iStatus_typ", System.Int32.MinValue)
        ' The five order dates fall back to the same date constant as the row loader, so an order
        ' built from a reader and one built from an equivalent DataRow agree on every absent date.
        _iEntry_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iEntry_dt", MxConstants.DATETIME_NULL)
        _iApply_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iApply_dt", MxConstants.DATETIME_NULL)
        _iRequired_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iRequired_dt", MxConstants.DATETIME_NULL)
        _iReceived_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iReceived_dt", MxConstants.DATETIME_NULL)
        _iDue_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "iDue_dt", MxConstants.DATETIME_NULL)
        ' Absent text falls back to Nothing here, matching the row loader but not the dictionary
        ' loader or Empty, which use String.Empty.
        _sTax_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sTax_cd", CType(Nothing, String))
        _iTerms_cd = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iTerms_cd", System.Int32.MinValue)
        _sPosting_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sPosting_cd", CType(Nothing, String))
        _sSalesrep_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sSalesrep_cd", CType(Nothing, String))
        _sDunn_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sDunn_cd", CType(Nothing, String))
        _sPrice_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sPrice_cd", CType(Nothing, String))
        _mTaxable_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mTaxable_amt", Decimal.MinValue)
        _mNonTaxable_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mNonTaxable_amt", Decimal.MinValue)
        _mTax_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mTax_amt", Decimal.MinValue)
        _mFreight_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mFreight_amt", Decimal.MinValue)
        _mTotal_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mTotal_amt", Decimal.MinValue)
        _mPaid_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mPaid_amt", Decimal.MinValue)
        _mDue_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mDue_amt", Decimal.MinValue)
        _mBlanket_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mBlanket_amt", Decimal.MinValue)
        _mShipped_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mShipped_amt", Decimal.MinValue)
        _mDiscount_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mDiscount_amt", Decimal.MinValue)
        _fTax_pc = DataHelper.TryGetValueFromReader(Of Double)(reader, "fTax_pc", Double.MinValue)
        _sCustomer_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomer_cd", CType(Nothing, String))
        _sCustomer_nm = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomer_nm", CType(Nothing, String))
        _sCustomerAttn = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomerAttn", CType(Nothing, String))
        _sCustomerAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomerAddress1", CType(Nothing, String))
        _sCustomerAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomerAddress2", CType(Nothing, String))
        _sCustomerAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "sCustomerAddress3", CType(Nothing, String))
        _sShipTo_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipTo_cd", CType(Nothing, String))
        _sShipToAttn = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipToAttn", CType(Nothing, String))
        _sShipTo_nm = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipTo_nm", CType(Nothing, String))
        _sShipToAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipToAddress1", CType(Nothing, String))
        _sShipToAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipToAddress2", CType(Nothing, String))
        _sShipToAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "sShipToAddress3", CType(Nothing, String))
        _sYourReference = DataHelper.TryGetValueFromReader(Of String)(reader, "sYourReference", CType(Nothing, String))
        _sComment = DataHelper.TryGetValueFromReader(Of String)(reader, "sComment", CType(Nothing, String))
        _sVia_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sVia_cd", CType(Nothing, String))
        _sFob_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sFob_cd", CType(Nothing, String))
        _sLocation_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sLocation_cd", CType(Nothing, String))
        _iToApprove_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iToApprove_num", System.Int32.MinValue)
        _iNextLine_id = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iNextLine_id", System.Int32.MinValue)
        _sReference = DataHelper.TryGetValueFromReader(Of String)(reader, "sReference", CType(Nothing, String))
        _sUserApproved = DataHelper.TryGetValueFromReader(Of String)(reader, "sUserApproved", CType(Nothing, String))
        _iRecurring_typ = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iRecurring_typ", System.Int32.MinValue)
        _iToRecur_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iToRecur_num", System.Int32.MinValue)
        _iToRecur_dt = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iToRecur_dt", System.Int32.MinValue)
        _iSplitComm_fl = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iSplitComm_fl", System.Int32.MinValue)
        _iPrinted_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iPrinted_num", System.Int32.MinValue)
        _iToBeInvoiced_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iToBeInvoiced_num", System.Int32.MinValue)
        _iInvoiced_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iInvoiced_num", System.Int32.MinValue)
        _iSource_typ = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iSource_typ", System.Int32.MinValue)
        _iSource_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iSource_num", System.Int32.MinValue)
        _dtPost_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "dtPost_dt", MxConstants.DATETIME_NULL)
        _dtLastUpdate_dt = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "dtLastUpdate_dt", MxConstants.DATETIME_NULL)
        ' The reader column is looked up as "EntityID", the same capitalised spelling as the
        ' DataRow column and the Items key.
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _sCommentForOrder = DataHelper.TryGetValueFromReader(Of String)(reader, "sCommentForOrder", CType(Nothing, String))
        _sStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "sStatus", CType(Nothing, String))
        _iShipmentOrder = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iShipmentOrder", System.Int32.MinValue)
        _sOrderNote = DataHelper.TryGetValueFromReader(Of String)(reader, "sOrderNote", CType(Nothing, String))
        _distributionAuthorised = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DistributionAuthorised", System.Int32.MinValue)
        _distributionAuthoriseDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
        _distributionAuthorisedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionAuthorisedBy", CType(Nothing, String))
        _distributionSupplyOrderCreated = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DistributionSupplyOrderCreated", System.Int32.MinValue)
        _distributionSupplyOrderCreateDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionSupplyOrderCreateDate", MxConstants.DATETIME_NULL)
        _distributionSupplyOrderAuthorisedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionSupplyOrderAuthorisedBy", CType(Nothing, String))
        _distributionPrintInvoice = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DistributionPrintInvoice", System.Int32.MinValue)
        _distributionPrintInvoiceDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionPrintInvoiceDate", MxConstants.DATETIME_NULL)
        _distributionPrintInvoiceBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionPrintInvoiceBy", CType(Nothing, String))
        _distributionPayment = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DistributionPayment", System.Int32.MinValue)
        _distributionPaymentDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DistributionPaymentDate", MxConstants.DATETIME_NULL)
        _distributionPaymentBy = DataHelper.TryGetValueFromReader(Of String)(reader, "DistributionPaymentBy", CType(Nothing, String))
        _sLastUpdate_id = DataHelper.TryGetValueFromReader(Of String)(reader, "sLastUpdate_id", CType(Nothing, String))
        _vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", CType(Nothing, String))
        _blanketOrderNo = DataHelper.TryGetValueFromReader(Of String)(reader, "BlanketOrderNo", CType(Nothing, String))
        ' Both Byte flags fall back to 0, the same as in the row loader, so an absent flag from a
        ' reader cannot be told apart from a stored 0.
        _overWriteTax = DataHelper.TryGetValueFromReader(Of Byte)(reader, "OverWriteTax", CType(Nothing, Byte))
        _freightTaxable = DataHelper.TryGetValueFromReader(Of Byte)(reader, "FreightTaxable", CType(Nothing, Byte))
        _mFreightTax_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "mFreightTax_amt", Decimal.MinValue)
        _orderClassID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "OrderClassID", System.Int32.MinValue)
        _daysToCover = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DaysToCover", System.Int32.MinValue)
        ' Both sort fields fall back to 0 here too, keeping the reader, row and dictionary loaders
        ' consistent with the fields' initializers.
        _customSortByField = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CustomSortByField", CType(0, Integer))
        _customerSortDirection = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CustomerSortDirection", CType(0, Integer))

        '>>Cust Portal
        _controlOrderTotal = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ControlOrderTotal", Decimal.MinValue)


        ' Close is reached only after every column has been read, and only when requested.
        ' With False, the caller keeps ownership of the reader and must close it.
        If closeAfterRead Then
            ' Close comes last so that no column is read from a closed reader. No Try or Finally
            ' surrounds the reads, so if any read above throws, this line is skipped and the
            ' reader stays open even when closeAfterRead is True.
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the order from name/value pairs using the same keys as Items. Unlike the row and
    ''' reader constructors, absent strings become String.Empty, not Nothing; numeric and date
    ''' fallbacks are the same. Items is a Dictionary(Of String, Object), which also implements
    ''' the non-generic IDictionary accepted here, and uses these same key strings.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Another order's Items dictionary can be passed here, since Items uses the same 88 key
        ' spellings this constructor asks for. System.Int64.MinValue is the same value as the
        ' Long.MinValue used by the row and reader loaders.
        _iTransaction_num = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "iTransaction_num", System.Int64.MinValue)
        _iTransaction_typ = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "iTransaction_typ", System.Int64.MinValue)
        _iQuote_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iQuote_num", System.Int32.MinValue)
        _iOrder_typ = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iOrder_typ", System.Int32.MinValue)
        _iStatus_typ = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iStatus_typ", System.Int32.MinValue)
        _iEntry_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "iEntry_dt", MxConstants.DATETIME_NULL)
        _iApply_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "iApply_dt", MxConstants.DATETIME_NULL)
        _iRequired_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "iRequired_dt", MxConstants.DATETIME_NULL)
        _iReceived_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "iReceived_dt", MxConstants.DATETIME_NULL)
        _iDue_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "iDue_dt", MxConstants.DATETIME_NULL)
        _sTax_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sTax_cd", String.Empty)
        _iTerms_cd = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iTerms_cd", System.Int32.MinValue)
        _sPosting_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sPosting_cd", String.Empty)
        _sSalesrep_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sSalesrep_cd", String.Empty)
        _sDunn_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sDunn_cd", String.Empty)
        _sPrice_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sPrice_cd", String.Empty)
        _mTaxable_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mTaxable_amt", Decimal.MinValue)
        _mNonTaxable_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mNonTaxable_amt", Decimal.MinValue)
        _mTax_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mTax_amt", Decimal.MinValue)
        _mFreight_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mFreight_amt", Decimal.MinValue)
        _mTotal_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mTotal_amt", Decimal.MinValue)
        _mPaid_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mPaid_amt", Decimal.MinValue)
        _mDue_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mDue_amt", Decimal.MinValue)
        _mBlanket_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mBlanket_amt", Decimal.MinValue)
        _mShipped_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mShipped_amt", Decimal.MinValue)
        _mDiscount_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mDiscount_amt", Decimal.MinValue)
        _fTax_pc = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fTax_pc", Double.MinValue)
        _sCustomer_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sCustomer_cd", String.Empty)
        _sCustomer_nm = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sCustomer_nm", String.Empty)
        _sCustomerAttn = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sCustomerAttn", String.Empty)
        _sCustomerAddress1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sCustomerAddress1", String.Empty)
        _sCustomerAddress2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sCustomerAddress2", String.Empty)
        _sCustomerAddress3 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sCustomerAddress3", String.Empty)
        _sShipTo_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sShipTo_cd", String.Empty)
        _sShipToAttn = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sShipToAttn", String.Empty)
        _sShipTo_nm = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sShipTo_nm", String.Empty)
        _sShipToAddress1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sShipToAddress1", String.Empty)
        _sShipToAddress2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sShipToAddress2", String.Empty)
        _sShipToAddress3 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sShipToAddress3", String.Empty)
        _sYourReference = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sYourReference", String.Empty)
        _sComment = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sComment", String.Empty)
        _sVia_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sVia_cd", String.Empty)
        _sFob_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sFob_cd", String.Empty)
        _sLocation_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sLocation_cd", String.Empty)
        _iToApprove_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iToApprove_num", System.Int32.MinValue)
        _iNextLine_id = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iNextLine_id", System.Int32.MinValue)
        _sReference = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sReference", String.Empty)
        _sUserApproved = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sUserApproved", String.Empty)
        _iRecurring_typ = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iRecurring_typ", System.Int32.MinValue)
        _iToRecur_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iToRecur_num", System.Int32.MinValue)
        _iToRecur_dt = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iToRecur_dt", System.Int32.MinValue)
        _iSplitComm_fl = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iSplitComm_fl", System.Int32.MinValue)
        _iPrinted_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iPrinted_num", System.Int32.MinValue)
        _iToBeInvoiced_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iToBeInvoiced_num", System.Int32.MinValue)
        _iInvoiced_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iInvoiced_num", System.Int32.MinValue)
        _iSource_typ = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iSource_typ", System.Int32.MinValue)
        _iSource_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iSource_num", System.Int32.MinValue)
        _dtPost_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "dtPost_dt", MxConstants.DATETIME_NULL)
        _dtLastUpdate_dt = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "dtLastUpdate_dt", MxConstants.DATETIME_NULL)
        ' Looked up as "EntityID" with Int64.MinValue as the fallback, the same number the other
        ' loaders use for this field.
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", System.Int64.MinValue)
        _sCommentForOrder = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sCommentForOrder", String.Empty)
        _sStatus = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sStatus", String.Empty)
        _iShipmentOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iShipmentOrder", System.Int32.MinValue)
        _sOrderNote = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sOrderNote", String.Empty)
        _distributionAuthorised = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DistributionAuthorised", System.Int32.MinValue)
        _distributionAuthoriseDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DistributionAuthoriseDate", MxConstants.DATETIME_NULL)
        _distributionAuthorisedBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DistributionAuthorisedBy", String.Empty)
        _distributionSupplyOrderCreated = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DistributionSupplyOrderCreated", System.Int32.MinValue)
        _distributionSupplyOrderCreateDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DistributionSupplyOrderCreateDate", MxConstants.DATETIME_NULL)
        _distributionSupplyOrderAuthorisedBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DistributionSupplyOrderAuthorisedBy", String.Empty)
        _distributionPrintInvoice = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DistributionPrintInvoice", System.Int32.MinValue)
        _distributionPrintInvoiceDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DistributionPrintInvoiceDate", MxConstants.DATETIME_NULL)
        _distributionPrintInvoiceBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DistributionPrintInvoiceBy", String.Empty)
        _distributionPayment = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DistributionPayment", System.Int32.MinValue)
        _distributionPaymentDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DistributionPaymentDate", MxConstants.DATETIME_NULL)
        _distributionPaymentBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DistributionPaymentBy", String.Empty)
        _sLastUpdate_id = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sLastUpdate_id", String.Empty)
        ' This line writes the fallback as Long.MinValue, while the Long keys above use
        ' System.Int64.MinValue. Both are -9223372036854775808, so the choice of spelling changes
        ' nothing.
        _vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        _blanketOrderNo = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BlanketOrderNo", String.Empty)
        ' Like the other loaders, the dictionary loader falls back to 0 for both Byte flags. The
        ' String.Empty rule that applies to text here has no counterpart for these fields.
        _overWriteTax = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "OverWriteTax", CType(Nothing, Byte))
        _freightTaxable = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "FreightTaxable", CType(Nothing, Byte))
        _mFreightTax_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "mFreightTax_amt", Decimal.MinValue)
        _orderClassID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "OrderClassID", System.Int32.MinValue)
        _daysToCover = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DaysToCover", System.Int32.MinValue)
        ' The bare 0 here and CType(0, Integer) on the next line are the same fallback.
        _customSortByField = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CustomSortByField", 0)
        _customerSortDirection = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CustomerSortDirection", CType(0, Integer))

        '>>Cust Portal
        _controlOrderTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ControlOrderTotal", Decimal.MinValue)
    End Sub

#End Region

#Region " Public Members "

    ''' <summary>
    ''' XmlSerializer cannot serialize a Dictionary, and every value in it is already written
    ''' out through its own property.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read only. Value-type fields are boxed into the dictionary, so it
            ' holds copies taken at this moment. Later field changes reach it only because
            ' each setter clears _items and forces a full rebuild; the dictionary is never
            ' patched in place.
            If _items Is Nothing Then
                ' A fresh dictionary is made each time the cache has been cleared. Because the
                ' class is marked Serializable, a formatter that walks instance fields also writes
                ' _items whenever it has been built, and writes Nothing when it has not.
                _items = New Dictionary(Of String, Object)
                ' Add throws ArgumentException on a repeated key, so a duplicated key in this
                ' list fails the first read of Items rather than overwriting an entry. The
                ' default comparer is case-sensitive, so lookups must use exactly these
                ' spellings; "entityid" would throw KeyNotFoundException.
                _items.Add("iTransaction_num", _iTransaction_num)
                ' The keys are added in field order. Dictionary enumeration order is not
                ' guaranteed by the type, so code that needs the field sequence should use
                ' PropertyInformation rather than enumerating Items.
                _items.Add("iTransaction_typ", _iTransaction_typ)
                _items.Add("iQuote_num", _iQuote_num)
                _items.Add("iOrder_typ", _iOrder_typ)
                _items.Add("iStatus_typ", _iStatus_typ)
                ' DateTime values are boxed into the dictionary. CType or DirectCast to DateTime
                ' recovers them, with the Kind that the field held when Items was built.
                _items.Add("iEntry_dt", _iEntry_dt)
                _items.Add("iApply_dt", _iApply_dt)
                _items.Add("iRequired_dt", _iRequired_dt)
                _items.Add("iReceived_dt", _iReceived_dt)
                _items.Add("iDue_dt", _iDue_dt)
                ' A string field that is Nothing still gets an entry, whose value is Nothing.
                ' ContainsKey("sTax_cd") is therefore True even when the field was never set, and
                ' code has to test the value, not the key.
                _items.Add("sTax_cd", _sTax_cd)
                _items.Add("iTerms_cd", _iTerms_cd)
                _items.Add("sPosting_cd", _sPosting_cd)
                _items.Add("sSalesrep_cd", _sSalesrep_cd)
                _items.Add("sDunn_cd", _sDunn_cd)
                _items.Add("sPrice_cd", _sPrice_cd)
                ' Decimal amounts are boxed as Decimal. DirectCast(Items("mTaxable_amt"), Decimal)
                ' works, but DirectCast to Double throws InvalidCastException, because unboxing
                ' needs the exact type; CDbl converts instead.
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
                ' The rate is boxed as Double, so code that unboxes it as Decimal with DirectCast
                ' fails in the same way.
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
                ' The key is "EntityID", not the field's spelling. Code that looks it up as
                ' "entityID" throws KeyNotFoundException under the default case-sensitive
                ' comparer.
                _items.Add("EntityID", _entityID)
                _items.Add("sCommentForOrder", _sCommentForOrder)
                _items.Add("sStatus", _sStatus)
                _items.Add("iShipmentOrder", _iShipmentOrder)
                _items.Add("sOrderNote", _sOrderNote)
                _items.Add("DistributionAuthorised", _distributionAuthorised)
                _items.Add("DistributionAuthoriseDate", _distributionAuthoriseDate)
                _items.Add("DistributionAuthorisedBy", _distributionAuthorisedBy)
                _items.Add("DistributionSupplyOrderCreated", _distributionSupplyOrderCreated)
                _items.Add("DistributionSupplyOrderCreateDate", _distributionSupplyOrderCreateDate)
                _items.Add("DistributionSupplyOrderAuthorisedBy", _distributionSupplyOrderAuthorisedBy)
                _items.Add("DistributionPrintInvoice", _distributionPrintInvoice)
                _items.Add("DistributionPrintInvoiceDate", _distributionPrintInvoiceDate)
                _items.Add("DistributionPrintInvoiceBy", _distributionPrintInvoiceBy)
                _items.Add("DistributionPayment", _distributionPayment)
                _items.Add("DistributionPaymentDate", _distributionPaymentDate)
                _items.Add("DistributionPaymentBy", _distributionPaymentBy)
                _items.Add("sLastUpdate_id", _sLastUpdate_id)
                _items.Add("VendorID", _vendorID)
                _items.Add("VendorName", _vendorName)
                _items.Add("BlanketOrderNo", _blanketOrderNo)
                ' Both flags are boxed as Byte. DirectCast(Items("OverWriteTax"), Integer) throws
                ' InvalidCastException, while CInt(Items("OverWriteTax")) converts the value
                ' correctly.
                _items.Add("OverWriteTax", _overWriteTax)
                _items.Add("FreightTaxable", _freightTaxable)
                _items.Add("mFreightTax_amt", _mFreightTax_amt)
                _items.Add("OrderClassID", _orderClassID)
                _items.Add("DaysToCover", _daysToCover)
                ' The sort fields are boxed as Integer, holding 0 unless a loader, the positional
                ' constructor or a setter supplied another value.
                _items.Add("CustomSortByField", _customSortByField)
                _items.Add("CustomerSortDirection", _customerSortDirection)

                '>>Cust Portal
                _items.Add("ControlOrderTotal", _controlOrderTotal)

            End If
            ' Returns the cached dictionary itself, not a copy. Entries a caller adds, removes
            ' or changes stay visible to every later read, until a property setter clears the
            ' cache and the next read rebuilds it from the fields.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared placeholder holding the "no value" marker in every field. The same instance is
    ''' returned on every call, so anything assigned to its properties is seen by every later
    ''' caller of Empty for the life of the process.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionSalesOrder
        Get
            ' Created on the first read; later reads return the existing object without
            ' touching its values.
            If TransactionSalesOrder._empty Is Nothing Then
                ' Starts from the parameterless constructor and then assigns through the
                ' properties, not the fields. So each assignment that changes a value raises
                ' OnPropertyChanged on this shared instance and clears its _items.
                TransactionSalesOrder._empty = New TransactionSalesOrder
                ' The With block evaluates _empty once and writes each value through the
                ' Overridable property setters. Each setter compares the marker with the default
                ' that New() left and raises a change only where the two differ.
                With TransactionSalesOrder._empty
                    ' These markers are the same fallbacks the loaders use. So a field of a
                    ' loaded order whose column was absent equals the same field of Empty. For
                    ' strings this holds only for dictionary loading, since row and reader
                    ' loading give Nothing.
                    .iTransaction_num = System.Int64.MinValue
                    ' Int64.MinValue replaces the 0 left by New(), so this assignment and the one
                    ' on the next line each raise a change and clear the cache.
                    .iTransaction_typ = System.Int64.MinValue
                    .iQuote_num = System.Int32.MinValue
                    .iOrder_typ = System.Int32.MinValue
                    .iStatus_typ = System.Int32.MinValue
                    ' Each date moves from DateTime.MinValue, which New() left, to the date
                    ' constant. The setter raises a change only if that constant differs from
                    ' DateTime.MinValue.
                    .iEntry_dt = MxConstants.DATETIME_NULL
                    .iApply_dt = MxConstants.DATETIME_NULL
                    .iRequired_dt = MxConstants.DATETIME_NULL
                    .iReceived_dt = MxConstants.DATETIME_NULL
                    .iDue_dt = MxConstants.DATETIME_NULL
                    ' The string setters treat String.Empty replacing Nothing as a change, so
                    ' every text assignment in this block raises a notification and leaves
                    ' _empty's text fields at "" rather than Nothing.
                    .sTax_cd = String.Empty
                    .iTerms_cd = System.Int32.MinValue
                    .sPosting_cd = String.Empty
                    .sSalesrep_cd = String.Empty
                    .sDunn_cd = String.Empty
                    .sPrice_cd = String.Empty
                    ' Each Decimal.MinValue replaces the 0 from New() and raises a change. Empty's
                    ' amounts therefore differ from those of a freshly constructed order.
                    .mTaxable_amt = Decimal.MinValue
                    .mNonTaxable_amt = Decimal.MinValue
                    .mTax_amt = Decimal.MinValue
                    .mFreight_amt = Decimal.MinValue
                    .mTotal_amt = Decimal.MinValue
                    .mPaid_amt = Decimal.MinValue
                    .mDue_amt = Decimal.MinValue
                    .mBlanket_amt = Decimal.MinValue
                    .mShipped_amt = Decimal.MinValue
                    .mDiscount_amt = Decimal.MinValue
                    ' Double.MinValue replaces 0.0, so this assignment raises a change like the
                    ' amounts above.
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
                    .iToApprove_num = System.Int32.MinValue
                    .iNextLine_id = System.Int32.MinValue
                    .sReference = String.Empty
                    .sUserApproved = String.Empty
                    .iRecurring_typ = System.Int32.MinValue
                    .iToRecur_num = System.Int32.MinValue
                    .iToRecur_dt = System.Int32.MinValue
                    .iSplitComm_fl = System.Int32.MinValue
                    .iPrinted_num = System.Int32.MinValue
                    .iToBeInvoiced_num = System.Int32.MinValue
                    .iInvoiced_num = System.Int32.MinValue
                    .iSource_typ = System.Int32.MinValue
                    .iSource_num = System.Int32.MinValue
                    .dtPost_dt = MxConstants.DATETIME_NULL
                    .dtLastUpdate_dt = MxConstants.DATETIME_NULL
                    ' Assigned through the EntityID property, the same spelling as the column and
                    ' the key, with Int64.MinValue as the marker.
                    .EntityID = System.Int64.MinValue
                    .sCommentForOrder = String.Empty
                    .sStatus = String.Empty
                    .iShipmentOrder = System.Int32.MinValue
                    .sOrderNote = String.Empty
                    .DistributionAuthorised = System.Int32.MinValue
                    .DistributionAuthoriseDate = MxConstants.DATETIME_NULL
                    .DistributionAuthorisedBy = String.Empty
                    .DistributionSupplyOrderCreated = System.Int32.MinValue
                    .DistributionSupplyOrderCreateDate = MxConstants.DATETIME_NULL
                    .DistributionSupplyOrderAuthorisedBy = String.Empty
                    .DistributionPrintInvoice = System.Int32.MinValue
                    .DistributionPrintInvoiceDate = MxConstants.DATETIME_NULL
                    .DistributionPrintInvoiceBy = String.Empty
                    .DistributionPayment = System.Int32.MinValue
                    .DistributionPaymentDate = MxConstants.DATETIME_NULL
                    .DistributionPaymentBy = String.Empty
                    .sLastUpdate_id = String.Empty
                    ' System.Int64.MinValue here equals the Long.MinValue fallback of all three
                    ' loaders, so a loaded order missing VendorID matches Empty on this field.
                    .VendorID = System.Int64.MinValue
                    .VendorName = String.Empty
                    .BlanketOrderNo = String.Empty
                    ' CType(Nothing, Byte) is 0, the value the fields already hold, so these
                    ' two assignments change nothing and raise no notification.
                    .OverWriteTax = CType(Nothing, Byte)
                    .FreightTaxable = CType(Nothing, Byte)
                    .mFreightTax_amt = Decimal.MinValue
                    .OrderClassID = System.Int32.MinValue
                    .DaysToCover = System.Int32.MinValue
                    ' The initializer already holds 0, so this and the next assignment are
                    ' no-ops as far as change notification goes. ControlOrderTotal below moves
                    ' from 0 to Decimal.MinValue and does raise one.
                    .CustomSortByField = CType(0, Integer)
                    .CustomerSortDirection = CType(0, Integer)
                    .ControlOrderTotal = Decimal.MinValue

                End With
            End If
            ' The shared instance is returned as is. A test with Is against Empty is True only for
            ' this object, not for a loaded order that merely holds the same marker values, which
            ' needs a field-by-field comparison.
            Return TransactionSalesOrder._empty
        End Get
    End Property

    ''' <summary>
    ''' Returns PropertyInfo objects in the same order as the fields, the constructors and
    ''' Items. A new collection is filled by reflection on every call; nothing is cached.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' The collection is filled in the order of the Add calls below, the same order as the
        ' fields, the positional parameters and the Items keys. Code that pairs this list with
        ' constructor arguments by position depends on that order.
        Dim propertyinfos As New PropertyInfoCollection
        ' Reflection runs on this class, not on the runtime type of any instance. A subclass
        ' calling this gets only the properties listed here, not any it adds.
        With GetType(TransactionSalesOrder)
            ' GetProperty with only a name matches public properties case-sensitively and
            ' returns Nothing when none matches. A misspelled name here therefore adds Nothing
            ' to the collection instead of failing at this point.
            propertyinfos.Add(.GetProperty("iTransaction_num"))
            propertyinfos.Add(.GetProperty("iTransaction_typ"))
            propertyinfos.Add(.GetProperty("iQuote_num"))
            propertyinfos.Add(.GetProperty("iOrder_typ"))
            propertyinfos.Add(.GetProperty("iStatus_typ"))
            propertyinfos.Add(.GetProperty("iEntry_dt"))
            propertyinfos.Add(.GetProperty("iApply_dt"))
            propertyinfos.Add(.GetProperty("iRequired_dt"))
            propertyinfos.Add(.GetProperty("iReceived_dt"))
            propertyinfos.Add(.GetProperty("iDue_dt"))
            propertyinfos.Add(.GetProperty("sTax_cd"))
            propertyinfos.Add(.GetProperty("iTerms_cd"))
            propertyinfos.Add(.GetProperty("sPosting_cd"))
            propertyinfos.Add(.GetProperty("sSalesrep_cd"))
            propertyinfos.Add(.GetProperty("sDunn_cd"))
            propertyinfos.Add(.GetProperty("sPrice_cd"))
            propertyinfos.Add(.GetProperty("mTaxable_amt"))
            propertyinfos.Add(.GetProperty("mNonTaxable_amt"))
            propertyinfos.Add(.GetProperty("mTax_amt"))
            propertyinfos.Add(.GetProperty("mFreight_amt"))
            propertyinfos.Add(.GetProperty("mTotal_amt"))
            propertyinfos.Add(.GetProperty("mPaid_amt"))
            propertyinfos.Add(.GetProperty("mDue_amt"))
            propertyinfos.Add(.GetProperty("mBlanket_amt"))
            propertyinfos.Add(.GetProperty("mShipped_amt"))
            propertyinfos.Add(.GetProperty("mDiscount_amt"))
            propertyinfos.Add(.GetProperty("fTax_pc"))
            propertyinfos.Add(.GetProperty("sCustomer_cd"))
            propertyinfos.Add(.GetProperty("sCustomer_nm"))
            propertyinfos.Add(.GetProperty("sCustomerAttn"))
            propertyinfos.Add(.GetProperty("sCustomerAddress1"))
            propertyinfos.Add(.GetProperty("sCustomerAddress2"))
            propertyinfos.Add(.GetProperty("sCustomerAddress3"))
            propertyinfos.Add(.GetProperty("sShipTo_cd"))
            propertyinfos.Add(.GetProperty("sShipToAttn"))
            propertyinfos.Add(.GetProperty("sShipTo_nm"))
            propertyinfos.Add(.GetProperty("sShipToAddress1"))
            propertyinfos.Add(.GetProperty("sShipToAddress2"))
            propertyinfos.Add(.GetProperty("sShipToAddress3"))
            propertyinfos.Add(.GetProperty("sYourReference"))
            propertyinfos.Add(.GetProperty("sComment"))
            propertyinfos.Add(.GetProperty("sVia_cd"))
            propertyinfos.Add(.GetProperty("sFob_cd"))
            propertyinfos.Add(.GetProperty("sLocation_cd"))
            propertyinfos.Add(.GetProperty("iToApprove_num"))
            propertyinfos.Add(.GetProperty("iNextLine_id"))
            propertyinfos.Add(.GetProperty("sReference"))
            propertyinfos.Add(.GetProperty("sUserApproved"))
            propertyinfos.Add(.GetProperty("iRecurring_typ"))
            propertyinfos.Add(.GetProperty("iToRecur_num"))
            propertyinfos.Add(.GetProperty("iToRecur_dt"))
            propertyinfos.Add(.GetProperty("iSplitComm_fl"))
            propertyinfos.Add(.GetProperty("iPrinted_num"))
            propertyinfos.Add(.GetProperty("iToBeInvoiced_num"))
            propertyinfos.Add(.GetProperty("iInvoiced_num"))
            propertyinfos.Add(.GetProperty("iSource_typ"))
            propertyinfos.Add(.GetProperty("iSource_num"))
            propertyinfos.Add(.GetProperty("dtPost_dt"))
            propertyinfos.Add(.GetProperty("dtLastUpdate_dt"))
            ' Looked up as "EntityID". A lookup under the field's lower-case spelling would return
            ' Nothing, and that Nothing would be added to the collection.
            propertyinfos.Add(.GetProperty("EntityID"))
            propertyinfos.Add(.GetProperty("sCommentForOrder"))
            propertyinfos.Add(.GetProperty("sStatus"))
            propertyinfos.Add(.GetProperty("iShipmentOrder"))
            propertyinfos.Add(.GetProperty("sOrderNote"))
            propertyinfos.Add(.GetProperty("DistributionAuthorised"))
            propertyinfos.Add(.GetProperty("DistributionAuthoriseDate"))
            propertyinfos.Add(.GetProperty("DistributionAuthorisedBy"))
            propertyinfos.Add(.GetProperty("DistributionSupplyOrderCreated"))
            propertyinfos.Add(.GetProperty("DistributionSupplyOrderCreateDate"))
            propertyinfos.Add(.GetProperty("DistributionSupplyOrderAuthorisedBy"))
            propertyinfos.Add(.GetProperty("DistributionPrintInvoice"))
            propertyinfos.Add(.GetProperty("DistributionPrintInvoiceDate"))
            propertyinfos.Add(.GetProperty("DistributionPrintInvoiceBy"))
            propertyinfos.Add(.GetProperty("DistributionPayment"))
            propertyinfos.Add(.GetProperty("DistributionPaymentDate"))
            propertyinfos.Add(.GetProperty("DistributionPaymentBy"))
            propertyinfos.Add(.GetProperty("sLastUpdate_id"))
            propertyinfos.Add(.GetProperty("VendorID"))
            propertyinfos.Add(.GetProperty("VendorName"))
            propertyinfos.Add(.GetProperty("BlanketOrderNo"))
            ' The two Byte properties are listed like the others. Code that sets values through
            ' these PropertyInfo objects has to pass a Byte, because PropertyInfo.SetValue does
            ' not convert an Integer to a Byte.
            propertyinfos.Add(.GetProperty("OverWriteTax"))
            propertyinfos.Add(.GetProperty("FreightTaxable"))
            propertyinfos.Add(.GetProperty("mFreightTax_amt"))
            propertyinfos.Add(.GetProperty("OrderClassID"))
            propertyinfos.Add(.GetProperty("DaysToCover"))
            propertyinfos.Add(.GetProperty("CustomSortByField"))
            propertyinfos.Add(.GetProperty("CustomerSortDirection"))

            '>>Cust Portal
            propertyinfos.Add(.GetProperty("ControlOrderTotal"))

        End With
        ' A new collection is returned on each call. A caller can add to or remove from it without
        ' affecting what later calls return.
        Return propertyinfos
    End Function

    ''' <summary>
    ''' The reader constructor reads columns under the same names as these properties, so the
    ''' reader view reuses the full list unchanged.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Each call builds a new collection through PropertyInformation. The reader view and the
        ' full view are equal in content but never the same object.
        Return PropertyInformation()
    End Function

#End Region

#Region "Properties"


    ''' <summary>
    ''' Every value-type property follows this pattern: the setter compares with Equals and does
    ''' nothing when the value is unchanged, so assigning the same value neither raises
    ''' OnPropertyChanged nor discards the Items cache. _items is private, so an override of any
    ''' setter must call the base setter or the cache is never cleared for that property.
    ''' </summary>
    Public Overridable Property iTransaction_num() As Long
        Get
            ' XmlSerializer writes and reads each public read/write property, such as this one,
            ' and calls the parameterless constructor when deserializing. It then assigns values
            ' through these setters, so each element whose value differs from the type default
            ' raises a change during deserialization.
            Return _iTransaction_num
        End Get
        Set(ByVal Value As Long)
            ' Long.Equals(Long) compares the two values directly. Any difference, including moving
            ' from Int64.MinValue to 0, counts as a change.
            If Not _iTransaction_num.Equals(Value) Then
                _iTransaction_num = Value
                ' _items is cleared on the next line, before OnPropertyChanged runs, so a
                ' handler that reads Items during the event gets the new value.
                _items = Nothing
                ' The name passed is a string literal. If the property is renamed but this literal
                ' is not, the code still compiles and keeps reporting the old name.
                OnPropertyChanged("iTransaction_num")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Long, like iTransaction_num. Empty holds Int64.MinValue here, and no check in the setter
    ''' stops a caller from assigning that marker or any negative number.
    ''' </summary>
    Public Overridable Property iTransaction_typ() As Long
        Get
            Return _iTransaction_typ
        End Get
        Set(ByVal Value As Long)
            If Not _iTransaction_typ.Equals(Value) Then
                _iTransaction_typ = Value
                _items = Nothing
                OnPropertyChanged("iTransaction_typ")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any Integer, including Int32.MinValue. Assigning that marker makes the
    ''' order look to marker checks as if the quote number had never been supplied.
    ''' </summary>
    Public Overridable Property iQuote_num() As Integer
        Get
            Return _iQuote_num
        End Get
        Set(ByVal Value As Integer)
            If Not _iQuote_num.Equals(Value) Then
                _iQuote_num = Value
                _items = Nothing
                OnPropertyChanged("iQuote_num")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is stored without validation. The class defines no list of allowed values for
    ''' this or any other _typ property.
    ''' </summary>
    Public Overridable Property iOrder_typ() As Integer
        Get
            Return _iOrder_typ
        End Get
        Set(ByVal Value As Integer)
            If Not _iOrder_typ.Equals(Value) Then
                _iOrder_typ = Value
                _items = Nothing
                OnPropertyChanged("iOrder_typ")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This Integer property and the String property sStatus are stored independently. Neither
    ''' setter updates the other, so the two can disagree.
    ''' </summary>
    Public Overridable Property iStatus_typ() As Integer
        Get
            Return _iStatus_typ
        End Get
        Set(ByVal Value As Integer)
            If Not _iStatus_typ.Equals(Value) Then
                _iStatus_typ = Value
                _items = Nothing
                OnPropertyChanged("iStatus_typ")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This date is also read by Title, which has no setter and raises no notification of its own.
    ''' A listener that shows Title has to refresh it when this property or iTransaction_num
    ''' changes.
    ''' </summary>
    Public Overridable Property iEntry_dt() As DateTime
        Get
            Return _iEntry_dt
        End Get
        Set(ByVal Value As DateTime)
            ' DateTime.Equals compares ticks only, not Kind. Assigning a value with the same
            ' ticks but a different Kind, such as a Utc value over an equal Local one, is
            ' therefore ignored: the field keeps its old Kind and no change is raised. The
            ' same holds for every DateTime property below.
            If Not _iEntry_dt.Equals(Value) Then
                _iEntry_dt = Value
                _items = Nothing
                OnPropertyChanged("iEntry_dt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DateTime compared on ticks only, like every date setter here. Assigning the date constant
    ''' over a real date counts as a change and clears the cache.
    ''' </summary>
    Public Overridable Property iApply_dt() As DateTime
        Get
            Return _iApply_dt
        End Get
        Set(ByVal Value As DateTime)
            If Not _iApply_dt.Equals(Value) Then
                _iApply_dt = Value
                _items = Nothing
                OnPropertyChanged("iApply_dt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No ordering is enforced between this date and the entry, apply, received or due dates. Any
    ''' value, including one earlier than iEntry_dt, is stored.
    ''' </summary>
    Public Overridable Property iRequired_dt() As DateTime
        Get
            Return _iRequired_dt
        End Get
        Set(ByVal Value As DateTime)
            If Not _iRequired_dt.Equals(Value) Then
                _iRequired_dt = Value
                _items = Nothing
                OnPropertyChanged("iRequired_dt")
            End If
        End Set
    End Property

    Public Overridable Property iReceived_dt() As DateTime
        Get
            Return _iReceived_dt
        End Get
        Set(ByVal Value As DateTime)
            If Not _iReceived_dt.Equals(Value) Then
                _iReceived_dt = Value
                _items = Nothing
                OnPropertyChanged("iReceived_dt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The due date is not derived from iEntry_dt and iTerms_cd. Changing either of those leaves
    ''' this date unchanged.
    ''' </summary>
    Public Overridable Property iDue_dt() As DateTime
        Get
            Return _iDue_dt
        End Get
        Set(ByVal Value As DateTime)
            If Not _iDue_dt.Equals(Value) Then
                _iDue_dt = Value
                _items = Nothing
                OnPropertyChanged("iDue_dt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' String properties can hold Nothing, String.Empty or text, and the setter treats all
    ''' three as distinct values.
    ''' </summary>
    Public Overridable Property sTax_cd() As String
        Get
            Return _sTax_cd
        End Get
        Set(ByVal Value As String)
            ' The three clauses cover Nothing to text, text to different text, and text to
            ' Nothing. If the field is Nothing and Value is not, OrElse stops at the first
            ' clause, so the middle clause calls Equals on the field only when the field is
            ' known not to be Nothing. String.Equals is ordinal and case-sensitive, so "abc"
            ' replacing "ABC" counts as a change, and so does String.Empty replacing Nothing.
            ' Every string property below uses this same condition.
            If (_sTax_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sTax_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sTax_cd IsNot Nothing) Then
                _sTax_cd = Value
                _items = Nothing
                OnPropertyChanged("sTax_cd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer, with Int32.MinValue as the absent marker, although the other properties whose
    ''' names end in _cd are strings. XmlSerializer writes it as a number.
    ''' </summary>
    Public Overridable Property iTerms_cd() As Integer
        Get
            Return _iTerms_cd
        End Get
        Set(ByVal Value As Integer)
            If Not _iTerms_cd.Equals(Value) Then
                _iTerms_cd = Value
                _items = Nothing
                OnPropertyChanged("iTerms_cd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text is stored exactly as given, with no trimming or case folding. Assigning "ABC " over
    ''' "ABC" counts as a change because of the trailing space.
    ''' </summary>
    Public Overridable Property sPosting_cd() As String
        Get
            Return _sPosting_cd
        End Get
        Set(ByVal Value As String)
            If (_sPosting_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sPosting_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sPosting_cd IsNot Nothing) Then
                _sPosting_cd = Value
                _items = Nothing
                OnPropertyChanged("sPosting_cd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any string, Nothing or "" is accepted. The class checks neither length nor format on any
    ''' text property.
    ''' </summary>
    Public Overridable Property sSalesrep_cd() As String
        Get
            Return _sSalesrep_cd
        End Get
        Set(ByVal Value As String)
            If (_sSalesrep_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sSalesrep_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sSalesrep_cd IsNot Nothing) Then
                _sSalesrep_cd = Value
                _items = Nothing
                OnPropertyChanged("sSalesrep_cd")
            End If
        End Set
    End Property

    Public Overridable Property sDunn_cd() As String
        Get
            Return _sDunn_cd
        End Get
        Set(ByVal Value As String)
            If (_sDunn_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sDunn_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sDunn_cd IsNot Nothing) Then
                _sDunn_cd = Value
                _items = Nothing
                OnPropertyChanged("sDunn_cd")
            End If
        End Set
    End Property

    Public Overridable Property sPrice_cd() As String
        Get
            Return _sPrice_cd
        End Get
        Set(ByVal Value As String)
            If (_sPrice_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sPrice_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sPrice_cd IsNot Nothing) Then
                _sPrice_cd = Value
                _items = Nothing
                OnPropertyChanged("sPrice_cd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An amount holds 0 after a parameterless construction but Decimal.MinValue when loaded
    ''' without its column or read from Empty.
    ''' </summary>
    Public Overridable Property mTaxable_amt() As Decimal
        Get
            Return _mTaxable_amt
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal.Equals compares numeric value, not scale. Assigning 10.50 over 10.5 is
            ' ignored, and the field keeps one decimal place, so ToString still gives "10.5".
            ' Every Decimal property below behaves the same way.
            If Not _mTaxable_amt.Equals(Value) Then
                ' The new value is stored with its own scale, so assigning 10.500 over 10.4 keeps
                ' three decimal places, and ToString gives "10.500".
                _mTaxable_amt = Value
                _items = Nothing
                OnPropertyChanged("mTaxable_amt")
            End If
        End Set
    End Property

    Public Overridable Property mNonTaxable_amt() As Decimal
        Get
            Return _mNonTaxable_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mNonTaxable_amt.Equals(Value) Then
                _mNonTaxable_amt = Value
                _items = Nothing
                OnPropertyChanged("mNonTaxable_amt")
            End If
        End Set
    End Property

    Public Overridable Property mTax_amt() As Decimal
        Get
            Return _mTax_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mTax_amt.Equals(Value) Then
                _mTax_amt = Value
                _items = Nothing
                OnPropertyChanged("mTax_amt")
            End If
        End Set
    End Property

    Public Overridable Property mFreight_amt() As Decimal
        Get
            Return _mFreight_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mFreight_amt.Equals(Value) Then
                _mFreight_amt = Value
                _items = Nothing
                OnPropertyChanged("mFreight_amt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The total is stored as given and never recomputed from the taxable, non-taxable, tax,
    ''' freight or discount amounts. Each of those can change without any change being raised for
    ''' mTotal_amt.
    ''' </summary>
    Public Overridable Property mTotal_amt() As Decimal
        Get
            Return _mTotal_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mTotal_amt.Equals(Value) Then
                _mTotal_amt = Value
                _items = Nothing
                OnPropertyChanged("mTotal_amt")
            End If
        End Set
    End Property

    Public Overridable Property mPaid_amt() As Decimal
        Get
            Return _mPaid_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mPaid_amt.Equals(Value) Then
                _mPaid_amt = Value
                _items = Nothing
                OnPropertyChanged("mPaid_amt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With Decimal.MinValue in both fields, computing mTotal_amt - mPaid_amt gives 0, which looks
    ''' like a real value. When both are absent, the marker checks have to run before the
    ''' subtraction.
    ''' </summary>
    Public Overridable Property mDue_amt() As Decimal
        Get
            Return _mDue_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mDue_amt.Equals(Value) Then
                _mDue_amt = Value
                _items = Nothing
                OnPropertyChanged("mDue_amt")
            End If
        End Set
    End Property

    Public Overridable Property mBlanket_amt() As Decimal
        Get
            Return _mBlanket_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mBlanket_amt.Equals(Value) Then
                _mBlanket_amt = Value
                _items = Nothing
                OnPropertyChanged("mBlanket_amt")
            End If
        End Set
    End Property

    Public Overridable Property mShipped_amt() As Decimal
        Get
            Return _mShipped_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mShipped_amt.Equals(Value) Then
                _mShipped_amt = Value
                _items = Nothing
                OnPropertyChanged("mShipped_amt")
            End If
        End Set
    End Property

    Public Overridable Property mDiscount_amt() As Decimal
        Get
            Return _mDiscount_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mDiscount_amt.Equals(Value) Then
                _mDiscount_amt = Value
                _items = Nothing
                OnPropertyChanged("mDiscount_amt")
            End If
        End Set
    End Property

    Public Overridable Property fTax_pc() As Double
        Get
            Return _fTax_pc
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises only
            ' once. It also treats 0.0 and -0.0 as equal, so switching between them is ignored
            ' and the old sign is kept.
            If Not _fTax_pc.Equals(Value) Then
                _fTax_pc = Value
                _items = Nothing
                OnPropertyChanged("fTax_pc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing and "" are different values under the setter rule. Assigning String.Empty over the
    ''' Nothing left by the row loader raises a change even though both look blank.
    ''' </summary>
    Public Overridable Property sCustomer_cd() As String
        Get
            Return _sCustomer_cd
        End Get
        Set(ByVal Value As String)
            If (_sCustomer_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sCustomer_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sCustomer_cd IsNot Nothing) Then
                _sCustomer_cd = Value
                _items = Nothing
                OnPropertyChanged("sCustomer_cd")
            End If
        End Set
    End Property

    Public Overridable Property sCustomer_nm() As String
        Get
            Return _sCustomer_nm
        End Get
        Set(ByVal Value As String)
            ' The value is stored as given. A single space over "" counts as a change and is kept
            ' as a space, because nothing trims it.
            If (_sCustomer_nm Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sCustomer_nm.Equals(Value)) OrElse (Value Is Nothing AndAlso _sCustomer_nm IsNot Nothing) Then
                _sCustomer_nm = Value
                _items = Nothing
                OnPropertyChanged("sCustomer_nm")
            End If
        End Set
    End Property

    Public Overridable Property sCustomerAttn() As String
        Get
            Return _sCustomerAttn
        End Get
        Set(ByVal Value As String)
            If (_sCustomerAttn Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sCustomerAttn.Equals(Value)) OrElse (Value Is Nothing AndAlso _sCustomerAttn IsNot Nothing) Then
                _sCustomerAttn = Value
                _items = Nothing
                OnPropertyChanged("sCustomerAttn")
            End If
        End Set
    End Property

    Public Overridable Property sCustomerAddress1() As String
        Get
            Return _sCustomerAddress1
        End Get
        Set(ByVal Value As String)
            ' The three address lines are separate properties with no combined view. Clearing one
            ' line does not shift the others up.
            If (_sCustomerAddress1 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sCustomerAddress1.Equals(Value)) OrElse (Value Is Nothing AndAlso _sCustomerAddress1 IsNot Nothing) Then
                _sCustomerAddress1 = Value
                _items = Nothing
                OnPropertyChanged("sCustomerAddress1")
            End If
        End Set
    End Property

    Public Overridable Property sCustomerAddress2() As String
        Get
            Return _sCustomerAddress2
        End Get
        Set(ByVal Value As String)
            If (_sCustomerAddress2 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sCustomerAddress2.Equals(Value)) OrElse (Value Is Nothing AndAlso _sCustomerAddress2 IsNot Nothing) Then
                _sCustomerAddress2 = Value
                _items = Nothing
                OnPropertyChanged("sCustomerAddress2")
            End If
        End Set
    End Property

    Public Overridable Property sCustomerAddress3() As String
        Get
            Return _sCustomerAddress3
        End Get
        Set(ByVal Value As String)
            If (_sCustomerAddress3 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sCustomerAddress3.Equals(Value)) OrElse (Value Is Nothing AndAlso _sCustomerAddress3 IsNot Nothing) Then
                _sCustomerAddress3 = Value
                _items = Nothing
                OnPropertyChanged("sCustomerAddress3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting a ship-to property never copies from or into the customer properties. The two blocks
    ''' stay independent after loading too.
    ''' </summary>
    Public Overridable Property sShipTo_cd() As String
        Get
            Return _sShipTo_cd
        End Get
        Set(ByVal Value As String)
            If (_sShipTo_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sShipTo_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sShipTo_cd IsNot Nothing) Then
                _sShipTo_cd = Value
                _items = Nothing
                OnPropertyChanged("sShipTo_cd")
            End If
        End Set
    End Property

    Public Overridable Property sShipToAttn() As String
        Get
            Return _sShipToAttn
        End Get
        Set(ByVal Value As String)
            If (_sShipToAttn Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sShipToAttn.Equals(Value)) OrElse (Value Is Nothing AndAlso _sShipToAttn IsNot Nothing) Then
                _sShipToAttn = Value
                _items = Nothing
                OnPropertyChanged("sShipToAttn")
            End If
        End Set
    End Property

    Public Overridable Property sShipTo_nm() As String
        Get
            Return _sShipTo_nm
        End Get
        Set(ByVal Value As String)
            If (_sShipTo_nm Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sShipTo_nm.Equals(Value)) OrElse (Value Is Nothing AndAlso _sShipTo_nm IsNot Nothing) Then
                _sShipTo_nm = Value
                _items = Nothing
                OnPropertyChanged("sShipTo_nm")
            End If
        End Set
    End Property

    Public Overridable Property sShipToAddress1() As String
        Get
            Return _sShipToAddress1
        End Get
        Set(ByVal Value As String)
            If (_sShipToAddress1 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sShipToAddress1.Equals(Value)) OrElse (Value Is Nothing AndAlso _sShipToAddress1 IsNot Nothing) Then
                _sShipToAddress1 = Value
                _items = Nothing
                OnPropertyChanged("sShipToAddress1")
            End If
        End Set
    End Property

    Public Overridable Property sShipToAddress2() As String
        Get
            Return _sShipToAddress2
        End Get
        Set(ByVal Value As String)
            If (_sShipToAddress2 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sShipToAddress2.Equals(Value)) OrElse (Value Is Nothing AndAlso _sShipToAddress2 IsNot Nothing) Then
                _sShipToAddress2 = Value
                _items = Nothing
                OnPropertyChanged("sShipToAddress2")
            End If
        End Set
    End Property

    Public Overridable Property sShipToAddress3() As String
        Get
            Return _sShipToAddress3
        End Get
        Set(ByVal Value As String)
            If (_sShipToAddress3 Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sShipToAddress3.Equals(Value)) OrElse (Value Is Nothing AndAlso _sShipToAddress3 IsNot Nothing) Then
                _sShipToAddress3 = Value
                _items = Nothing
                OnPropertyChanged("sShipToAddress3")
            End If
        End Set
    End Property

    ''' <summary>
    ''' sYourReference and sReference are separate properties with separate keys. Assigning one
    ''' leaves the other as it was.
    ''' </summary>
    Public Overridable Property sYourReference() As String
        Get
            Return _sYourReference
        End Get
        Set(ByVal Value As String)
            If (_sYourReference Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sYourReference.Equals(Value)) OrElse (Value Is Nothing AndAlso _sYourReference IsNot Nothing) Then
                _sYourReference = Value
                _items = Nothing
                OnPropertyChanged("sYourReference")
            End If
        End Set
    End Property

    ''' <summary>
    ''' sComment, sCommentForOrder and sOrderNote are three independent text properties. Each raises
    ''' its own change name and keeps its own value.
    ''' </summary>
    Public Overridable Property sComment() As String
        Get
            Return _sComment
        End Get
        Set(ByVal Value As String)
            If (_sComment Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sComment.Equals(Value)) OrElse (Value Is Nothing AndAlso _sComment IsNot Nothing) Then
                _sComment = Value
                _items = Nothing
                OnPropertyChanged("sComment")
            End If
        End Set
    End Property

    Public Overridable Property sVia_cd() As String
        Get
            Return _sVia_cd
        End Get
        Set(ByVal Value As String)
            If (_sVia_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sVia_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sVia_cd IsNot Nothing) Then
                _sVia_cd = Value
                _items = Nothing
                OnPropertyChanged("sVia_cd")
            End If
        End Set
    End Property

    Public Overridable Property sFob_cd() As String
        Get
            Return _sFob_cd
        End Get
        Set(ByVal Value As String)
            If (_sFob_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sFob_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sFob_cd IsNot Nothing) Then
                _sFob_cd = Value
                _items = Nothing
                OnPropertyChanged("sFob_cd")
            End If
        End Set
    End Property

    Public Overridable Property sLocation_cd() As String
        Get
            Return _sLocation_cd
        End Get
        Set(ByVal Value As String)
            If (_sLocation_cd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sLocation_cd.Equals(Value)) OrElse (Value Is Nothing AndAlso _sLocation_cd IsNot Nothing) Then
                _sLocation_cd = Value
                _items = Nothing
                OnPropertyChanged("sLocation_cd")
            End If
        End Set
    End Property

    Public Overridable Property iToApprove_num() As Integer
        Get
            Return _iToApprove_num
        End Get
        Set(ByVal Value As Integer)
            If Not _iToApprove_num.Equals(Value) Then
                _iToApprove_num = Value
                _items = Nothing
                OnPropertyChanged("iToApprove_num")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No code in this class increments this value. It changes only when assigned, so anything that
    ''' allocates line ids has to write the new value back through this setter.
    ''' </summary>
    Public Overridable Property iNextLine_id() As Integer
        Get
            Return _iNextLine_id
        End Get
        Set(ByVal Value As Integer)
            If Not _iNextLine_id.Equals(Value) Then
                _iNextLine_id = Value
                _items = Nothing
                OnPropertyChanged("iNextLine_id")
            End If
        End Set
    End Property

    Public Overridable Property sReference() As String
        Get
            Return _sReference
        End Get
        Set(ByVal Value As String)
            If (_sReference Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sReference.Equals(Value)) OrElse (Value Is Nothing AndAlso _sReference IsNot Nothing) Then
                _sReference = Value
                _items = Nothing
                OnPropertyChanged("sReference")
            End If
        End Set
    End Property

    Public Overridable Property sUserApproved() As String
        Get
            Return _sUserApproved
        End Get
        Set(ByVal Value As String)
            If (_sUserApproved Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sUserApproved.Equals(Value)) OrElse (Value Is Nothing AndAlso _sUserApproved IsNot Nothing) Then
                _sUserApproved = Value
                _items = Nothing
                OnPropertyChanged("sUserApproved")
            End If
        End Set
    End Property

    Public Overridable Property iRecurring_typ() As Integer
        Get
            Return _iRecurring_typ
        End Get
        Set(ByVal Value As Integer)
            If Not _iRecurring_typ.Equals(Value) Then
                _iRecurring_typ = Value
                _items = Nothing
                OnPropertyChanged("iRecurring_typ")
            End If
        End Set
    End Property

    Public Overridable Property iToRecur_num() As Integer
        Get
            Return _iToRecur_num
        End Get
        Set(ByVal Value As Integer)
            If Not _iToRecur_num.Equals(Value) Then
                _iToRecur_num = Value
                _items = Nothing
                OnPropertyChanged("iToRecur_num")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer setter whose old and new values are compared as integers. Assigning a DateTime
    ''' here will not compile under Option Strict, and without it the conversion fails at run time.
    ''' </summary>
    Public Overridable Property iToRecur_dt() As Integer
        Get
            Return _iToRecur_dt
        End Get
        Set(ByVal Value As Integer)
            If Not _iToRecur_dt.Equals(Value) Then
                _iToRecur_dt = Value
                _items = Nothing
                OnPropertyChanged("iToRecur_dt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted. Nothing limits it to 0 or 1; for example, assigning 2 is stored and
    ''' raises a change like any other value.
    ''' </summary>
    Public Overridable Property iSplitComm_fl() As Integer
        Get
            Return _iSplitComm_fl
        End Get
        Set(ByVal Value As Integer)
            If Not _iSplitComm_fl.Equals(Value) Then
                _iSplitComm_fl = Value
                _items = Nothing
                OnPropertyChanged("iSplitComm_fl")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This count is not incremented anywhere in this class. It changes only when a caller assigns
    ''' it.
    ''' </summary>
    Public Overridable Property iPrinted_num() As Integer
        Get
            Return _iPrinted_num
        End Get
        Set(ByVal Value As Integer)
            If Not _iPrinted_num.Equals(Value) Then
                _iPrinted_num = Value
                _items = Nothing
                OnPropertyChanged("iPrinted_num")
            End If
        End Set
    End Property

    Public Overridable Property iToBeInvoiced_num() As Integer
        Get
            Return _iToBeInvoiced_num
        End Get
        Set(ByVal Value As Integer)
            If Not _iToBeInvoiced_num.Equals(Value) Then
                _iToBeInvoiced_num = Value
                _items = Nothing
                OnPropertyChanged("iToBeInvoiced_num")
            End If
        End Set
    End Property

    Public Overridable Property iInvoiced_num() As Integer
        Get
            Return _iInvoiced_num
        End Get
        Set(ByVal Value As Integer)
            If Not _iInvoiced_num.Equals(Value) Then
                _iInvoiced_num = Value
                _items = Nothing
                OnPropertyChanged("iInvoiced_num")
            End If
        End Set
    End Property

    Public Overridable Property iSource_typ() As Integer
        Get
            Return _iSource_typ
        End Get
        Set(ByVal Value As Integer)
            If Not _iSource_typ.Equals(Value) Then
                _iSource_typ = Value
                _items = Nothing
                OnPropertyChanged("iSource_typ")
            End If
        End Set
    End Property

    Public Overridable Property iSource_num() As Integer
        Get
            Return _iSource_num
        End Get
        Set(ByVal Value As Integer)
            If Not _iSource_num.Equals(Value) Then
                _iSource_num = Value
                _items = Nothing
                OnPropertyChanged("iSource_num")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every date setter, this one compares ticks only. Assigning the same instant with a
    ''' different Kind raises nothing and leaves the stored Kind unchanged.
    ''' </summary>
    Public Overridable Property dtPost_dt() As DateTime
        Get
            Return _dtPost_dt
        End Get
        Set(ByVal Value As DateTime)
            If Not _dtPost_dt.Equals(Value) Then
                _dtPost_dt = Value
                _items = Nothing
                OnPropertyChanged("dtPost_dt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This date is not updated automatically when other properties change. It holds whatever was
    ''' loaded or last assigned.
    ''' </summary>
    Public Overridable Property dtLastUpdate_dt() As DateTime
        Get
            Return _dtLastUpdate_dt
        End Get
        Set(ByVal Value As DateTime)
            If Not _dtLastUpdate_dt.Equals(Value) Then
                _dtLastUpdate_dt = Value
                _items = Nothing
                OnPropertyChanged("dtLastUpdate_dt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raises the change under "EntityID", the spelling shared by the column, the Items key and
    ''' PropertyInformation, not the field's spelling.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            If Not _entityID.Equals(Value) Then
                _entityID = Value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property sCommentForOrder() As String
        Get
            Return _sCommentForOrder
        End Get
        Set(ByVal Value As String)
            If (_sCommentForOrder Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sCommentForOrder.Equals(Value)) OrElse (Value Is Nothing AndAlso _sCommentForOrder IsNot Nothing) Then
                _sCommentForOrder = Value
                _items = Nothing
                OnPropertyChanged("sCommentForOrder")
            End If
        End Set
    End Property

    Public Overridable Property sStatus() As String
        Get
            Return _sStatus
        End Get
        Set(ByVal Value As String)
            If (_sStatus Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sStatus.Equals(Value)) OrElse (Value Is Nothing AndAlso _sStatus IsNot Nothing) Then
                _sStatus = Value
                _items = Nothing
                OnPropertyChanged("sStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is stored, with Int32.MinValue as the marker used by the loaders and Empty.
    ''' </summary>
    Public Overridable Property iShipmentOrder() As Integer
        Get
            Return _iShipmentOrder
        End Get
        Set(ByVal Value As Integer)
            If Not _iShipmentOrder.Equals(Value) Then
                _iShipmentOrder = Value
                _items = Nothing
                OnPropertyChanged("iShipmentOrder")
            End If
        End Set
    End Property

    Public Overridable Property sOrderNote() As String
        Get
            Return _sOrderNote
        End Get
        Set(ByVal Value As String)
            If (_sOrderNote Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sOrderNote.Equals(Value)) OrElse (Value Is Nothing AndAlso _sOrderNote IsNot Nothing) Then
                _sOrderNote = Value
                _items = Nothing
                OnPropertyChanged("sOrderNote")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this flag does not fill DistributionAuthoriseDate or DistributionAuthorisedBy. Each
    ''' of the three has to be assigned on its own.
    ''' </summary>
    Public Overridable Property DistributionAuthorised() As Integer
        Get
            Return _distributionAuthorised
        End Get
        Set(ByVal Value As Integer)
            If Not _distributionAuthorised.Equals(Value) Then
                _distributionAuthorised = Value
                _items = Nothing
                OnPropertyChanged("DistributionAuthorised")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The change is raised under the capitalised spelling DistributionAuthoriseDate, matching the
    ''' column and the Items key rather than the field.
    ''' </summary>
    Public Overridable Property DistributionAuthoriseDate() As DateTime
        Get
            Return _distributionAuthoriseDate
        End Get
        Set(ByVal Value As DateTime)
            If Not _distributionAuthoriseDate.Equals(Value) Then
                _distributionAuthoriseDate = Value
                _items = Nothing
                OnPropertyChanged("DistributionAuthoriseDate")
            End If
        End Set
    End Property

    Public Overridable Property DistributionAuthorisedBy() As String
        Get
            Return _distributionAuthorisedBy
        End Get
        Set(ByVal Value As String)
            If (_distributionAuthorisedBy Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _distributionAuthorisedBy.Equals(Value)) OrElse (Value Is Nothing AndAlso _distributionAuthorisedBy IsNot Nothing) Then
                _distributionAuthorisedBy = Value
                _items = Nothing
                OnPropertyChanged("DistributionAuthorisedBy")
            End If
        End Set
    End Property

    Public Overridable Property DistributionSupplyOrderCreated() As Integer
        Get
            Return _distributionSupplyOrderCreated
        End Get
        Set(ByVal Value As Integer)
            If Not _distributionSupplyOrderCreated.Equals(Value) Then
                _distributionSupplyOrderCreated = Value
                _items = Nothing
                OnPropertyChanged("DistributionSupplyOrderCreated")
            End If
        End Set
    End Property

    Public Overridable Property DistributionSupplyOrderCreateDate() As DateTime
        Get
            Return _distributionSupplyOrderCreateDate
        End Get
        Set(ByVal Value As DateTime)
            If Not _distributionSupplyOrderCreateDate.Equals(Value) Then
                _distributionSupplyOrderCreateDate = Value
                _items = Nothing
                OnPropertyChanged("DistributionSupplyOrderCreateDate")
            End If
        End Set
    End Property

    Public Overridable Property DistributionSupplyOrderAuthorisedBy() As String
        Get
            Return _distributionSupplyOrderAuthorisedBy
        End Get
        Set(ByVal Value As String)
            If (_distributionSupplyOrderAuthorisedBy Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _distributionSupplyOrderAuthorisedBy.Equals(Value)) OrElse (Value Is Nothing AndAlso _distributionSupplyOrderAuthorisedBy IsNot Nothing) Then
                _distributionSupplyOrderAuthorisedBy = Value
                _items = Nothing
                OnPropertyChanged("DistributionSupplyOrderAuthorisedBy")
            End If
        End Set
    End Property

    Public Overridable Property DistributionPrintInvoice() As Integer
        Get
            Return _distributionPrintInvoice
        End Get
        Set(ByVal Value As Integer)
            If Not _distributionPrintInvoice.Equals(Value) Then
                _distributionPrintInvoice = Value
                _items = Nothing
                OnPropertyChanged("DistributionPrintInvoice")
            End If
        End Set
    End Property

    Public Overridable Property DistributionPrintInvoiceDate() As DateTime
        Get
            Return _distributionPrintInvoiceDate
        End Get
        Set(ByVal Value As DateTime)
            If Not _distributionPrintInvoiceDate.Equals(Value) Then
                _distributionPrintInvoiceDate = Value
                _items = Nothing
                OnPropertyChanged("DistributionPrintInvoiceDate")
            End If
        End Set
    End Property

    Public Overridable Property DistributionPrintInvoiceBy() As String
        Get
            Return _distributionPrintInvoiceBy
        End Get
        Set(ByVal Value As String)
            If (_distributionPrintInvoiceBy Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _distributionPrintInvoiceBy.Equals(Value)) OrElse (Value Is Nothing AndAlso _distributionPrintInvoiceBy IsNot Nothing) Then
                _distributionPrintInvoiceBy = Value
                _items = Nothing
                OnPropertyChanged("DistributionPrintInvoiceBy")
            End If
        End Set
    End Property

    Public Overridable Property DistributionPayment() As Integer
        Get
            Return _distributionPayment
        End Get
        Set(ByVal Value As Integer)
            If Not _distributionPayment.Equals(Value) Then
                _distributionPayment = Value
                _items = Nothing
                OnPropertyChanged("DistributionPayment")
            End If
        End Set
    End Property

    Public Overridable Property DistributionPaymentDate() As DateTime
        Get
            Return _distributionPaymentDate
        End Get
        Set(ByVal Value As DateTime)
            If Not _distributionPaymentDate.Equals(Value) Then
                _distributionPaymentDate = Value
                _items = Nothing
                OnPropertyChanged("DistributionPaymentDate")
            End If
        End Set
    End Property

    Public Overridable Property DistributionPaymentBy() As String
        Get
            Return _distributionPaymentBy
        End Get
        Set(ByVal Value As String)
            If (_distributionPaymentBy Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _distributionPaymentBy.Equals(Value)) OrElse (Value Is Nothing AndAlso _distributionPaymentBy IsNot Nothing) Then
                _distributionPaymentBy = Value
                _items = Nothing
                OnPropertyChanged("DistributionPaymentBy")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String, with Nothing from the row and reader loaders and String.Empty from the dictionary
    ''' loader and Empty.
    ''' </summary>
    Public Overridable Property sLastUpdate_id() As String
        Get
            Return _sLastUpdate_id
        End Get
        Set(ByVal Value As String)
            If (_sLastUpdate_id Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _sLastUpdate_id.Equals(Value)) OrElse (Value Is Nothing AndAlso _sLastUpdate_id IsNot Nothing) Then
                _sLastUpdate_id = Value
                _items = Nothing
                OnPropertyChanged("sLastUpdate_id")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VendorID and VendorName are independent. Changing the id does not clear or reload the name.
    ''' </summary>
    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal Value As Long)
            If Not _vendorID.Equals(Value) Then
                _vendorID = Value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal Value As String)
            If (_vendorName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _vendorName.Equals(Value)) OrElse (Value Is Nothing AndAlso _vendorName IsNot Nothing) Then
                _vendorName = Value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String, unrelated to the Decimal mBlanket_amt. Assigning either leaves the other
    ''' unchanged.
    ''' </summary>
    Public Overridable Property BlanketOrderNo() As String
        Get
            Return _blanketOrderNo
        End Get
        Set(ByVal Value As String)
            If (_blanketOrderNo Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _blanketOrderNo.Equals(Value)) OrElse (Value Is Nothing AndAlso _blanketOrderNo IsNot Nothing) Then
                _blanketOrderNo = Value
                _items = Nothing
                OnPropertyChanged("BlanketOrderNo")
            End If
        End Set
    End Property

    Public Overridable Property OverWriteTax() As Byte
        Get
            Return _overWriteTax
        End Get
        Set(ByVal Value As Byte)
            ' Any value from 0 to 255 can be stored. None is reserved as a "no value" marker,
            ' because the fallback used everywhere for this property is 0.
            If Not _overWriteTax.Equals(Value) Then
                _overWriteTax = Value
                _items = Nothing
                OnPropertyChanged("OverWriteTax")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Byte value is stored. The class does not limit these flags to 0 and 1, so 2 is kept
    ''' exactly as given.
    ''' </summary>
    Public Overridable Property FreightTaxable() As Byte
        Get
            Return _freightTaxable
        End Get
        Set(ByVal Value As Byte)
            If Not _freightTaxable.Equals(Value) Then
                _freightTaxable = Value
                _items = Nothing
                OnPropertyChanged("FreightTaxable")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not recomputed from mFreight_amt or fTax_pc. The value is stored only as assigned.
    ''' </summary>
    Public Overridable Property mFreightTax_amt() As Decimal
        Get
            Return _mFreightTax_amt
        End Get
        Set(ByVal Value As Decimal)
            If Not _mFreightTax_amt.Equals(Value) Then
                _mFreightTax_amt = Value
                _items = Nothing
                OnPropertyChanged("mFreightTax_amt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer with Int32.MinValue as the absent marker in every loader and Empty. The setter
    ''' accepts any value.
    ''' </summary>
    Public Overridable Property OrderClassID() As Integer
        Get
            Return _orderClassID
        End Get
        Set(ByVal Value As Integer)
            If Not _orderClassID.Equals(Value) Then
                _orderClassID = Value
                _items = Nothing
                OnPropertyChanged("OrderClassID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative values are accepted; no range check guards the number stored here.
    ''' </summary>
    Public Overridable Property DaysToCover() As Integer
        Get
            Return _daysToCover
        End Get
        Set(ByVal Value As Integer)
            If Not _daysToCover.Equals(Value) Then
                _daysToCover = Value
                _items = Nothing
                OnPropertyChanged("DaysToCover")
            End If
        End Set
    End Property

    '>>Cust Portal
    Public Overridable Property CustomSortByField() As Integer
        Get
            ' Unlike the other integer properties, 0 is both this property's starting value
            ' and its fallback, so code cannot use Int32.MinValue to detect that it was never
            ' supplied.
            Return _customSortByField
        End Get
        Set(ByVal Value As Integer)
            If Not _customSortByField.Equals(Value) Then
                _customSortByField = Value
                _items = Nothing
                OnPropertyChanged("CustomSortByField")
            End If
        End Set
    End Property

    ''' <summary>
    ''' 0 is both the initializer and the fallback of every loader. A listener therefore sees no
    ''' change when a loader-built order is assigned 0.
    ''' </summary>
    Public Overridable Property CustomerSortDirection() As Integer
        Get
            Return _customerSortDirection
        End Get
        Set(ByVal Value As Integer)
            If Not _customerSortDirection.Equals(Value) Then
                _customerSortDirection = Value
                _items = Nothing
                OnPropertyChanged("CustomerSortDirection")
            End If
        End Set
    End Property

    Public Overridable Property ControlOrderTotal() As Decimal
        Get
            Return _controlOrderTotal
        End Get
        Set(ByVal Value As Decimal)
            ' Same Decimal comparison as the other amounts. The starting value is 0 on a
            ' parameterless construction and Decimal.MinValue when loaded without the column.
            If Not _controlOrderTotal.Equals(Value) Then
                _controlOrderTotal = Value
                _items = Nothing
                OnPropertyChanged("ControlOrderTotal")
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Title is read-only and has no backing field. Because XmlSerializer handles only read/write
    ''' properties, it is never written to XML, and it does not appear in Items or
    ''' PropertyInformation.
    ''' </summary>
    Public ReadOnly Property Title() As String
        Get
            ' {0} formats the number and {1:d} formats the date with the current culture's
            ' short date pattern, so the text differs between cultures and is not meant to be
            ' parsed back. An order numbered 1042 produces "1042 - " followed by that short
            ' date. For Empty, the number part is -9223372036854775808. Both values are read
            ' through the Overridable properties, so a subclass override of either changes the
            ' title.
            Return String.Format("{0} - {1:d}", iTransaction_num, iEntry_dt)
        End Get
    End Property


End Class
