' Holds one imported supply order header with its line items, and decides whether the record can
' be imported. Values come from one of the constructors (field list, data reader, dictionary or
' copy) or from the property setters, and absent data is marked with sentinels such as
' Long.MinValue, Decimal.MinValue, Double.MinValue and MxConstants.DATETIME_NULL. The first read
' of IsValid runs a single Validate pass. That pass checks those sentinels, walks LineItems,
' compares header totals with line sums, consults ExternalValidator and records errors and
' warnings in ValidationErrors. Every data setter clears the cached Items dictionary, so the next
' read rebuilds it from current fields.
Option Strict On
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports System.Reflection
Imports System.Data

Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility

''' <summary>
''' <para>Supply Order import table.</para>
''' <para>This object derives from EntityBase.</para>
''' </summary>
<Serializable()> _
Public Class TransactionSupplyOrderImport
	Inherits EntityBase
	Implements IImportable

	''' <summary>
	''' Result of the validation pass. It only has meaning once _hasBeenValidated is True, and
	''' IsValid makes sure of that before returning it.
	''' </summary>
	Private _isValid As Boolean
	''' <summary>
	''' Errors and warnings gathered by Validate, including messages copied from invalid line items.
	''' The list is created once with the object and nothing here clears it, so entries stay for the
	''' object's lifetime.
	''' </summary>
	Private _validationErrors As New MxEventList
	''' <summary>
	''' Optional extra validator. When present, its Taxable directive can switch off the totals
	''' warnings, it is handed to every line item, and it gives the final verdict once the built-in
	''' checks pass.
	''' </summary>
	Dim _validator As IValidator
	''' <summary>
	''' Guards Validate so that IsValid runs it at most once. Nothing in this class resets the flag,
	''' so property changes made after the first IsValid read do not re-run the checks.
	''' </summary>
	Private _hasBeenValidated As Boolean = False
	''' <summary>
	''' Position of this record in the import. It prefixes every validation message and is copied to
	''' each line item as HeaderRecordNumber.
	''' </summary>
	Private _recordNumber As Integer
	''' <summary>
	''' Starts as an empty list, and none of the constructors fill it, so line items must be added
	''' or assigned before the first IsValid read to be summed and checked.
	''' </summary>
	Private _lineItems As New TransactionSupplyOrderDetailImportList
	''' <summary>
	''' Starts False and is only stored and returned through RecordImported. Nothing in this class
	''' reads it.
	''' </summary>
	Private _recordImported As Boolean = False
	''' <summary>
	''' Defaults to True, meaning a record counts as correctly sized unless a caller says otherwise
	''' through FieldCountCorrect. Validate does not consult it.
	''' </summary>
	Private _fieldCountMatchesHeader As Boolean = True

	''' <summary>
	''' An InvoiceType equal to this value additionally needs a non-empty InvoiceNumber to pass
	''' Validate.
	''' </summary>
	Public Const InvoiceTypeInvoice As String = "Invoice"
	''' <summary>
	''' A credit note passes the invoice-type check without an InvoiceNumber, because only the
	''' Invoice type demands one.
	''' </summary>
	Public Const InvoiceTypeCreditNote As String = "CreditNote"
	''' <summary>
	''' A record whose InvoiceType equals this value is rejected by Validate with an Unknown Invoice
	''' Type error.
	''' </summary>
	Public Const InvoiceTypeUnknown As String = "Unknown"

	''' <summary>
	''' The backing fields below hold the raw imported values. Sentinels in them mark absent data,
	''' and these sentinels are what Validate, the constructors and the Empty instance agree on.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseOrderNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseOrderDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityAccountCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _requiredDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _consolidatedInvoiceNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorAttentionName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxableAmount As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nonTaxableAmount As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxAmount As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _freightAmount As Decimal
	''' <summary>
	''' Unlike the other amounts, freight tax starts at zero here and falls back to 0D in both the
	''' reader and the dictionary constructors, rather than to Decimal.MinValue.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _freightTaxAmount As Decimal = 0D
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalAmount As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _paidAmount As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discountAmount As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxRate As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorAddress1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorAddress2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorAddress3 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerAddress1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerAddress2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerAddress3 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shipToAttention As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shipToName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shipToAddress1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shipToAddress2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shipToAddress3 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comment As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceType As String
	''' <summary>
	''' Long.MinValue here means the store was not resolved. Validate then reports the store using
	''' StoreNumber or EntityAccountCode, and GetEntityID hands back the sentinel as it is.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
	''' <summary>
	''' Long.MinValue here means the vendor was not resolved, which makes the record invalid.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSupplyOrderID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
	''' <summary>
	''' The store's configured rate. Double.MinValue means none is defined, which fails every
	''' taxable line item; any other value is compared with TaxRate to raise a warning.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityTaxRate As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityTaxDescription As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoReceive As Boolean
	''' <summary>
	''' Lazily created shared instance behind Empty. The same object is returned to every caller.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionSupplyOrderImport
	''' <summary>
	''' Cache of field values keyed by property name, built on demand by Items. Every data setter
	''' resets it to Nothing so the next read reflects the change.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	''' <summary>
	''' Replacing or changing the list after the first IsValid read does not change the cached
	''' result or the recorded messages.
	''' </summary>
	Public Property LineItems() As TransactionSupplyOrderDetailImportList
		Get
			Return _lineItems
		End Get
		Set(ByVal value As TransactionSupplyOrderDetailImportList)
			_lineItems = value
		End Set
	End Property

	''' <summary>
	''' Each read returns a new empty dictionary and assigned values are discarded, so a record
	''' carries no translations of its own. XmlIgnore keeps the property out of XML serialization.
	''' </summary>
	<XmlIgnore()> _
	Public Overloads Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
		Get
			Return New Dictionary(Of String, String)
		End Get
		Set(ByVal Value As Dictionary(Of String, String))
		End Set
	End Property

	''' <summary>
	''' Validate embeds this number in every message and passes it to each line item, so it should
	''' be set before the first IsValid read.
	''' </summary>
	Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
		Get
			Return Me._recordNumber
		End Get
		Set(ByVal value As Integer)
			Me._recordNumber = value
		End Set
	End Property

	''' <remarks>Only intended to be called after the file has been processed
	'''and data has been verified.</remarks>
	Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
		' The Long widens to a Nullable that always has a value, so an unresolved store comes back
		' as Long.MinValue rather than as Nothing.
		Return Me.EntityID
	End Function

	''' <summary>
	''' Builds a one-line label from the record's key fields, each segment ending in " | " except
	''' the last, for use in import reporting.
	''' </summary>
	Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
		Get
			Dim carrier As New Text.StringBuilder

			' PO number, invoice number and store number appear only when non-empty. PO date,
			' store name and vendor name are appended unconditionally, even when empty.
			If Not String.IsNullOrEmpty(Me.PurchaseOrderNumber) Then carrier.Append(String.Format("PO No: {0} | ", Me.PurchaseOrderNumber))
			' The ddMMMyyyy format gives a two-digit day, an abbreviated month name in the current
			' culture and a four-digit year. An unset date prints whatever sentinel date the field
			' holds.
			carrier.Append(String.Format("PO Date: {0} | ", Me.PurchaseOrderDate.ToString("ddMMMyyyy")))
			If Not String.IsNullOrEmpty(Me.InvoiceNumber) Then carrier.Append(String.Format("Invoice No: {0} | ", Me.InvoiceNumber))
			carrier.Append(String.Format("Store: {0} | ", Me.Entity))
			If Not String.IsNullOrEmpty(Me.StoreNumber) Then carrier.Append(String.Format("Store Number: {0} | ", Me.StoreNumber))
			' Vendor name is last, so it is the only segment without a trailing separator.
			carrier.Append(String.Format("Vendor Name: {0}", Me.VendorName))
			Return carrier.ToString
		End Get
	End Property

	''' <summary>
	''' A plain stored flag: setting it has no side effects and does not touch the validation state
	''' or the Items cache.
	''' </summary>
	Public Property RecordImported() As Boolean Implements IImportable.RecordImported
		Get
			Return Me._recordImported
		End Get
		Set(ByVal value As Boolean)
			Me._recordImported = value
		End Set
	End Property

	''' <summary>
	''' A plain stored flag that defaults to True. Setting it raises no change notification and
	''' plays no part in Validate.
	''' </summary>
	Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
		Get
			Return Me._fieldCountMatchesHeader
		End Get
		Set(ByVal value As Boolean)
			Me._fieldCountMatchesHeader = value
		End Set
	End Property

	''' <summary>
	''' Assign this before the first IsValid read. The single Validate run is when the validator's
	''' directives are read, when it is passed to line items and when its own Validate is called.
	''' </summary>
	Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
		Get
			Return _validator
		End Get
		Set(ByVal value As IValidator)
			_validator = value
		End Set
	End Property

	''' <summary>
	''' Validation is lazy: the first read runs Validate, and every later read returns the cached
	''' result, even if fields have changed since.
	''' </summary>
	Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
		Get
			If Not _hasBeenValidated Then
				Me.Validate()
			End If

			Return _isValid
		End Get
	End Property

	''' <summary>
	''' Empty until IsValid has been read at least once, so a caller wanting messages should read
	''' IsValid first.
	''' </summary>
	Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
		Get
			Return _validationErrors
		End Get
	End Property

	''' <summary>
	''' Checks the header fields, then each line item, then the totals, then the external validator,
	''' and finally appends one summary event. Errors set _isValid to False, while warnings only add
	''' messages. Built-in checks keep running after a failure, so one pass reports every problem it
	''' finds; only the external validator is skipped once something has failed.
	''' </summary>
	Private Sub Validate()
		' Starts as valid. Each failing check below can only lower it to False; nothing before the
		' external validator raises it back.
		_isValid = True

		' Long.MinValue is the unresolved-store sentinel. The three branches below cover every
		' combination of the two identifiers, so exactly one explanatory error is added.
		If Me.EntityID = Long.MinValue Then
			_isValid = False
			' StoreNumber takes precedence: the account code is named only when no store number
			' was given, and when both are present the store number is reported.
			If String.IsNullOrEmpty(Me.StoreNumber) AndAlso Not String.IsNullOrEmpty(Me.EntityAccountCode) Then
				_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Unrecognised Store Vendor Account Code {1}", Me.RecordNumber, Me.EntityAccountCode)))
			ElseIf Not String.IsNullOrEmpty(Me.StoreNumber) Then
				_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Unrecognised Store Number {1}", Me.RecordNumber, Me.StoreNumber)))
			ElseIf String.IsNullOrEmpty(Me.StoreNumber) AndAlso String.IsNullOrEmpty(Me.EntityAccountCode) Then
				' Reached only when neither identifier was supplied, so the message names both as
				' missing.
				_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Missing both Store Number and Store Vendor Account Code", Me.RecordNumber)))
			End If
		End If

		' A missing code and an unresolved VendorID are separate checks, so a record with no code
		' whose VendorID is also Long.MinValue gets both messages.
		If String.IsNullOrEmpty(Me.VendorCode) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Missing Vendor Code", Me.RecordNumber)))
		End If

		' Long.MinValue marks a vendor that was not resolved, whatever VendorCode holds. The code
		' is echoed in the message, even when it is empty.
		If Me.VendorID = Long.MinValue Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Unrecognised Vendor Code {1}", Me.RecordNumber, Me.VendorCode)))
		End If

		If Me.InvoiceDate = MxConstants.DATE_NULL Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Missing Invoice Date", Me.RecordNumber)))
		End If

		' Decimal.MinValue is the fallback the reader and dictionary constructors use when no
		' total is supplied.
		If Me.TotalAmount = Decimal.MinValue Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Missing Invoice Total", Me.RecordNumber)))
		End If

		' DATETIME_NULL is the fallback the reader and dictionary constructors use when the
		' purchase order date is absent, and the Empty instance holds it too.
		If Me.PurchaseOrderDate = MxConstants.DATETIME_NULL Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Purchase Order Date missing or could not be set", Me.RecordNumber)))
		End If

		' At most one invoice-type message is added. The checks run in order: empty type, then the
		' Unknown value, then an Invoice type lacking its number. CreditNote and any other
		' non-empty value pass.
		If String.IsNullOrEmpty(Me.InvoiceType) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Missing Invoice Type", Me.RecordNumber)))
		ElseIf Me.InvoiceType = InvoiceTypeUnknown Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Unknown Invoice Type", Me.RecordNumber)))
		ElseIf Me.InvoiceType = InvoiceTypeInvoice AndAlso String.IsNullOrEmpty(Me.InvoiceNumber) Then
			_isValid = False
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}: Missing Invoice Number", Me.RecordNumber)))
		End If

		' Only a supplied imported rate is compared, since Double.MinValue means none was
		' imported. A mismatch is a warning and leaves _isValid untouched: for example, TaxRate
		' 0.15 against EntityTaxRate 0.1 adds one warning.
		If Me.TaxRate <> Double.MinValue AndAlso Me.EntityTaxRate <> Me.TaxRate Then
			_validationErrors.Add(New MxEvent(MxEvent.EventType.WarningEvent, String.Format("Import Record #{0}: Imported taxrate ({1}) is not equal to the taxrate currently in the system ({2})", Me.RecordNumber, Me.TaxRate, Me.EntityTaxRate)))
		End If

		' Running sums used after the loop for the header consistency checks. With no line items
		' both stay 0, so any non-zero header tax produces a tax warning.
		Dim totalLineItemAmount As Decimal = 0
		Dim totalLineItemTax As Decimal = 0

		For Each lineItem As TransactionSupplyOrderDetailImport In Me.LineItems
			' Every item's amount counts toward the total, whether or not it is taxable.
			totalLineItemAmount += lineItem.InvoiceAmount
			' Only taxable items contribute tax. Each item's tax amount goes through
			' CoalesceDecimal with 0 as the fallback before it is added.
			If lineItem.TaxableFlag Then totalLineItemTax += CoalesceDecimal(lineItem.InvoiceTaxAmount, 0)

			' Let line item know about header record number for error reporting
			lineItem.HeaderRecordNumber = Me.RecordNumber
			' The header number and the validator are assigned before the item's IsValid is read,
			' so the item is evaluated with the same validator as its header.
			lineItem.ExternalValidator = _validator
			' An invalid item makes the whole record invalid. Its messages are copied into this
			' record's list so that one list reports every problem.
			If Not lineItem.IsValid Then
				_isValid = False
				_validationErrors.AddRange(lineItem.ValidationErrors)
			End If

			' A taxable item needs a store tax rate. Double.MinValue on EntityTaxRate means none
			' is defined, and the error is added per item, so three taxable items give three
			' messages.
			If lineItem.TaxableFlag AndAlso Me.EntityTaxRate = Double.MinValue Then
				_isValid = False
				_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, String.Format("Import Record #{0}, Line Item #{1}: Item taxable but no store tax rate defined", Me.RecordNumber, lineItem.RecordNumber)))
			End If
		Next

		' The two totals checks run unless a validator is present whose directives include the
		' field Taxable with a directive containing NoCheck. Without a validator they always run.
		If (_validator IsNot Nothing) Then
			If (Not CheckFieldDirective(_validator.ValidationDirective, "Taxable", "NoCheck")) Then

				' A tax mismatch only warns. For example, line tax 4.50 + 3.00 = 7.50 against a
				' TaxAmount of 7.50 passes, while against 8.00 it warns.
				If totalLineItemTax <> Me.TaxAmount Then
					_validationErrors.Add(New MxEvent(MxEvent.EventType.WarningEvent, String.Format("Import Record #{0}: Total Tax of Line Items {1} does not equal Document Total Tax {2})", Me.RecordNumber, totalLineItemTax, Me.TaxAmount)))
				End If
				' Line amounts are treated as net of tax: with TotalAmount 110 and TaxAmount 10,
				' the items must sum to 100. The check is skipped when either header value is the
				' Decimal.MinValue sentinel, so the subtraction only uses supplied values.
				If Me.TotalAmount <> Decimal.MinValue AndAlso Me.TaxAmount <> Decimal.MinValue AndAlso totalLineItemAmount <> Me.TotalAmount - Me.TaxAmount Then
					_validationErrors.Add(New MxEvent(MxEvent.EventType.WarningEvent, String.Format("Import Record #{0}: Total of Line Items {1} does not equal Document Total {2})", Me.RecordNumber, totalLineItemAmount, Me.TotalAmount - Me.TaxAmount)))
				End If

			End If
		Else

			' Same tax comparison as in the validator branch, applied when no validator is
			' configured.
			If totalLineItemTax <> Me.TaxAmount Then
				_validationErrors.Add(New MxEvent(MxEvent.EventType.WarningEvent, String.Format("Import Record #{0}: Total Tax of Line Items {1} does not equal Document Total Tax {2})", Me.RecordNumber, totalLineItemTax, Me.TaxAmount)))
			End If

			' Same net-total comparison as in the validator branch. For example, items of 60 and
			' 45 against 110 - 10 = 100 warn with 105 versus 100.
			If Me.TotalAmount <> Decimal.MinValue AndAlso Me.TaxAmount <> Decimal.MinValue AndAlso totalLineItemAmount <> Me.TotalAmount - Me.TaxAmount Then
				_validationErrors.Add(New MxEvent(MxEvent.EventType.WarningEvent, String.Format("Import Record #{0}: Total of Line Items {1} does not equal Document Total {2})", Me.RecordNumber, totalLineItemAmount, Me.TotalAmount - Me.TaxAmount)))
			End If

		End If

		' The external validator runs only after all built-in checks passed, and its Boolean
		' replaces the result, so it can fail a record but cannot rescue one.
		If _isValid AndAlso _validator IsNot Nothing Then
			_isValid = _validator.Validate(Me)
		End If

		' One summary event closes the pass. On failure it is an error naming the key fields; on
		' success it is added only when a warning is already in the list.
		If Not _isValid Then
			_validationErrors.Add(New MxEvent(MxEvent.EventType.ErrorEvent, (String.Format("Import Record #{0} : Import failure - OrderNo : {1}, OrderDate : {2}, InvoiceNo : {3}  StoreNo : {4} ", Me.RecordNumber, Me.PurchaseOrderNumber, Me.PurchaseOrderDate, Me.InvoiceNumber, Me.StoreNumber))))
		Else
			' Any warning already in the list triggers the success-with-warnings summary, such as
			' a tax-rate or totals mismatch found above.
			If _validationErrors.Any(Function(x) x.Type = MxEvent.EventType.WarningEvent) Then
				_validationErrors.Add(New MxEvent(MxEvent.EventType.WarningEvent, (String.Format("Import Record #{0} : Import success with warnings - OrderNo : {1}, OrderDate : {2}, InvoiceNo : {3}  StoreNo : {4} ", Me.RecordNumber, Me.PurchaseOrderNumber, Me.PurchaseOrderDate, Me.InvoiceNumber, Me.StoreNumber))))
			End If
		End If

		' Set last, so that the cached result covers every step above. Nothing in the class clears
		' it.
		_hasBeenValidated = True
	End Sub

	''' <summary>
	''' Returns True only when the collection has an entry for fieldName and that entry's Directive
	''' contains the requested directive. An absent field yields False, so the checks this guards
	''' stay on by default.
	''' </summary>
	Private Function CheckFieldDirective(ByVal validationDirectives As ValidationDirectiveCollection, ByVal fieldName As String, ByVal directive As String) As Boolean
		Return If(validationDirectives.Contains(fieldName), validationDirectives(fieldName).Directive.Contains(directive), False)
	End Function

	''' <summary>
	''' Each Overridable data property below uses this setter pattern. It assigns and notifies only
	''' on a real change, treating Nothing and a value as different, and it drops the Items cache.
	''' </summary>
	Public Overridable Property PurchaseOrderNumber() As String
		Get
			Return _purchaseOrderNumber
		End Get
		Set(ByVal value As String)
			' The first clause handles a Nothing field, so Equals is only ever called on a field
			' that is not Nothing. Assigning Nothing over Nothing changes nothing and raises no
			' event.
			If (_purchaseOrderNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _purchaseOrderNumber.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseOrderNumber IsNot Nothing)) Then
				_purchaseOrderNumber = value
				' Clearing the cache makes the next Items read rebuild from the current fields.
				_items = Nothing
				' Raised only on a real change, so reassigning the same value stays silent.
				OnPropertyChanged("PurchaseOrderNumber")
			End If
		End Set
	End Property

	Public Overridable Property PurchaseOrderDate() As DateTime
		Get
			Return _purchaseOrderDate
		End Get
		Set(ByVal value As DateTime)
			' Boxing a DateTime never yields Nothing, so only the Equals comparison decides here.
			' The same holds for every Decimal, Double, Long and Boolean property below.
			If (CObj(_purchaseOrderDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _purchaseOrderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseOrderDate) IsNot Nothing)) Then
				_purchaseOrderDate = value
				_items = Nothing
				OnPropertyChanged("PurchaseOrderDate")
			End If
		End Set
	End Property

	Public Overridable Property InvoiceNumber() As String
		Get
			Return _invoiceNumber
		End Get
		Set(ByVal value As String)
			' An empty value fails validation when InvoiceType is the Invoice constant, and it is
			' left out of RecordIdentifier.
			If (_invoiceNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso _invoiceNumber IsNot Nothing)) Then
				_invoiceNumber = value
				_items = Nothing
				OnPropertyChanged("InvoiceNumber")
			End If
		End Set
	End Property

	Public Overridable Property StoreNumber() As String
		Get
			Return _storeNumber
		End Get
		Set(ByVal value As String)
			' Validate reads this only to word the unresolved-store error. Whether the store
			' counts as resolved depends on EntityID alone.
			If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing)) Then
				_storeNumber = value
				_items = Nothing
				OnPropertyChanged("StoreNumber")
			End If
		End Set
	End Property

	Public Overridable Property EntityAccountCode() As String
		Get
			Return _entityAccountCode
		End Get
		Set(ByVal value As String)
			' Named in the unresolved-store error only when StoreNumber is empty.
			If (_entityAccountCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entityAccountCode.Equals(value)) OrElse (value Is Nothing AndAlso _entityAccountCode IsNot Nothing)) Then
				_entityAccountCode = value
				_items = Nothing
				OnPropertyChanged("EntityAccountCode")
			End If
		End Set
	End Property

	Public Overridable Property VendorCode() As String
		Get
			Return _vendorCode
		End Get
		Set(ByVal value As String)
			' An empty value fails validation on its own, separately from the VendorID check.
			If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing)) Then
				_vendorCode = value
				_items = Nothing
				OnPropertyChanged("VendorCode")
			End If
		End Set
	End Property

	Public Overridable Property InvoiceDate() As DateTime
		Get
			Return _invoiceDate
		End Get
		Set(ByVal value As DateTime)
			' A change here does not reset _hasBeenValidated, so an earlier Missing Invoice Date
			' result stays cached.
			If (CObj(_invoiceDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _invoiceDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_invoiceDate) IsNot Nothing)) Then
				_invoiceDate = value
				_items = Nothing
				OnPropertyChanged("InvoiceDate")
			End If
		End Set
	End Property

	Public Overridable Property RequiredDate() As DateTime
		Get
			Return _requiredDate
		End Get
		Set(ByVal value As DateTime)
			' Carried and cached in Items only; Validate does not inspect it.
			If (CObj(_requiredDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _requiredDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_requiredDate) IsNot Nothing)) Then
				_requiredDate = value
				_items = Nothing
				OnPropertyChanged("RequiredDate")
			End If
		End Set
	End Property

	Public Overridable Property ConsolidatedInvoiceNumber() As String
		Get
			Return _consolidatedInvoiceNumber
		End Get
		Set(ByVal value As String)
			If (_consolidatedInvoiceNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _consolidatedInvoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso _consolidatedInvoiceNumber IsNot Nothing)) Then
				_consolidatedInvoiceNumber = value
				_items = Nothing
				OnPropertyChanged("ConsolidatedInvoiceNumber")
			End If
		End Set
	End Property

	Public Overridable Property VendorAttentionName() As String
		Get
			Return _vendorAttentionName
		End Get
		Set(ByVal value As String)
			If (_vendorAttentionName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorAttentionName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorAttentionName IsNot Nothing)) Then
				_vendorAttentionName = value
				_items = Nothing
				OnPropertyChanged("VendorAttentionName")
			End If
		End Set
	End Property

	Public Overridable Property TaxableAmount() As Decimal
		Get
			Return _taxableAmount
		End Get
		Set(ByVal value As Decimal)
			' Not used by Validate: the totals checks rely on TaxAmount, TotalAmount and the line
			' items instead.
			If (CObj(_taxableAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _taxableAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxableAmount) IsNot Nothing)) Then
				_taxableAmount = value
				_items = Nothing
				OnPropertyChanged("TaxableAmount")
			End If
		End Set
	End Property

	Public Overridable Property NonTaxableAmount() As Decimal
		Get
			Return _nonTaxableAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_nonTaxableAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _nonTaxableAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_nonTaxableAmount) IsNot Nothing)) Then
				_nonTaxableAmount = value
				_items = Nothing
				OnPropertyChanged("NonTaxableAmount")
			End If
		End Set
	End Property

	Public Overridable Property TaxAmount() As Decimal
		Get
			Return _taxAmount
		End Get
		Set(ByVal value As Decimal)
			' Compared with the sum of taxable line-item tax, and subtracted from TotalAmount to
			' get the expected net line total.
			If (CObj(_taxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _taxAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxAmount) IsNot Nothing)) Then
				_taxAmount = value
				_items = Nothing
				OnPropertyChanged("TaxAmount")
			End If
		End Set
	End Property

	Public Overridable Property FreightAmount() As Decimal
		Get
			Return _freightAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_freightAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _freightAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_freightAmount) IsNot Nothing)) Then
				_freightAmount = value
				_items = Nothing
				OnPropertyChanged("FreightAmount")
			End If
		End Set
	End Property

	Public Overridable Property FreightTaxAmount() As Decimal
		Get
			Return _freightTaxAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_freightTaxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _freightTaxAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_freightTaxAmount) IsNot Nothing)) Then
				_freightTaxAmount = value
				_items = Nothing
				OnPropertyChanged("FreightTaxAmount")
			End If
		End Set
	End Property

	Public Overridable Property TotalAmount() As Decimal
		Get
			Return _totalAmount
		End Get
		Set(ByVal value As Decimal)
			' Gross total including tax. Decimal.MinValue makes the record invalid and skips the
			' net-total comparison.
			If (CObj(_totalAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _totalAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalAmount) IsNot Nothing)) Then
				_totalAmount = value
				_items = Nothing
				OnPropertyChanged("TotalAmount")
			End If
		End Set
	End Property

	Public Overridable Property PaidAmount() As Decimal
		Get
			Return _paidAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_paidAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _paidAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_paidAmount) IsNot Nothing)) Then
				_paidAmount = value
				_items = Nothing
				OnPropertyChanged("PaidAmount")
			End If
		End Set
	End Property

	Public Overridable Property DiscountAmount() As Decimal
		Get
			Return _discountAmount
		End Get
		Set(ByVal value As Decimal)
			If (CObj(_discountAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _discountAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_discountAmount) IsNot Nothing)) Then
				_discountAmount = value
				_items = Nothing
				OnPropertyChanged("DiscountAmount")
			End If
		End Set
	End Property

	Public Overridable Property TaxRate() As Double
		Get
			Return _taxRate
		End Get
		Set(ByVal value As Double)
			' The imported rate. Validate compares it with EntityTaxRate only to raise a warning;
			' Double.MinValue means none was imported.
			If (CObj(_taxRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _taxRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxRate) IsNot Nothing)) Then
				_taxRate = value
				_items = Nothing
				OnPropertyChanged("TaxRate")
			End If
		End Set
	End Property

	Public Overridable Property VendorAddress1() As String
		Get
			Return _vendorAddress1
		End Get
		Set(ByVal value As String)
			If (_vendorAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorAddress1.Equals(value)) OrElse (value Is Nothing AndAlso _vendorAddress1 IsNot Nothing)) Then
				_vendorAddress1 = value
				_items = Nothing
				OnPropertyChanged("VendorAddress1")
			End If
		End Set
	End Property

	Public Overridable Property VendorAddress2() As String
		Get
			Return _vendorAddress2
		End Get
		Set(ByVal value As String)
			If (_vendorAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorAddress2.Equals(value)) OrElse (value Is Nothing AndAlso _vendorAddress2 IsNot Nothing)) Then
				_vendorAddress2 = value
				_items = Nothing
				OnPropertyChanged("VendorAddress2")
			End If
		End Set
	End Property

	Public Overridable Property VendorAddress3() As String
		Get
			Return _vendorAddress3
		End Get
		Set(ByVal value As String)
			If (_vendorAddress3 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorAddress3.Equals(value)) OrElse (value Is Nothing AndAlso _vendorAddress3 IsNot Nothing)) Then
				_vendorAddress3 = value
				_items = Nothing
				OnPropertyChanged("VendorAddress3")
			End If
		End Set
	End Property

	Public Overridable Property CustomerAddress1() As String
		Get
			Return _customerAddress1
		End Get
		Set(ByVal value As String)
			If (_customerAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _customerAddress1.Equals(value)) OrElse (value Is Nothing AndAlso _customerAddress1 IsNot Nothing)) Then
				_customerAddress1 = value
				_items = Nothing
				OnPropertyChanged("CustomerAddress1")
			End If
		End Set
	End Property

	Public Overridable Property CustomerAddress2() As String
		Get
			Return _customerAddress2
		End Get
		Set(ByVal value As String)
			If (_customerAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _customerAddress2.Equals(value)) OrElse (value Is Nothing AndAlso _customerAddress2 IsNot Nothing)) Then
				_customerAddress2 = value
				_items = Nothing
				OnPropertyChanged("CustomerAddress2")
			End If
		End Set
	End Property

	Public Overridable Property CustomerAddress3() As String
		Get
			Return _customerAddress3
		End Get
		Set(ByVal value As String)
			If (_customerAddress3 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _customerAddress3.Equals(value)) OrElse (value Is Nothing AndAlso _customerAddress3 IsNot Nothing)) Then
				_customerAddress3 = value
				_items = Nothing
				OnPropertyChanged("CustomerAddress3")
			End If
		End Set
	End Property

	Public Overridable Property ShipToAttention() As String
		Get
			Return _shipToAttention
		End Get
		Set(ByVal value As String)
			If (_shipToAttention Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _shipToAttention.Equals(value)) OrElse (value Is Nothing AndAlso _shipToAttention IsNot Nothing)) Then
				_shipToAttention = value
				_items = Nothing
				OnPropertyChanged("ShipToAttention")
			End If
		End Set
	End Property

	Public Overridable Property ShipToName() As String
		Get
			Return _shipToName
		End Get
		Set(ByVal value As String)
			If (_shipToName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _shipToName.Equals(value)) OrElse (value Is Nothing AndAlso _shipToName IsNot Nothing)) Then
				_shipToName = value
				_items = Nothing
				OnPropertyChanged("ShipToName")
			End If
		End Set
	End Property

	Public Overridable Property ShipToAddress1() As String
		Get
			Return _shipToAddress1
		End Get
		Set(ByVal value As String)
			If (_shipToAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _shipToAddress1.Equals(value)) OrElse (value Is Nothing AndAlso _shipToAddress1 IsNot Nothing)) Then
				_shipToAddress1 = value
				_items = Nothing
				OnPropertyChanged("ShipToAddress1")
			End If
		End Set
	End Property

	Public Overridable Property ShipToAddress2() As String
		Get
			Return _shipToAddress2
		End Get
		Set(ByVal value As String)
			If (_shipToAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _shipToAddress2.Equals(value)) OrElse (value Is Nothing AndAlso _shipToAddress2 IsNot Nothing)) Then
				_shipToAddress2 = value
				_items = Nothing
				OnPropertyChanged("ShipToAddress2")
			End If
		End Set
	End Property

	Public Overridable Property ShipToAddress3() As String
		Get
			Return _shipToAddress3
		End Get
		Set(ByVal value As String)
			If (_shipToAddress3 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _shipToAddress3.Equals(value)) OrElse (value Is Nothing AndAlso _shipToAddress3 IsNot Nothing)) Then
				_shipToAddress3 = value
				_items = Nothing
				OnPropertyChanged("ShipToAddress3")
			End If
		End Set
	End Property

	Public Overridable Property Comment() As String
		Get
			Return _comment
		End Get
		Set(ByVal value As String)
			If (_comment Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _comment.Equals(value)) OrElse (value Is Nothing AndAlso _comment IsNot Nothing)) Then
				_comment = value
				_items = Nothing
				OnPropertyChanged("Comment")
			End If
		End Set
	End Property

	Public Overridable Property InvoiceType() As String
		Get
			Return _invoiceType
		End Get
		Set(ByVal value As String)
			' Validate compares it with the three InvoiceType constants declared at the top of the
			' class.
			If (_invoiceType Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _invoiceType.Equals(value)) OrElse (value Is Nothing AndAlso _invoiceType IsNot Nothing)) Then
				_invoiceType = value
				_items = Nothing
				OnPropertyChanged("InvoiceType")
			End If
		End Set
	End Property

	Public Overridable Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(ByVal value As Long)
			' Long.MinValue means unresolved. The same value is also what GetEntityID returns.
			If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
				_entityID = value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	Public Overridable Property Entity() As String
		Get
			Return _entity
		End Get
		Set(ByVal value As String)
			' Printed as the Store segment of RecordIdentifier, even when empty.
			If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
				_entity = value
				_items = Nothing
				OnPropertyChanged("Entity")
			End If
		End Set
	End Property

	Public Overridable Property VendorID() As Long
		Get
			Return _vendorID
		End Get
		Set(ByVal value As Long)
			' Long.MinValue makes the record invalid as an unrecognised vendor.
			If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing)) Then
				_vendorID = value
				_items = Nothing
				OnPropertyChanged("VendorID")
			End If
		End Set
	End Property

	Public Overridable Property TransactionSupplyOrderID() As Long
		Get
			Return _transactionSupplyOrderID
		End Get
		Set(ByVal value As Long)
			If (CObj(_transactionSupplyOrderID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionSupplyOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionSupplyOrderID) IsNot Nothing)) Then
				_transactionSupplyOrderID = value
				_items = Nothing
				OnPropertyChanged("TransactionSupplyOrderID")
			End If
		End Set
	End Property

	Public Overridable Property VendorName() As String
		Get
			Return _vendorName
		End Get
		Set(ByVal value As String)
			If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing)) Then
				_vendorName = value
				_items = Nothing
				OnPropertyChanged("VendorName")
			End If
		End Set
	End Property

	Public Overridable Property EntityTaxRate() As Double
		Get
			Return _entityTaxRate
		End Get
		Set(ByVal value As Double)
			' Double.MinValue means no store rate, which turns every taxable line item into an
			' error.
			If (CObj(_entityTaxRate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityTaxRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityTaxRate) IsNot Nothing)) Then
				_entityTaxRate = value
				_items = Nothing
				OnPropertyChanged("EntityTaxRate")
			End If
		End Set
	End Property

	Public Overridable Property EntityTaxDescription() As String
		Get
			Return _entityTaxDescription
		End Get
		Set(ByVal value As String)
			If (_entityTaxDescription Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entityTaxDescription.Equals(value)) OrElse (value Is Nothing AndAlso _entityTaxDescription IsNot Nothing)) Then
				_entityTaxDescription = value
				_items = Nothing
				OnPropertyChanged("EntityTaxDescription")
			End If
		End Set
	End Property

	Public Overridable Property AutoReceive() As Boolean
		Get
			Return _autoReceive
		End Get
		Set(ByVal value As Boolean)
			' Falls back to False in the reader and dictionary constructors; Validate does not
			' read it.
			If (CObj(_autoReceive) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _autoReceive.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_autoReceive) IsNot Nothing)) Then
				_autoReceive = value
				_items = Nothing
				OnPropertyChanged("AutoReceive")
			End If
		End Set
	End Property

	''' <summary>
	''' Leaves fields at their .NET defaults: Nothing for strings, zero for numbers and False, with
	''' FreightTaxAmount already 0D. EntityID and VendorID are 0, not Long.MinValue, so an instance
	''' built this way is not reported as unresolved until those sentinels are set.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns the fields directly, so no change notifications are raised and values are taken
	''' exactly as given, sentinels included. LineItems and RecordNumber are not parameters and keep
	''' their defaults.
	''' </summary>
	Public Sub New(ByVal purchaseOrderNumber As String, ByVal purchaseOrderDate As DateTime, ByVal invoiceNumber As String, ByVal storeNumber As String, ByVal entityAccountCode As String, ByVal vendorCode As String, ByVal invoiceDate As DateTime, ByVal requiredDate As DateTime, ByVal consolidatedInvoiceNumber As String, ByVal vendorAttentionName As String, ByVal taxableAmount As Decimal, ByVal nonTaxableAmount As Decimal, ByVal taxAmount As Decimal, ByVal freightAmount As Decimal, ByVal freightTaxAmount As Decimal, ByVal totalAmount As Decimal, ByVal paidAmount As Decimal, ByVal discountAmount As Decimal, ByVal taxRate As Double, ByVal vendorAddress1 As String, ByVal vendorAddress2 As String, ByVal vendorAddress3 As String, ByVal customerAddress1 As String, ByVal customerAddress2 As String, ByVal customerAddress3 As String, ByVal shipToAttention As String, ByVal shipToName As String, ByVal shipToAddress1 As String, ByVal shipToAddress2 As String, ByVal shipToAddress3 As String, ByVal comment As String, ByVal invoiceType As String, ByVal entityID As Long, ByVal entity As String, ByVal vendorID As Long, ByVal transactionSupplyOrderID As Long, ByVal vendorName As String, ByVal entityTaxRate As Double, ByVal entityTaxDescription As String, ByVal autoReceive As Boolean)
		_purchaseOrderNumber = purchaseOrderNumber
		_purchaseOrderDate = purchaseOrderDate
		_invoiceNumber = invoiceNumber
		_storeNumber = storeNumber
		_entityAccountCode = entityAccountCode
		_vendorCode = vendorCode
		_invoiceDate = invoiceDate
		_requiredDate = requiredDate
		_consolidatedInvoiceNumber = consolidatedInvoiceNumber
		_vendorAttentionName = vendorAttentionName
		_taxableAmount = taxableAmount
		_nonTaxableAmount = nonTaxableAmount
		_taxAmount = taxAmount
		_freightAmount = freightAmount
		_freightTaxAmount = freightTaxAmount
		_totalAmount = totalAmount
		_paidAmount = paidAmount
		_discountAmount = discountAmount
		_taxRate = taxRate
		_vendorAddress1 = vendorAddress1
		_vendorAddress2 = vendorAddress2
		_vendorAddress3 = vendorAddress3
		_customerAddress1 = customerAddress1
		_customerAddress2 = customerAddress2
		_customerAddress3 = customerAddress3
		_shipToAttention = shipToAttention
		_shipToName = shipToName
		_shipToAddress1 = shipToAddress1
		_shipToAddress2 = shipToAddress2
		_shipToAddress3 = shipToAddress3
		_comment = comment
		_invoiceType = invoiceType
		_entityID = entityID
		_entity = entity
		_vendorID = vendorID
		_transactionSupplyOrderID = transactionSupplyOrderID
		_vendorName = vendorName
		_entityTaxRate = entityTaxRate
		_entityTaxDescription = entityTaxDescription
		_autoReceive = autoReceive
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		' Delegates with closeAfterRead True, so the reader is closed after its current row has
		' been read.
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads only the reader's current row. The third argument is the fallback passed to
		' TryGetValueFromReader: Nothing for strings and the MinValue or DATETIME_NULL sentinels
		' that Validate detects.
		_purchaseOrderNumber = TryGetValueFromReader(Of String)(reader, "PurchaseOrderNumber", Nothing)
		_purchaseOrderDate = TryGetValueFromReader(Of DateTime)(reader, "PurchaseOrderDate", MxConstants.DATETIME_NULL)
		_invoiceNumber = TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
		_storeNumber = TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
		_entityAccountCode = TryGetValueFromReader(Of String)(reader, "EntityAccountCode", Nothing)
		_vendorCode = TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
		_invoiceDate = TryGetValueFromReader(Of DateTime)(reader, "InvoiceDate", MxConstants.DATETIME_NULL)
		_requiredDate = TryGetValueFromReader(Of DateTime)(reader, "RequiredDate", MxConstants.DATETIME_NULL)
		_consolidatedInvoiceNumber = TryGetValueFromReader(Of String)(reader, "ConsolidatedInvoiceNumber", Nothing)
		_vendorAttentionName = TryGetValueFromReader(Of String)(reader, "VendorAttentionName", Nothing)
		_taxableAmount = TryGetValueFromReader(Of Decimal)(reader, "TaxableAmount", Decimal.MinValue)
		_nonTaxableAmount = TryGetValueFromReader(Of Decimal)(reader, "NonTaxableAmount", Decimal.MinValue)
		_taxAmount = TryGetValueFromReader(Of Decimal)(reader, "TaxAmount", Decimal.MinValue)
		_freightAmount = TryGetValueFromReader(Of Decimal)(reader, "FreightAmount", Decimal.MinValue)
		' Freight tax falls back to 0D rather than to a sentinel, matching the field's
		' initializer.
		_freightTaxAmount = TryGetValueFromReader(Of Decimal)(reader, "FreightTaxAmount", 0D)
		_totalAmount = TryGetValueFromReader(Of Decimal)(reader, "TotalAmount", Decimal.MinValue)
		_paidAmount = TryGetValueFromReader(Of Decimal)(reader, "PaidAmount", Decimal.MinValue)
		_discountAmount = TryGetValueFromReader(Of Decimal)(reader, "DiscountAmount", Decimal.MinValue)
		_taxRate = TryGetValueFromReader(Of Double)(reader, "TaxRate", Double.MinValue)
		_vendorAddress1 = TryGetValueFromReader(Of String)(reader, "VendorAddress1", Nothing)
		_vendorAddress2 = TryGetValueFromReader(Of String)(reader, "VendorAddress2", Nothing)
		_vendorAddress3 = TryGetValueFromReader(Of String)(reader, "VendorAddress3", Nothing)
		_customerAddress1 = TryGetValueFromReader(Of String)(reader, "CustomerAddress1", Nothing)
		_customerAddress2 = TryGetValueFromReader(Of String)(reader, "CustomerAddress2", Nothing)
		_customerAddress3 = TryGetValueFromReader(Of String)(reader, "CustomerAddress3", Nothing)
		_shipToAttention = TryGetValueFromReader(Of String)(reader, "ShipToAttention", Nothing)
		_shipToName = TryGetValueFromReader(Of String)(reader, "ShipToName", Nothing)
		_shipToAddress1 = TryGetValueFromReader(Of String)(reader, "ShipToAddress1", Nothing)
		_shipToAddress2 = TryGetValueFromReader(Of String)(reader, "ShipToAddress2", Nothing)
		_shipToAddress3 = TryGetValueFromReader(Of String)(reader, "ShipToAddress3", Nothing)
		_comment = TryGetValueFromReader(Of String)(reader, "Comment", Nothing)
		_invoiceType = TryGetValueFromReader(Of String)(reader, "InvoiceType", Nothing)
		' The Long.MinValue fallback is what Validate reports as an unrecognised store.
		_entityID = TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
		_entity = TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
		_vendorID = TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
		_transactionSupplyOrderID = TryGetValueFromReader(Of Long)(reader, "TransactionSupplyOrderID", Long.MinValue)
		_vendorName = TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
		_entityTaxRate = TryGetValueFromReader(Of Double)(reader, "EntityTaxRate", Double.MinValue)
		_entityTaxDescription = TryGetValueFromReader(Of String)(reader, "EntityTaxDescription", Nothing)
		_autoReceive = TryGetValueFromReader(Of Boolean)(reader, "AutoReceive", False)
		' Pass False when the same reader must keep supplying rows, since closing it ends any
		' further reads.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Public Sub New(ByVal dictionary As IDictionary)
		' Same keys and sentinels as the reader constructor, except that string fallbacks are
		' String.Empty rather than Nothing. Validate treats both alike through IsNullOrEmpty, so
		' the two sources validate the same way.
		_purchaseOrderNumber = TryGetValueFromDictionary(Of String)(dictionary, "PurchaseOrderNumber", String.Empty)
		_purchaseOrderDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "PurchaseOrderDate", MxConstants.DATETIME_NULL)
		_invoiceNumber = TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
		_storeNumber = TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
		_entityAccountCode = TryGetValueFromDictionary(Of String)(dictionary, "EntityAccountCode", String.Empty)
		_vendorCode = TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
		_invoiceDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "InvoiceDate", MxConstants.DATETIME_NULL)
		_requiredDate = TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredDate", MxConstants.DATETIME_NULL)
		_consolidatedInvoiceNumber = TryGetValueFromDictionary(Of String)(dictionary, "ConsolidatedInvoiceNumber", String.Empty)
		_vendorAttentionName = TryGetValueFromDictionary(Of String)(dictionary, "VendorAttentionName", String.Empty)
		_taxableAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxableAmount", Decimal.MinValue)
		_nonTaxableAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "NonTaxableAmount", Decimal.MinValue)
		_taxAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxAmount", Decimal.MinValue)
		_freightAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "FreightAmount", Decimal.MinValue)
		_freightTaxAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "FreightTaxAmount", 0D)
		_totalAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmount", Decimal.MinValue)
		_paidAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "PaidAmount", Decimal.MinValue)
		_discountAmount = TryGetValueFromDictionary(Of Decimal)(dictionary, "DiscountAmount", Decimal.MinValue)
		_taxRate = TryGetValueFromDictionary(Of Double)(dictionary, "TaxRate", Double.MinValue)
		_vendorAddress1 = TryGetValueFromDictionary(Of String)(dictionary, "VendorAddress1", String.Empty)
		_vendorAddress2 = TryGetValueFromDictionary(Of String)(dictionary, "VendorAddress2", String.Empty)
		_vendorAddress3 = TryGetValueFromDictionary(Of String)(dictionary, "VendorAddress3", String.Empty)
		_customerAddress1 = TryGetValueFromDictionary(Of String)(dictionary, "CustomerAddress1", String.Empty)
		_customerAddress2 = TryGetValueFromDictionary(Of String)(dictionary, "CustomerAddress2", String.Empty)
		_customerAddress3 = TryGetValueFromDictionary(Of String)(dictionary, "CustomerAddress3", String.Empty)
		_shipToAttention = TryGetValueFromDictionary(Of String)(dictionary, "ShipToAttention", String.Empty)
		_shipToName = TryGetValueFromDictionary(Of String)(dictionary, "ShipToName", String.Empty)
		_shipToAddress1 = TryGetValueFromDictionary(Of String)(dictionary, "ShipToAddress1", String.Empty)
		_shipToAddress2 = TryGetValueFromDictionary(Of String)(dictionary, "ShipToAddress2", String.Empty)
		_shipToAddress3 = TryGetValueFromDictionary(Of String)(dictionary, "ShipToAddress3", String.Empty)
		_comment = TryGetValueFromDictionary(Of String)(dictionary, "Comment", String.Empty)
		_invoiceType = TryGetValueFromDictionary(Of String)(dictionary, "InvoiceType", String.Empty)
		' Numeric and date fallbacks match the reader constructor, so a missing key produces the
		' same validation messages as a missing column.
		_entityID = TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
		_entity = TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
		_vendorID = TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
		_transactionSupplyOrderID = TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSupplyOrderID", Long.MinValue)
		_vendorName = TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
		_entityTaxRate = TryGetValueFromDictionary(Of Double)(dictionary, "EntityTaxRate", Double.MinValue)
		_entityTaxDescription = TryGetValueFromDictionary(Of String)(dictionary, "EntityTaxDescription", String.Empty)
		_autoReceive = TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoReceive", False)
	End Sub

	Public Sub New(ByVal source As TransactionSupplyOrderImport)
		' Copies through the property setters, so each value differing from the new object's
		' defaults raises OnPropertyChanged. LineItems, RecordNumber, the flags, the validator and
		' the validation state are not copied.
		Me.PurchaseOrderNumber = source.PurchaseOrderNumber
		Me.PurchaseOrderDate = source.PurchaseOrderDate
		Me.InvoiceNumber = source.InvoiceNumber
		Me.StoreNumber = source.StoreNumber
		Me.EntityAccountCode = source.EntityAccountCode
		Me.VendorCode = source.VendorCode
		Me.InvoiceDate = source.InvoiceDate
		Me.RequiredDate = source.RequiredDate
		Me.ConsolidatedInvoiceNumber = source.ConsolidatedInvoiceNumber
		Me.VendorAttentionName = source.VendorAttentionName
		Me.TaxableAmount = source.TaxableAmount
		Me.NonTaxableAmount = source.NonTaxableAmount
		Me.TaxAmount = source.TaxAmount
		Me.FreightAmount = source.FreightAmount
		Me.FreightTaxAmount = source.FreightTaxAmount
		Me.TotalAmount = source.TotalAmount
		Me.PaidAmount = source.PaidAmount
		Me.DiscountAmount = source.DiscountAmount
		Me.TaxRate = source.TaxRate
		Me.VendorAddress1 = source.VendorAddress1
		Me.VendorAddress2 = source.VendorAddress2
		Me.VendorAddress3 = source.VendorAddress3
		Me.CustomerAddress1 = source.CustomerAddress1
		Me.CustomerAddress2 = source.CustomerAddress2
		Me.CustomerAddress3 = source.CustomerAddress3
		Me.ShipToAttention = source.ShipToAttention
		Me.ShipToName = source.ShipToName
		Me.ShipToAddress1 = source.ShipToAddress1
		Me.ShipToAddress2 = source.ShipToAddress2
		Me.ShipToAddress3 = source.ShipToAddress3
		Me.Comment = source.Comment
		Me.InvoiceType = source.InvoiceType
		' EntityID starts at 0 on the new object, so copying a Long.MinValue sentinel counts as a
		' change and raises a notification.
		Me.EntityID = source.EntityID
		Me.Entity = source.Entity
		Me.VendorID = source.VendorID
		Me.TransactionSupplyOrderID = source.TransactionSupplyOrderID
		Me.VendorName = source.VendorName
		Me.EntityTaxRate = source.EntityTaxRate
		Me.EntityTaxDescription = source.EntityTaxDescription
		Me.AutoReceive = source.AutoReceive
	End Sub

	<XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			' Built once from the fields and reused until a setter clears it. Constructors write
			' fields directly, but the cache starts as Nothing, so the first read already reflects
			' them.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				' Keys equal the property names and each appears once, because Dictionary.Add
				' throws on a repeated key.
				_items.Add("PurchaseOrderNumber", _purchaseOrderNumber)
				_items.Add("PurchaseOrderDate", _purchaseOrderDate)
				_items.Add("InvoiceNumber", _invoiceNumber)
				_items.Add("StoreNumber", _storeNumber)
				_items.Add("EntityAccountCode", _entityAccountCode)
				_items.Add("VendorCode", _vendorCode)
				_items.Add("InvoiceDate", _invoiceDate)
				_items.Add("RequiredDate", _requiredDate)
				_items.Add("ConsolidatedInvoiceNumber", _consolidatedInvoiceNumber)
				_items.Add("VendorAttentionName", _vendorAttentionName)
				_items.Add("TaxableAmount", _taxableAmount)
				_items.Add("NonTaxableAmount", _nonTaxableAmount)
				_items.Add("TaxAmount", _taxAmount)
				_items.Add("FreightAmount", _freightAmount)
				_items.Add("FreightTaxAmount", _freightTaxAmount)
				_items.Add("TotalAmount", _totalAmount)
				_items.Add("PaidAmount", _paidAmount)
				_items.Add("DiscountAmount", _discountAmount)
				_items.Add("TaxRate", _taxRate)
				_items.Add("VendorAddress1", _vendorAddress1)
				_items.Add("VendorAddress2", _vendorAddress2)
				_items.Add("VendorAddress3", _vendorAddress3)
				_items.Add("CustomerAddress1", _customerAddress1)
				_items.Add("CustomerAddress2", _customerAddress2)
				_items.Add("CustomerAddress3", _customerAddress3)
				_items.Add("ShipToAttention", _shipToAttention)
				_items.Add("ShipToName", _shipToName)
				_items.Add("ShipToAddress1", _shipToAddress1)
				_items.Add("ShipToAddress2", _shipToAddress2)
				_items.Add("ShipToAddress3", _shipToAddress3)
				_items.Add("Comment", _comment)
				_items.Add("InvoiceType", _invoiceType)
				' Values are read from the fields at build time, so sentinels such as
				' Long.MinValue appear here as they are.
				_items.Add("EntityID", _entityID)
				_items.Add("Entity", _entity)
				_items.Add("VendorID", _vendorID)
				_items.Add("TransactionSupplyOrderID", _transactionSupplyOrderID)
				_items.Add("VendorName", _vendorName)
				_items.Add("EntityTaxRate", _entityTaxRate)
				_items.Add("EntityTaxDescription", _entityTaxDescription)
				_items.Add("AutoReceive", _autoReceive)
			End If
			Return _items
		End Get
	End Property

	''' <summary>
	''' Returns one shared instance with every field set to its missing-value sentinel. It is never
	''' copied, so a property set on it is seen by every later caller.
	''' </summary>
	Public Shared ReadOnly Property Empty() As TransactionSupplyOrderImport
		Get
			If _empty Is Nothing Then
				_empty = New TransactionSupplyOrderImport()
				With _empty
					' Values are assigned through the setters, so each change raises
					' OnPropertyChanged on the shared instance while it is being built.
					.PurchaseOrderNumber = String.Empty
					.PurchaseOrderDate = MxConstants.DATETIME_NULL
					.InvoiceNumber = String.Empty
					.StoreNumber = String.Empty
					.EntityAccountCode = String.Empty
					.VendorCode = String.Empty
					.InvoiceDate = MxConstants.DATETIME_NULL
					.RequiredDate = MxConstants.DATETIME_NULL
					.ConsolidatedInvoiceNumber = String.Empty
					.VendorAttentionName = String.Empty
					.TaxableAmount = Decimal.MinValue
					.NonTaxableAmount = Decimal.MinValue
					.TaxAmount = Decimal.MinValue
					.FreightAmount = Decimal.MinValue
					' Freight tax is 0D here too, matching the constructors rather than the
					' Decimal.MinValue used for the other amounts.
					.FreightTaxAmount = 0D
					.TotalAmount = Decimal.MinValue
					.PaidAmount = Decimal.MinValue
					.DiscountAmount = Decimal.MinValue
					.TaxRate = Double.MinValue
					.VendorAddress1 = String.Empty
					.VendorAddress2 = String.Empty
					.VendorAddress3 = String.Empty
					.CustomerAddress1 = String.Empty
					.CustomerAddress2 = String.Empty
					.CustomerAddress3 = String.Empty
					.ShipToAttention = String.Empty
					.ShipToName = String.Empty
					.ShipToAddress1 = String.Empty
					.ShipToAddress2 = String.Empty
					.ShipToAddress3 = String.Empty
					.Comment = String.Empty
					.InvoiceType = String.Empty
					' With Long.MinValue IDs and empty codes, this instance would fail Validate as
					' an unresolved store and vendor.
					.EntityID = Long.MinValue
					.Entity = String.Empty
					.VendorID = Long.MinValue
					.TransactionSupplyOrderID = Long.MinValue
					.VendorName = String.Empty
					.EntityTaxRate = Double.MinValue
					.EntityTaxDescription = String.Empty
					.AutoReceive = False
				End With
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Builds a new collection on each call by looking up PropertyInfo entries by name through
	''' reflection, in the same order as Items. GetProperty returns Nothing for a name it cannot
	''' find, so a renamed property would pass Nothing to Add.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim props As New PropertyInfoCollection
		' The lookups use this exact type, so properties added by a subclass are not included.
		Dim t As Type = GetType(TransactionSupplyOrderImport)
		props.Add(t.GetProperty("PurchaseOrderNumber"))
		props.Add(t.GetProperty("PurchaseOrderDate"))
		props.Add(t.GetProperty("InvoiceNumber"))
		props.Add(t.GetProperty("StoreNumber"))
		props.Add(t.GetProperty("EntityAccountCode"))
		props.Add(t.GetProperty("VendorCode"))
		props.Add(t.GetProperty("InvoiceDate"))
		props.Add(t.GetProperty("RequiredDate"))
		props.Add(t.GetProperty("ConsolidatedInvoiceNumber"))
		props.Add(t.GetProperty("VendorAttentionName"))
		props.Add(t.GetProperty("TaxableAmount"))
		props.Add(t.GetProperty("NonTaxableAmount"))
		props.Add(t.GetProperty("TaxAmount"))
		props.Add(t.GetProperty("FreightAmount"))
		props.Add(t.GetProperty("FreightTaxAmount"))
		props.Add(t.GetProperty("TotalAmount"))
		props.Add(t.GetProperty("PaidAmount"))
		props.Add(t.GetProperty("DiscountAmount"))
		props.Add(t.GetProperty("TaxRate"))
		props.Add(t.GetProperty("VendorAddress1"))
		props.Add(t.GetProperty("VendorAddress2"))
		props.Add(t.GetProperty("VendorAddress3"))
		props.Add(t.GetProperty("CustomerAddress1"))
		props.Add(t.GetProperty("CustomerAddress2"))
		props.Add(t.GetProperty("CustomerAddress3"))
		props.Add(t.GetProperty("ShipToAttention"))
		props.Add(t.GetProperty("ShipToName"))
		props.Add(t.GetProperty("ShipToAddress1"))
		props.Add(t.GetProperty("ShipToAddress2"))
		props.Add(t.GetProperty("ShipToAddress3"))
		props.Add(t.GetProperty("Comment"))
		props.Add(t.GetProperty("InvoiceType"))
		props.Add(t.GetProperty("EntityID"))
		props.Add(t.GetProperty("Entity"))
		props.Add(t.GetProperty("VendorID"))
		props.Add(t.GetProperty("TransactionSupplyOrderID"))
		props.Add(t.GetProperty("VendorName"))
		props.Add(t.GetProperty("EntityTaxRate"))
		props.Add(t.GetProperty("EntityTaxDescription"))
		props.Add(t.GetProperty("AutoReceive"))
		Return props
	End Function

	''' <summary>
	''' Returns the same list as PropertyInformation, so reader-based mapping sees the same
	''' properties in the same order as everything else.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
End Class
