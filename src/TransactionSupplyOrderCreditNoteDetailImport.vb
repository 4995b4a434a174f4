' Holds one line of an imported supply-order credit note and decides whether the line can be used.
' That covers the vendor and internal item codes, quantities, prices, tax, resolved item IDs and
' the target supply-order detail. Fields are filled by one of the constructors (data reader,
' dictionary, explicit arguments or another instance) or through the property setters. Each setter
' raises a change notification and discards the cached Items dictionary so it is rebuilt on the
' next read. IsValid runs Validate on its first read and caches the outcome, with errors and
' warnings collected in ValidationErrors. Missing numbers are carried as MinValue sentinels, which
' Validate tests for and the shared Empty instance uses.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Messaging
Imports Brinofen.Common
Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Domain
Imports Brinofen.Common.EventTypes
Imports Brinofen.Common.Data
Imports Brinofen.Common.Utility

''' <summary>
''' Marked Serializable, so its instance fields travel with a serialized copy, including the cached
''' validation result. The XmlIgnore attributes below keep only Translations and Items out of XML
''' serialization.
''' </summary>
<Serializable()> _
Public Class TransactionSupplyOrderCreditNoteDetailImport
    Inherits EntityBase
    Implements IImportable
    ''' <summary>
    ''' Meaningful only once _hasBeenValidated is True; IsValid makes sure Validate has run before
    ''' returning it.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Created with the instance and handed out as is by ValidationErrors, so messages Validate
    ''' adds appear in any list a caller already holds.
    ''' </summary>
    Private _validationErrors As MxEventList = New MxEventList()
    Private _validator As IValidator
    ''' <summary>
    ''' Guards Validate so it runs at most once per instance; no setter clears it.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' The two record numbers only fill message text. HeaderRecordNumber goes in the Import Record
    ''' slot and RecordNumber in the Line Item slot, so 3 and 7 give "Import Record #3, Line Item
    ''' #7: Missing Vendor Item Code".
    ''' </summary>
    Private _recordNumber As Integer
    Private _headerRecordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True and changes only when a caller sets FieldCountCorrect; none of Validate's checks
    ''' read it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True

    ''' <summary>
    ''' Not part of IImportable. In this class it is used only inside Validate's messages to tie the
    ''' line to its header record.
    ''' </summary>
    Property HeaderRecordNumber As Integer
        Get
            Return _headerRecordNumber
        End Get
        Set(value As Integer)
            _headerRecordNumber = value
        End Set
    End Property

    <XmlIgnore()> _
    Property Translations As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Returns a new empty dictionary on every read, and the setter discards its argument.
            ' Anything a caller adds to the returned dictionary is lost.
            Return New Dictionary(Of String, String)
        End Get
        Set(value As Dictionary(Of String, String))
            '  do nothing
        End Set
    End Property

    Property RecordNumber As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(value As Integer)
            _recordNumber = value
        End Set
    End Property

    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        ' An import line reports no entity ID; Nothing here is the empty Nullable(Of Long).
        Return Nothing
    End Function

    ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            ' Every instance reports the same empty identifier, so callers cannot tell lines apart
            ' by it.
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Starts False and changes only when a caller sets it.
    ''' </summary>
    Property RecordImported As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' Stores and returns whatever validator a caller assigns; it starts as Nothing.
    ''' </summary>
    Public Property ExternalValidator As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(value As IValidator)
            _validator = value
        End Set
    End Property

    ReadOnly Property IsValid As Boolean Implements IValidatable.IsValid
        Get
            ' The first read triggers Validate; later reads return the cached result even if
            ' properties change afterwards, because setters never reset _hasBeenValidated.
            ' Populate every field before the first read.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ReadOnly Property ValidationErrors As MxEventList Implements IValidatable.ValidationErrors
        Get
            ' Returns the live list rather than a copy. Reading it does not trigger validation, so
            ' it stays empty until IsValid has been read once.
            Return _validationErrors
        End Get
    End Property

    Property FieldCountCorrect As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Starts from valid and lets each hard check switch _isValid off; warnings go into the same
    ''' list but leave _isValid True. No check stops early, so one line can collect several errors
    ''' and warnings in a single pass.
    ''' </summary>
    Private Sub Validate()
        _isValid = True

        ' Nothing and an empty string both count as a missing vendor code.
        If String.IsNullOrEmpty(VendorItemCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Missing Vendor Item Code", HeaderRecordNumber, RecordNumber)))
        End If
        ' Long.MinValue is the value the reader and dictionary constructors and Empty put in
        ' ItemID when none came in, so here it means the vendor code did not resolve to an item.
        ' The message embeds VendorItemCode, which is empty when the previous check also failed.
        If ItemID = Long.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Unrecognised Vendor Item Code {2} ", HeaderRecordNumber, RecordNumber, VendorItemCode)))
        End If
        ' The mapping check runs only when an internal ItemCode was supplied: the item resolved
        ' from it must be the item resolved from the vendor code. If both IDs are still
        ' Long.MinValue they compare equal and no error is added.
        If Not String.IsNullOrEmpty(ItemCode) Then
            If ItemCodeItemID <> VendorCodeItemID Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Vendors Item Code {2} does not Map to provided Item Code {3}", HeaderRecordNumber, RecordNumber, VendorItemCode, ItemCode)))
            End If
        End If
        ' Double.MinValue marks a quantity that was not supplied; in that case the amount
        ' cross-check in the Else branch is skipped.
        If (CreditQuantity = Double.MinValue) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Missing Order Quantity", HeaderRecordNumber, RecordNumber)))
        Else
            ' In VB, Decimal times Double is evaluated as Double, and the comparison is exact.
            ' With quantity 2 and unit price 5.25 the product is 10.5, so an amount of 10.50
            ' passes and 10.00 adds a warning. The line stays valid either way.
            If (CreditAmount <> CreditQuantity * CreditUnitPrice) Then
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}, Line Item #{1}: Invoice Value does not equal Invoice Quantity * Unit Price", HeaderRecordNumber, RecordNumber)))
            End If
        End If
        ' Warns only for a taxable line with a non-zero amount and exactly zero tax; TaxableFlag
        ' True, amount 12.00 and tax 0 warns. A missing tax holds Decimal.MinValue rather than
        ' zero, so it does not trigger this warning, while a missing amount (Decimal.MinValue)
        ' counts as non-zero.
        If (TaxableFlag AndAlso CreditAmount <> 0 AndAlso CreditTaxAmount = 0D) Then
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}, Line Item #{1}: Taxable item has zero tax", HeaderRecordNumber, RecordNumber)))
        End If
        ' Set last so the cached result reflects every check above.
        _hasBeenValidated = True
    End Sub

    ''' <summary>
    ''' Vendor Item Code for Credit Note line. Foreign key to Nominal.
    ''' </summary>
    Overridable Property VendorItemCode As String
        Get
            Return _vendorItemCode
        End Get
        Set(value As String)
            ' Change test for reference fields: the first clause covers Nothing to a value, the
            ' third a value to Nothing, and the second a changed non-null value. The second is
            ' reached with a Nothing old value only when value is also Nothing, where its AndAlso
            ' stops first. String.Equals is ordinal and case-sensitive, so "ab" to "AB" counts as
            ' a change; an equal value raises no event and keeps the Items cache.
            If (_vendorItemCode Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not _vendorItemCode.Equals(value)) OrElse _
                (value Is Nothing AndAlso _vendorItemCode IsNot Nothing) Then
                _vendorItemCode = value
                ' Clearing the cache makes the next Items read rebuild from current fields;
                ' without it Items would keep reporting the old value.
                _items = Nothing
                OnPropertyChanged("VendorItemCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hidden from debugger variable windows so only the property shows; the same attribute is
    ''' repeated on each backing field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorItemCode As String

    ''' <summary>
    ''' Item Code for Credit Note line. Foreign key to Nominal.
    ''' </summary>
    Overridable Property ItemCode As String
        Get
            Return _itemCode
        End Get
        Set(value As String)
            ' A non-empty ItemCode is what switches on the ItemCodeItemID versus VendorCodeItemID
            ' check in Validate.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse _
                (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String

    ''' <summary>
    ''' Credit Quantity of Item to be credited back from supply order. Can be 0 if amount given only
    ''' </summary>
    Overridable Property CreditQuantity As Double
        Get
            Return _creditQuantity
        End Get
        Set(value As Double)
            ' For value types CObj boxes the value, and a boxed value is never Nothing, so the
            ' first and third clauses are always False. The test reduces to Not
            ' _creditQuantity.Equals(value).
            If (CObj(_creditQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _creditQuantity.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_creditQuantity) IsNot Nothing) Then
                _creditQuantity = value
                _items = Nothing
                OnPropertyChanged("CreditQuantity")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _creditQuantity As Double

    ''' <summary>
    ''' Invoice Quantity of Item to be checked against Credit Quantity. Can be 0 if amount given only
    ''' </summary>
    Overridable Property InvoiceQuantity As Double
        Get
            Return _invoiceQuantity
        End Get
        Set(value As Double)
            If (CObj(_invoiceQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _invoiceQuantity.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_invoiceQuantity) IsNot Nothing) Then
                _invoiceQuantity = value
                _items = Nothing
                OnPropertyChanged("InvoiceQuantity")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceQuantity As Double

    ''' <summary>
    ''' The purchase Unit for the quantity and unit price -different from inventory unit
    ''' </summary>
    Overridable Property PurchaseUnit As String
        Get
            Return _purchaseUnit
        End Get
        Set(value As String)
            If (_purchaseUnit Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not _purchaseUnit.Equals(value)) OrElse _
                (value Is Nothing AndAlso _purchaseUnit IsNot Nothing) Then
                _purchaseUnit = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _purchaseUnit As String

    ''' <summary>
    ''' Unit Price of Item on Credit Note. Can be 0 if amount given
    ''' </summary>
    Overridable Property CreditUnitPrice As Decimal
        Get
            Return _creditUnitPrice
        End Get
        Set(value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so changing 5.2 to 5.20
            ' raises no change and keeps the cache.
            If (CObj(_creditUnitPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _creditUnitPrice.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_creditUnitPrice) IsNot Nothing) Then
                _creditUnitPrice = value
                _items = Nothing
                OnPropertyChanged("CreditUnitPrice")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _creditUnitPrice As Decimal

    ''' <summary>
    ''' Credit Amount of the line Item. Have to tally with Quantity and Unit Price. A quantity of 0 is possible for extra charges
    ''' </summary>
    Overridable Property CreditAmount As Decimal
        Get
            Return _creditAmount
        End Get
        Set(value As Decimal)
            If (CObj(_creditAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _creditAmount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_creditAmount) IsNot Nothing) Then
                _creditAmount = value
                _items = Nothing
                OnPropertyChanged("CreditAmount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _creditAmount As Decimal

    ''' <summary>
    ''' Tax amount Credit Note Item. Is set directly from the import whatever the system says the Taxable tax rate ocould/should be on the existing invoice
    ''' </summary>
    Overridable Property CreditTaxAmount As Decimal
        Get
            Return _creditTaxAmount
        End Get
        Set(value As Decimal)
            If (CObj(_creditTaxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _creditTaxAmount.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_creditTaxAmount) IsNot Nothing) Then
                _creditTaxAmount = value
                _items = Nothing
                OnPropertyChanged("CreditTaxAmount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _creditTaxAmount As Decimal

    ''' <summary>
    ''' The Taxable flag Read from the existing correspondingly indexed Invoice 
    ''' </summary>
    Overridable Property TaxableFlag As Boolean
        Get
            Return _taxableFlag
        End Get
        Set(value As Boolean)
            If (CObj(_taxableFlag) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _taxableFlag.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_taxableFlag) IsNot Nothing) Then
                _taxableFlag = value
                _items = Nothing
                OnPropertyChanged("TaxableFlag")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxableFlag As Boolean

    ''' <summary>
    ''' Reason for credit on supply order item
    ''' </summary>
    Overridable Property Reason As String
        Get
            Return _reason
        End Get
        Set(value As String)
            If (_reason Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not _reason.Equals(value)) OrElse _
                (value Is Nothing AndAlso _reason IsNot Nothing) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reason As String

    ''' <summary>
    ''' The Item ID of the source tem on the invoice being credited
    ''' </summary>
    Overridable Property ItemID As Long
        Get
            ' Validate treats Long.MinValue here as a vendor code that did not resolve to an item.
            Return _itemID
        End Get
        Set(value As Long)
            If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long

    ''' <summary>
    ''' The Item Code Item ID of the Item code for the Item on the invoice or supply order
    ''' </summary>
    Overridable Property ItemCodeItemID As Long
        Get
            Return _itemCodeItemID
        End Get
        Set(value As Long)
            ' Validate compares this ID with VendorCodeItemID, but only when ItemCode is
            ' non-empty.
            If (CObj(_itemCodeItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _itemCodeItemID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_itemCodeItemID) IsNot Nothing) Then
                _itemCodeItemID = value
                _items = Nothing
                OnPropertyChanged("ItemCodeItemID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCodeItemID As Long

    ''' <summary>
    ''' The Vendor Code Item ID of the vendor code for the Item on the invoice or supply order specified by the vendor
    ''' </summary>
    Overridable Property VendorCodeItemID As Long
        Get
            Return _vendorCodeItemID
        End Get
        Set(value As Long)
            If (CObj(_vendorCodeItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _vendorCodeItemID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_vendorCodeItemID) IsNot Nothing) Then
                _vendorCodeItemID = value
                _items = Nothing
                OnPropertyChanged("VendorCodeItemID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorCodeItemID As Long

    ''' <summary>
    ''' The Item Code object for the Main item object on the invoice or supply order
    ''' </summary>
    Overridable Property ItemCodeForOrder As String
        Get
            Return _itemCodeForOrder
        End Get
        Set(value As String)
            If (_itemCodeForOrder Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not _itemCodeForOrder.Equals(value)) OrElse _
                (value Is Nothing AndAlso _itemCodeForOrder IsNot Nothing) Then
                _itemCodeForOrder = value
                _items = Nothing
                OnPropertyChanged("ItemCodeForOrder")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCodeForOrder As String

    ''' <summary>
    ''' Description of item being recorded
    ''' </summary>
    Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse _
                (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String

    ''' <summary>
    ''' Inventory Unit of stock that the Item belongs to
    ''' </summary>
    Overridable Property InventoryUnit As String
        Get
            Return _inventoryUnit
        End Get
        Set(value As String)
            If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse _
                (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse _
                (value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnit As String

    ''' <summary>
    ''' Quantity of inventory unit item on invoice
    ''' </summary>
    Overridable Property AdjustedQty As Double
        Get
            Return _adjustedQty
        End Get
        Set(value As Double)
            If (CObj(_adjustedQty) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _adjustedQty.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_adjustedQty) IsNot Nothing) Then
                _adjustedQty = value
                _items = Nothing
                OnPropertyChanged("AdjustedQty")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _adjustedQty As Double

    ''' <summary>
    ''' Inventory unit cost based on purchasing unit price on invoice
    ''' </summary>
    Overridable Property InventoryUnitCost As Decimal
        Get
            Return _inventoryUnitCost
        End Get
        Set(value As Decimal)
            If (CObj(_inventoryUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _inventoryUnitCost.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_inventoryUnitCost) IsNot Nothing) Then
                _inventoryUnitCost = value
                _items = Nothing
                OnPropertyChanged("InventoryUnitCost")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inventoryUnitCost As Decimal

    ''' <summary>
    ''' The Supply Order Detail ID for the detail to be credited back
    ''' </summary>
    Overridable Property TransactionSupplyOrderDetailID As Long
        Get
            Return _transactionSupplyOrderDetailID
        End Get
        Set(value As Long)
            If (CObj(_transactionSupplyOrderDetailID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _transactionSupplyOrderDetailID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_transactionSupplyOrderDetailID) IsNot Nothing) Then
                _transactionSupplyOrderDetailID = value
                _items = Nothing
                OnPropertyChanged("TransactionSupplyOrderDetailID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0 rather than a MinValue sentinel. Empty also uses 0, and the reader and
    ''' dictionary constructors pass this field's current value, so a missing detail ID shows as 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderDetailID As Long = 0

    ''' <summary>
    ''' One-to-many relationship : TransactionSupplyOrderCreditNoteDetailImport * --- TransactionMemoType
    ''' </summary>
    Overridable Property TransactionCreditMemoTypeId As System.Nullable(Of Long)
        Get
            Return _transactionCreditMemoTypeId
        End Get
        Set(value As System.Nullable(Of Long))
            ' Covers every transition: no value to a value via the first clause, and from a value
            ' via the second. There, DirectCast boxes an empty Nullable to Nothing, so old 5 to
            ' Nothing gives 5.Equals(Nothing) = False and counts as a change. Nothing to Nothing
            ' matches neither clause and raises no event.
            If (Not _transactionCreditMemoTypeId.HasValue AndAlso value.HasValue) _
                OrElse (_transactionCreditMemoTypeId.HasValue AndAlso Not _transactionCreditMemoTypeId.Value.Equals(DirectCast(value, Object))) Then
                _transactionCreditMemoTypeId = value
                _items = Nothing
                OnPropertyChanged("TransactionCreditMemoTypeId")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCreditMemoTypeId As System.Nullable(Of Long)

    ''' <summary>
    ''' Cache behind Items; Nothing means it must be rebuilt. Every setter resets it, while
    ''' constructors write fields directly and leave it Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Sub New()
        ' Leaves numeric fields at language defaults (0, False) rather than MinValue sentinels, so
        ' ItemID 0 and CreditQuantity 0 pass Validate's sentinel checks.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Construct a fully populated TransactionSupplyOrderCreditNoteDetailImport object
    ''' </summary>
    Public Sub New(vendorItemCode As String, _
                itemCode As String, _
                creditQuantity As Double, _
                invoiceQuantity As Double, _
                purchaseUnit As String, _
                creditUnitPrice As Decimal, _
                creditAmount As Decimal, _
                creditTaxAmount As Decimal, _
                taxableFlag As Boolean, _
                reason As String, _
                itemID As Long, _
                itemCodeItemID As Long, _
                vendorCodeItemID As Long, _
                itemCodeForOrder As String, _
                description As String, _
                inventoryUnit As String, _
                adjustedQty As Double, _
                inventoryUnitCost As Decimal, _
                transactionSupplyOrderDetailID As Long, _
                transactionCreditMemoTypeId As System.Nullable(Of Long))
        ' Writes backing fields directly, so no change notifications are raised; validation waits
        ' for the first IsValid read.
        _vendorItemCode = vendorItemCode
        _itemCode = itemCode
        _creditQuantity = creditQuantity
        _invoiceQuantity = invoiceQuantity
        _purchaseUnit = purchaseUnit
        _creditUnitPrice = creditUnitPrice
        _creditAmount = creditAmount
        _creditTaxAmount = creditTaxAmount
        _taxableFlag = taxableFlag
        _reason = reason
        _itemID = itemID
        _itemCodeItemID = itemCodeItemID
        _vendorCodeItemID = vendorCodeItemID
        _itemCodeForOrder = itemCodeForOrder
        _description = description
        _inventoryUnit = inventoryUnit
        _adjustedQty = adjustedQty
        _inventoryUnitCost = inventoryUnitCost
        _transactionSupplyOrderDetailID = transactionSupplyOrderDetailID
        _transactionCreditMemoTypeId = transactionCreditMemoTypeId
    End Sub

    Public Sub New(reader As IDataReader)
        ' Closes the reader once loaded; use the two-argument overload when the caller still needs
        ' the reader afterwards.
        Me.New(reader, True)
    End Sub

    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        ' String, Boolean, detail-ID and memo-type reads pass the field's current value as the
        ' third argument, which here is still its type default (Nothing, False, 0 or no value).
        ' Numeric reads pass the MinValue sentinels that Validate and Empty use.
        _vendorItemCode = DataHelper.TryGetValueFromReader(reader, "VendorItemCode", _vendorItemCode)
        _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", _itemCode)
        _creditQuantity = DataHelper.TryGetValueFromReader(reader, "CreditQuantity", Double.MinValue)
        _invoiceQuantity = DataHelper.TryGetValueFromReader(reader, "InvoiceQuantity", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromReader(reader, "PurchaseUnit", _purchaseUnit)
        _creditUnitPrice = DataHelper.TryGetValueFromReader(reader, "CreditUnitPrice", Decimal.MinValue)
        _creditAmount = DataHelper.TryGetValueFromReader(reader, "CreditAmount", Decimal.MinValue)
        _creditTaxAmount = DataHelper.TryGetValueFromReader(reader, "CreditTaxAmount", Decimal.MinValue)
        _taxableFlag = DataHelper.TryGetValueFromReader(reader, "TaxableFlag", _taxableFlag)
        _reason = DataHelper.TryGetValueFromReader(reader, "Reason", _reason)
        _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
        _itemCodeItemID = DataHelper.TryGetValueFromReader(reader, "ItemCodeItemID", Long.MinValue)
        _vendorCodeItemID = DataHelper.TryGetValueFromReader(reader, "VendorCodeItemID", Long.MinValue)
        _itemCodeForOrder = DataHelper.TryGetValueFromReader(reader, "ItemCodeForOrder", _itemCodeForOrder)
        _description = DataHelper.TryGetValueFromReader(reader, "Description", _description)
        _inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", _inventoryUnit)
        _adjustedQty = DataHelper.TryGetValueFromReader(reader, "AdjustedQty", Double.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromReader(reader, "InventoryUnitCost", Decimal.MinValue)
        _transactionSupplyOrderDetailID = DataHelper.TryGetValueFromReader(reader, "TransactionSupplyOrderDetailID", _transactionSupplyOrderDetailID)
        _transactionCreditMemoTypeId = DataHelper.TryGetValueFromReader(reader, "TransactionCreditMemoTypeId", _transactionCreditMemoTypeId)
        ' With closeAfterRead False the reader stays open and closing it is left to the caller.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(dictionary As IDictionary)
        ' Strings pass String.Empty as the third argument here, rather than the field's current
        ' value as the reader constructor does. Validate still reports an empty vendor code as
        ' missing.
        _vendorItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "VendorItemCode", String.Empty)
        _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _creditQuantity = DataHelper.TryGetValueFromDictionary(dictionary, "CreditQuantity", Double.MinValue)
        _invoiceQuantity = DataHelper.TryGetValueFromDictionary(dictionary, "InvoiceQuantity", Double.MinValue)
        _purchaseUnit = DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseUnit", String.Empty)
        _creditUnitPrice = DataHelper.TryGetValueFromDictionary(dictionary, "CreditUnitPrice", Decimal.MinValue)
        _creditAmount = DataHelper.TryGetValueFromDictionary(dictionary, "CreditAmount", Decimal.MinValue)
        _creditTaxAmount = DataHelper.TryGetValueFromDictionary(dictionary, "CreditTaxAmount", Decimal.MinValue)
        ' TaxableFlag, the detail ID and the memo type pass their current field values, as in the
        ' reader constructor.
        _taxableFlag = DataHelper.TryGetValueFromDictionary(dictionary, "TaxableFlag", _taxableFlag)
        _reason = DataHelper.TryGetValueFromDictionary(dictionary, "Reason", String.Empty)
        _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
        _itemCodeItemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCodeItemID", Long.MinValue)
        _vendorCodeItemID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorCodeItemID", Long.MinValue)
        _itemCodeForOrder = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCodeForOrder", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
        _adjustedQty = DataHelper.TryGetValueFromDictionary(dictionary, "AdjustedQty", Double.MinValue)
        _inventoryUnitCost = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitCost", Decimal.MinValue)
        _transactionSupplyOrderDetailID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSupplyOrderDetailID", _transactionSupplyOrderDetailID)
        _transactionCreditMemoTypeId = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCreditMemoTypeId", _transactionCreditMemoTypeId)
    End Sub

    Public Sub New(source As TransactionSupplyOrderCreditNoteDetailImport)
        ' Copies through the setters, so each value differing from the new instance's default
        ' raises PropertyChanged. Header and record numbers, RecordImported, FieldCountCorrect,
        ' the external validator and validation results are not copied, so the copy validates
        ' afresh.
        VendorItemCode = source.VendorItemCode
        ItemCode = source.ItemCode
        CreditQuantity = source.CreditQuantity
        InvoiceQuantity = source.InvoiceQuantity
        PurchaseUnit = source.PurchaseUnit
        CreditUnitPrice = source.CreditUnitPrice
        CreditAmount = source.CreditAmount
        CreditTaxAmount = source.CreditTaxAmount
        TaxableFlag = source.TaxableFlag
        Reason = source.Reason
        ItemID = source.ItemID
        ItemCodeItemID = source.ItemCodeItemID
        VendorCodeItemID = source.VendorCodeItemID
        ItemCodeForOrder = source.ItemCodeForOrder
        Description = source.Description
        InventoryUnit = source.InventoryUnit
        AdjustedQty = source.AdjustedQty
        InventoryUnitCost = source.InventoryUnitCost
        TransactionSupplyOrderDetailID = source.TransactionSupplyOrderDetailID
        TransactionCreditMemoTypeId = source.TransactionCreditMemoTypeId
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Built on first read and reused until a setter clears _items. Keys are the property
            ' names in the same order as PropertyInformation. Values are boxed when the dictionary
            ' is built, so later field changes appear only after a rebuild.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorItemCode", _vendorItemCode)
                _items.Add("ItemCode", _itemCode)
                _items.Add("CreditQuantity", _creditQuantity)
                _items.Add("InvoiceQuantity", _invoiceQuantity)
                _items.Add("PurchaseUnit", _purchaseUnit)
                _items.Add("CreditUnitPrice", _creditUnitPrice)
                _items.Add("CreditAmount", _creditAmount)
                _items.Add("CreditTaxAmount", _creditTaxAmount)
                _items.Add("TaxableFlag", _taxableFlag)
                _items.Add("Reason", _reason)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCodeItemID", _itemCodeItemID)
                _items.Add("VendorCodeItemID", _vendorCodeItemID)
                _items.Add("ItemCodeForOrder", _itemCodeForOrder)
                _items.Add("Description", _description)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("AdjustedQty", _adjustedQty)
                _items.Add("InventoryUnitCost", _inventoryUnitCost)
                _items.Add("TransactionSupplyOrderDetailID", _transactionSupplyOrderDetailID)
                _items.Add("TransactionCreditMemoTypeId", _transactionCreditMemoTypeId)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty As TransactionSupplyOrderCreditNoteDetailImport
        Get
            ' One shared instance is created on first read and returned on every later call, so
            ' changes made to it are seen by all callers.
            If _empty Is Nothing Then
                _empty = New TransactionSupplyOrderCreditNoteDetailImport
                ' Assigned through the setters using the same sentinels as the constructors.
                ' Traced through Validate, Empty is invalid with three errors: missing vendor
                ' code, unrecognised code (ItemID is Long.MinValue) and missing quantity. The
                ' mapping, amount and tax checks are skipped because ItemCode is empty, the
                ' quantity is the sentinel and TaxableFlag is False.
                With _empty
                    .VendorItemCode = String.Empty
                    .ItemCode = String.Empty
                    .CreditQuantity = Double.MinValue
                    .InvoiceQuantity = Double.MinValue
                    .PurchaseUnit = String.Empty
                    .CreditUnitPrice = Decimal.MinValue
                    .CreditAmount = Decimal.MinValue
                    .CreditTaxAmount = Decimal.MinValue
                    .TaxableFlag = False
                    .Reason = String.Empty
                    .ItemID = Long.MinValue
                    .ItemCodeItemID = Long.MinValue
                    .VendorCodeItemID = Long.MinValue
                    .ItemCodeForOrder = String.Empty
                    .Description = String.Empty
                    .InventoryUnit = String.Empty
                    .AdjustedQty = Double.MinValue
                    .InventoryUnitCost = Decimal.MinValue
                    .TransactionSupplyOrderDetailID = 0
                    .TransactionCreditMemoTypeId = Nothing
                End With
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionSupplyOrderCreditNoteDetailImport

    ''' <summary>
    ''' Provides property information for the TransactionSupplyOrderCreditNoteDetailImport Type
    ''' </summary>
    ''' <returns>PropertyInfoCollection</returns>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Properties are looked up by name in the same order as Items and the constructors.
        ' Type.GetProperty returns Nothing for a name that does not match, so these strings must
        ' stay in step with the property names.
        Dim propertyInfo = New PropertyInfoCollection
        Dim type As Type = GetType(TransactionSupplyOrderCreditNoteDetailImport)
        propertyInfo.Add(type.GetProperty("VendorItemCode"))
        propertyInfo.Add(type.GetProperty("ItemCode"))
        propertyInfo.Add(type.GetProperty("CreditQuantity"))
        propertyInfo.Add(type.GetProperty("InvoiceQuantity"))
        propertyInfo.Add(type.GetProperty("PurchaseUnit"))
        propertyInfo.Add(type.GetProperty("CreditUnitPrice"))
        propertyInfo.Add(type.GetProperty("CreditAmount"))
        propertyInfo.Add(type.GetProperty("CreditTaxAmount"))
        propertyInfo.Add(type.GetProperty("TaxableFlag"))
        propertyInfo.Add(type.GetProperty("Reason"))
        propertyInfo.Add(type.GetProperty("ItemID"))
        propertyInfo.Add(type.GetProperty("ItemCodeItemID"))
        propertyInfo.Add(type.GetProperty("VendorCodeItemID"))
        propertyInfo.Add(type.GetProperty("ItemCodeForOrder"))
        propertyInfo.Add(type.GetProperty("Description"))
        propertyInfo.Add(type.GetProperty("InventoryUnit"))
        propertyInfo.Add(type.GetProperty("AdjustedQty"))
        propertyInfo.Add(type.GetProperty("InventoryUnitCost"))
        propertyInfo.Add(type.GetProperty("TransactionSupplyOrderDetailID"))
        propertyInfo.Add(type.GetProperty("TransactionCreditMemoTypeId"))
        Return propertyInfo
    End Function

    ''' <summary>
    ''' Provides property information for the TransactionSupplyOrderCreditNoteDetailImport Type that differs when used with a reader
    ''' </summary>
    ''' <returns>PropertyInfoCollection</returns>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' No reader-specific differences exist, so this returns a fresh collection built by
        ' PropertyInformation.
        Return PropertyInformation()
    End Function

End Class
