' Holds one invoice reconciliation record, which can be loaded from a data reader, a dictionary or
' another instance, and checked as one row of an import. Twenty-eight backing fields sit behind
' change-tracking properties. Any real change clears the cached Items dictionary and raises a
' notification, so Items and PropertyInformation must list the same names as the properties.
' Import support keeps its own state apart from those fields: a record number, a field-count flag,
' and a validation result that is computed once, on the first read of IsValid, with an optional
' external validator run last. A shared Empty instance holds the sentinel values that the data
' constructors also use as fallbacks, and the + operator sums only the three total amounts.
Imports System.Collections.Generic
Imports System.Text
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.DataAbstraction
Imports Brinofen.Common.Data

''' <summary>
''' Combines a data entity, whose persisted fields follow the change-tracking pattern below, with
''' the IImportable contract used when records come from an import source.
''' </summary>
<Serializable()> Public Class Invoice
    Inherits EntityBase
    Implements IImportable

#Region " Members "
    ''' <summary>
    ''' Result of the single Validate run. It only means something once _hasBeenValidated is True,
    ''' and IsValid makes sure of that before returning it.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Created with the instance and only appended to by Validate. Validate sets _hasBeenValidated
    ''' on both of its normal exits, so IsValid calls it once and the messages are not added twice.
    ''' </summary>
    Private _validationErrors As MxEventList = New MxEventList
    ''' <summary>
    ''' Optional extra check supplied through ExternalValidator. It receives the whole invoice and
    ''' is consulted only after every built-in check has passed.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Once True, nothing in this class sets it back, so later edits to InvoiceNumber or the other
    ''' checked fields do not change what IsValid reports.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Assigned from outside through RecordNumber and used only to number validation messages. It
    ''' is zero until then, so messages read "Import Record #0" if it is never set.
    ''' </summary>
    Private _recordNumber As Integer
    ''' <summary>
    ''' Backing list for LineItems. It is outside Items, PropertyInformation and change
    ''' notification, so replacing or editing it does not clear the Items cache.
    ''' </summary>
    Private _lineItems As List(Of InvoiceReconciliationDetail)
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True, so a record fails the field-count check only when FieldCountCorrect is
    ''' explicitly set to False.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Lazily built name-to-value snapshot of the persisted fields. Every setter that changes a
    ''' value resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Sets only the three totals, straight into the fields, so no PropertyChanged is raised. Every
    ''' other field keeps its type default (zero numbers and IDs, Nothing strings, False flags), not
    ''' the sentinels used by Empty and the data constructors.
    ''' </summary>
    Public Sub New(ByVal totalAmountGross As Decimal, ByVal totalAmountNet As Decimal, ByVal totalAmountTax As Decimal)
        _totalAmountGross = totalAmountGross
        _totalAmountNet = totalAmountNet
        _totalAmountTax = totalAmountTax
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property BankAccount As String
        Get
            ' Long.MinValue is the fallback the data constructors and Empty use for
            ' AccountsLinkID, and it yields an empty string. Otherwise the two names are joined,
            ' e.g. FinancialInstitution "North" and BankAccountTitle "Operating" give "North:
            ' Operating". An invoice from the parameterless constructor has AccountsLinkID 0, so
            ' it takes the joined branch and, with both strings Nothing, returns ": ".
            If AccountsLinkID = Long.MinValue Then
                Return ""
            End If
            Return $"{FinancialInstitution}: {BankAccountTitle}"
        End Get
    End Property

    Public Property LineItems As List(Of InvoiceReconciliationDetail)
        Get
            ' Created on first read, so after LineItems is set to Nothing the next read returns a
            ' fresh empty list rather than Nothing.
            If _lineItems Is Nothing Then
                _lineItems = New List(Of InvoiceReconciliationDetail)
            End If
            Return _lineItems
        End Get
        Set(ByVal value As List(Of InvoiceReconciliationDetail))
            _lineItems = value
        End Set
    End Property

    Public Property IsMatchedAsBoolean() As Boolean
        Get
            ' Only exactly 1 counts as matched. The Short.MinValue fallback used by the data
            ' constructors and Empty, and any other number, read as False.
            Return IsMatched = 1
        End Get
        Set(ByVal value As Boolean)
            ' Writes go through IsMatched, so the change test, cache reset and "IsMatched"
            ' notification apply. No notification is raised under the name IsMatchedAsBoolean.
            If value Then
                IsMatched = 1
            Else
                IsMatched = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this member out of XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overloads Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary, so entries a caller adds are not kept, and
            ' the setter stores nothing.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property

#Region "IImportable"

    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Widens EntityID to Long?. Because EntityID is a plain Long, the result always has a value,
    ''' including the Long.MinValue fallback, and is never Nothing.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return EntityID
    End Function

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' Builds a one-line label such as "Invoice No: A17 | Invoice Date: <date> | Vendor:
            ' North". The date is formatted with the current culture's default DateTime format,
            ' and Nothing strings appear as empty text.
            Dim sb As New StringBuilder
            sb.Append($"Invoice No: {InvoiceNumber} | ")
            sb.Append($"Invoice Date: {InvoiceDate} | ")
            sb.Append($"Vendor: {VendorName}")

            Return sb.ToString

        End Get
    End Property

    ''' <summary>
    ''' Plain flag kept for the import contract; nothing in this class reads or sets it.
    ''' </summary>
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given and read only inside Validate. A validator assigned after IsValid was first
    ''' read is never consulted.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            ' Validation is lazy and runs once, so the first read of IsValid fixes the result for
            ' the rest of the instance's life.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Empty until IsValid is first read, because only Validate adds to it.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    Private Sub Validate()

        ' Starts from valid and lets each failed check clear it. The checks do not stop at the
        ' first failure, so every missing field is reported in the same run.
        _isValid = True

        ' A wrong field count ends validation at once and adds no message. For such a record
        ' ValidationErrors stays empty, and the reason shows only through FieldCountCorrect.
        If Not _fieldCountCorrect Then
            _isValid = False
            ' Set here as well because Exit Sub skips the final assignment. Without it, every read
            ' of IsValid would run this method again.
            _hasBeenValidated = True
            Exit Sub
        End If

        ' Example: record 7 with a date equal to MxConstants.DATE_NULL and an empty invoice number
        ' ends with IsValid False and two messages, "Import Record #7: Missing Date" and "Import
        ' Record #7: Missing Invoice Number".
        If InvoiceDate = MxConstants.DATE_NULL Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, $"Import Record #{RecordNumber}: Missing Date"))
        End If

        ' IsNullOrEmpty treats Nothing (the reader fallback) and String.Empty (the dictionary and
        ' Empty fallback) alike, so both sources fail here the same way. A value of only spaces
        ' passes.
        If String.IsNullOrEmpty(InvoiceNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, $"Import Record #{RecordNumber}: Missing Invoice Number"))
        End If

        ' Store number is required on every record, external or not.
        If String.IsNullOrEmpty(StoreNumber) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, $"Import Record #{RecordNumber}: Missing Store Number"))
        End If

        ' Vendor code is required only when IsExternal is False. An external invoice passes with
        ' no vendor code.
        If Not IsExternal AndAlso String.IsNullOrEmpty(VendorCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, $"Import Record #{RecordNumber}: Missing Vendor Code"))
        End If

        ' The external validator runs only when every built-in check passed, so it never sees a
        ' record already known to be invalid. Its Boolean replaces _isValid outright, and nothing
        ' is added to ValidationErrors here when it returns False.
        If _isValid AndAlso _validator IsNot Nothing Then
            _isValid = _validator.Validate(Me)
        End If

        _hasBeenValidated = True

    End Sub

#End Region

#End Region

#Region " Operators "

    ''' <summary>
    ''' Sums only gross, net and tax into a new instance. Every other field keeps the parameterless
    ''' constructor's type defaults. Example: totals 100/80/20 plus 50/40/10 give 150/120/30. Both
    ''' operands must be non-Nothing, since their properties are read directly. The initializer goes
    ''' through the setters, so the new object raises notifications before any handler can be
    ''' attached to it.
    ''' </summary>
    Public Shared Operator +(ByVal a As Invoice, ByVal b As Invoice) As Invoice
        Return New Invoice With {.TotalAmountGross = a.TotalAmountGross + b.TotalAmountGross,
                                 .TotalAmountNet = a.TotalAmountNet + b.TotalAmountNet,
                                 .TotalAmountTax = a.TotalAmountTax + b.TotalAmountTax}
    End Operator

#End Region

#Region " Properties "
    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields from the debugger's variable windows, so
    ''' only the public properties appear there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceReconciliationID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderNumber As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _consolidatedInvoiceNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalAmountNet As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalAmountTax As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalAmountGross As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isMatched As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceComments As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dueDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isExternal As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _createDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountsLinkID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _financialInstitution As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bankAccountTitle As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _payAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _payDifferenceReason As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedAmountGross As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedAmountTax As Decimal = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentInvoiceReconciliationID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isParent As Boolean = False

    ''' <summary>
    ''' Every persisted property is Overridable. A subclass override that does not call MyBase also
    ''' skips the cache reset and the notification.
    ''' </summary>
    Public Overridable Property InvoiceReconciliationID() As Long
        Get
            Return _invoiceReconciliationID
        End Get
        Set(ByVal value As Long)
            ' Every setter follows the same rule. It acts only on a real change, drops
            ' the Items cache, and then raises PropertyChanged under the exact property name.
            ' Assigning the current value does neither.
            If Not _invoiceReconciliationID.Equals(value) Then
                _invoiceReconciliationID = value
                ' The cache is cleared before the notification, so a handler that reads Items
                ' while being notified gets a snapshot rebuilt with the new value.
                _items = Nothing
                OnPropertyChanged("InvoiceReconciliationID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateTime.Equals compares ticks only, so assigning the same instant with a different Kind is
    ''' not a change and the stored Kind stays as it was.
    ''' </summary>
    Public Overridable Property InvoiceDate() As DateTime
        Get
            Return _invoiceDate
        End Get
        Set(ByVal value As DateTime)
            If Not _invoiceDate.Equals(value) Then
                _invoiceDate = value
                _items = Nothing
                OnPropertyChanged("InvoiceDate")
            End If
        End Set
    End Property
    Public Overridable Property OrderNumber() As Long
        Get
            Return _orderNumber
        End Get
        Set(ByVal value As Long)
            If Not _orderNumber.Equals(value) Then
                _orderNumber = value
                _items = Nothing
                OnPropertyChanged("OrderNumber")
            End If
        End Set
    End Property
    Public Overridable Property ConsolidatedInvoiceNumber() As String
        Get
            Return _consolidatedInvoiceNumber
        End Get
        Set(ByVal value As String)
            ' The three clauses cover Nothing to text, text to different text, and text to
            ' Nothing. Their order keeps Equals from ever running on a Nothing field, and Nothing
            ' replaced by Nothing is no change. String.Equals is ordinal and case-sensitive, so
            ' "a17" to "A17" counts as a change.
            If (_consolidatedInvoiceNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _consolidatedInvoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso _consolidatedInvoiceNumber IsNot Nothing) Then
                _consolidatedInvoiceNumber = value
                _items = Nothing
                OnPropertyChanged("ConsolidatedInvoiceNumber")
            End If
        End Set
    End Property
    Public Overridable Property InvoiceNumber() As String
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal value As String)
            ' Same three-way test as above. InvoiceNumber also feeds validation and
            ' RecordIdentifier, but changing it after IsValid was read does not revalidate.
            If (_invoiceNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
                _invoiceNumber = value
                _items = Nothing
                OnPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property
    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal value As String)
            ' Editing VendorCode after validation leaves the earlier result in place, even though
            ' Validate requires it for non-external invoices.
            If (_vendorCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing) Then
                _vendorCode = value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property
    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            If Not _vendorID.Equals(value) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If Not _entityID.Equals(value) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    Public Overridable Property TotalAmountNet() As Decimal
        Get
            Return _totalAmountNet
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so assigning 10.50 over 10.5 is not a change,
            ' no notification is raised, and the stored scale stays as it was.
            If Not _totalAmountNet.Equals(value) Then
                _totalAmountNet = value
                _items = Nothing
                OnPropertyChanged("TotalAmountNet")
            End If
        End Set
    End Property
    Public Overridable Property TotalAmountTax() As Decimal
        Get
            Return _totalAmountTax
        End Get
        Set(ByVal value As Decimal)
            If Not _totalAmountTax.Equals(value) Then
                _totalAmountTax = value
                _items = Nothing
                OnPropertyChanged("TotalAmountTax")
            End If
        End Set
    End Property
    Public Overridable Property TotalAmountGross() As Decimal
        Get
            Return _totalAmountGross
        End Get
        Set(ByVal value As Decimal)
            If Not _totalAmountGross.Equals(value) Then
                _totalAmountGross = value
                _items = Nothing
                OnPropertyChanged("TotalAmountGross")
            End If
        End Set
    End Property
    Public Overridable Property IsMatched() As Short
        Get
            Return _isMatched
        End Get
        Set(ByVal value As Short)
            ' Writes made through IsMatchedAsBoolean also arrive here, so they notify under
            ' "IsMatched".
            If Not _isMatched.Equals(value) Then
                _isMatched = value
                _items = Nothing
                OnPropertyChanged("IsMatched")
            End If
        End Set
    End Property
    Public Overridable Property InvoiceComments() As String
        Get
            Return _invoiceComments
        End Get
        Set(ByVal value As String)
            If (_invoiceComments Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _invoiceComments.Equals(value)) OrElse (value Is Nothing AndAlso _invoiceComments IsNot Nothing) Then
                _invoiceComments = value
                _items = Nothing
                OnPropertyChanged("InvoiceComments")
            End If
        End Set
    End Property
    Public Overridable Property DueDate() As DateTime
        Get
            Return _dueDate
        End Get
        Set(ByVal value As DateTime)
            If Not _dueDate.Equals(value) Then
                _dueDate = value
                _items = Nothing
                OnPropertyChanged("DueDate")
            End If
        End Set
    End Property
    Public Overridable Property IsExternal() As Boolean
        Get
            Return _isExternal
        End Get
        Set(ByVal value As Boolean)
            ' Switches whether Validate requires VendorCode, but only for a validation that has
            ' not run yet.
            If Not _isExternal.Equals(value) Then
                _isExternal = value
                _items = Nothing
                OnPropertyChanged("IsExternal")
            End If
        End Set
    End Property
    Public Overridable Property CreateDate() As DateTime
        Get
            Return _createDate
        End Get
        Set(ByVal value As DateTime)
            If Not _createDate.Equals(value) Then
                _createDate = value
                _items = Nothing
                OnPropertyChanged("CreateDate")
            End If
        End Set
    End Property
    Public Overridable Property AccountsLinkID() As Long
        Get
            Return _accountsLinkID
        End Get
        Set(ByVal value As Long)
            ' BankAccount is derived from this field and the two name fields. None of their
            ' setters raises a notification under "BankAccount", so bindings to it are not
            ' refreshed by these events.
            If Not _accountsLinkID.Equals(value) Then
                _accountsLinkID = value
                _items = Nothing
                OnPropertyChanged("AccountsLinkID")
            End If
        End Set
    End Property
    Public Overridable Property FinancialInstitution() As String
        Get
            Return _financialInstitution
        End Get
        Set(ByVal value As String)
            If (_financialInstitution Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _financialInstitution.Equals(value)) OrElse (value Is Nothing AndAlso _financialInstitution IsNot Nothing) Then
                _financialInstitution = value
                _items = Nothing
                OnPropertyChanged("FinancialInstitution")
            End If
        End Set
    End Property
    Public Overridable Property BankAccountTitle() As String
        Get
            Return _bankAccountTitle
        End Get
        Set(ByVal value As String)
            If (_bankAccountTitle Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _bankAccountTitle.Equals(value)) OrElse (value Is Nothing AndAlso _bankAccountTitle IsNot Nothing) Then
                _bankAccountTitle = value
                _items = Nothing
                OnPropertyChanged("BankAccountTitle")
            End If
        End Set
    End Property
    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal value As String)
            If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing) Then
                _vendorName = value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other amounts, the data constructors and Empty fall back to Decimal.MinValue
    ''' here, not zero, so totals computed over PayAmount need to leave that value out.
    ''' </summary>
    Public Overridable Property PayAmount() As Decimal
        Get
            Return _payAmount
        End Get
        Set(ByVal value As Decimal)
            If Not _payAmount.Equals(value) Then
                _payAmount = value
                _items = Nothing
                OnPropertyChanged("PayAmount")
            End If
        End Set
    End Property
    Public Overridable Property PayDifferenceReason() As String
        Get
            Return _payDifferenceReason
        End Get
        Set(ByVal value As String)
            If (_payDifferenceReason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _payDifferenceReason.Equals(value)) OrElse (value Is Nothing AndAlso _payDifferenceReason IsNot Nothing) Then
                _payDifferenceReason = value
                _items = Nothing
                OnPropertyChanged("PayDifferenceReason")
            End If
        End Set
    End Property
    Public Overridable Property ExpectedAmountGross() As Decimal
        Get
            Return _expectedAmountGross
        End Get
        Set(ByVal value As Decimal)
            If Not _expectedAmountGross.Equals(value) Then
                _expectedAmountGross = value
                _items = Nothing
                OnPropertyChanged("ExpectedAmountGross")
            End If
        End Set
    End Property
    Public Overridable Property ExpectedAmountTax() As Decimal
        Get
            Return _expectedAmountTax
        End Get
        Set(ByVal value As Decimal)
            If Not _expectedAmountTax.Equals(value) Then
                _expectedAmountTax = value
                _items = Nothing
                OnPropertyChanged("ExpectedAmountTax")
            End If
        End Set
    End Property
    Public Overridable Property ParentInvoiceReconciliationID() As Long
        Get
            Return _parentInvoiceReconciliationID
        End Get
        Set(ByVal value As Long)
            ' Set independently of IsParent; nothing in this class keeps the two consistent.
            If Not _parentInvoiceReconciliationID.Equals(value) Then
                _parentInvoiceReconciliationID = value
                _items = Nothing
                OnPropertyChanged("ParentInvoiceReconciliationID")
            End If
        End Set
    End Property
    Public Overridable Property IsParent() As Boolean
        Get
            Return _isParent
        End Get
        Set(ByVal value As Boolean)
            If Not _isParent.Equals(value) Then
                _isParent = value
                _items = Nothing
                OnPropertyChanged("IsParent")
            End If
        End Set
    End Property
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every persisted field at its type default and the import fields at their declared
    ''' values. The "no value" sentinels used elsewhere (Long.MinValue, MxConstants.DATETIME_NULL)
    ''' are applied only by Empty and the data constructors.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes straight into the fields, so no PropertyChanged is raised, and the Items cache, still
    ''' Nothing, is built on first read. Arguments must follow the declared order, since many
    ''' neighbours share a type and a swap still compiles.
    ''' </summary>
    Public Sub New(invoiceReconciliationID As Long, invoiceDate As DateTime, orderNumber As Long, consolidatedInvoiceNumber As String, invoiceNumber As String, vendorCode As String, vendorID As Long, entityID As Long, storeNumber As String, totalAmountNet As Decimal, totalAmountTax As Decimal, totalAmountGross As Decimal, isMatched As Short, invoiceComments As String, dueDate As DateTime, isExternal As Boolean, createDate As DateTime, accountsLinkID As Long, financialInstitution As String, bankAccountTitle As String, vendorName As String, entity As String, payAmount As Decimal, payDifferenceReason As String, expectedAmountGross As Decimal, expectedAmountTax As Decimal, parentInvoiceReconciliationID As Long, isParent As Boolean)
        MyBase.New()
        _invoiceReconciliationID = invoiceReconciliationID
        _invoiceDate = invoiceDate
        _orderNumber = orderNumber
        _consolidatedInvoiceNumber = consolidatedInvoiceNumber
        _invoiceNumber = invoiceNumber
        _vendorCode = vendorCode
        _vendorID = vendorID
        _entityID = entityID
        _storeNumber = storeNumber
        _totalAmountNet = totalAmountNet
        _totalAmountTax = totalAmountTax
        _totalAmountGross = totalAmountGross
        _isMatched = isMatched
        _invoiceComments = invoiceComments
        _dueDate = dueDate
        _isExternal = isExternal
        _createDate = createDate
        _accountsLinkID = accountsLinkID
        _financialInstitution = financialInstitution
        _bankAccountTitle = bankAccountTitle
        _vendorName = vendorName
        _entity = entity
        _payAmount = payAmount
        _payDifferenceReason = payDifferenceReason
        _expectedAmountGross = expectedAmountGross
        _expectedAmountTax = expectedAmountTax
        _parentInvoiceReconciliationID = parentInvoiceReconciliationID
        _isParent = isParent
    End Sub

    Public Sub New(reader As IDataReader)
        ' Closes the reader once the fields are read. A closed reader cannot be read further, so a
        ' caller that still needs it uses the overload with closeAfterRead False.
        Me.New(reader, True)
    End Sub

    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        MyBase.New()
        ' Each third argument is the fallback handed to DataHelper for that column: Long.MinValue
        ' for IDs and OrderNumber, MxConstants.DATETIME_NULL for dates, Nothing for strings, zero
        ' for most amounts, and False for flags.
        _invoiceReconciliationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "InvoiceReconciliationID", Long.MinValue)
        _invoiceDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "InvoiceDate", MxConstants.DATETIME_NULL)
        _orderNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "OrderNumber", Long.MinValue)
        _consolidatedInvoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "ConsolidatedInvoiceNumber", Nothing)
        _invoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
        _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        _vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _totalAmountNet = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalAmountNet", Decimal.Zero)
        _totalAmountTax = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalAmountTax", Decimal.Zero)
        _totalAmountGross = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalAmountGross", Decimal.Zero)
        ' With the Short.MinValue fallback, IsMatchedAsBoolean reads False for a row that supplies
        ' no IsMatched value.
        _isMatched = DataHelper.TryGetValueFromReader(Of Short)(reader, "IsMatched", Short.MinValue)
        _invoiceComments = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceComments", Nothing)
        _dueDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DueDate", MxConstants.DATETIME_NULL)
        _isExternal = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsExternal", False)
        _createDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CreateDate", MxConstants.DATETIME_NULL)
        _accountsLinkID = DataHelper.TryGetValueFromReader(Of Long)(reader, "AccountsLinkID", Long.MinValue)
        _financialInstitution = DataHelper.TryGetValueFromReader(Of String)(reader, "FinancialInstitution", Nothing)
        _bankAccountTitle = DataHelper.TryGetValueFromReader(Of String)(reader, "BankAccountTitle", Nothing)
        _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
        _payAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PayAmount", Decimal.MinValue)
        _payDifferenceReason = DataHelper.TryGetValueFromReader(Of String)(reader, "PayDifferenceReason", Nothing)
        _expectedAmountGross = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ExpectedAmountGross", Decimal.Zero)
        _expectedAmountTax = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ExpectedAmountTax", Decimal.Zero)
        _parentInvoiceReconciliationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ParentInvoiceReconciliationID", Long.MinValue)
        _isParent = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsParent", False)
        ' Closing comes only after every field has been read. Moving it earlier would leave the
        ' remaining reads working on a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(dictionary As IDictionary)
        MyBase.New()
        ' Uses the same keys and numeric fallbacks as the reader constructor, but missing strings
        ' become String.Empty, except FinancialInstitution and BankAccountTitle, which stay
        ' Nothing. Validate treats both alike, while direct comparisons with Nothing do not. The
        ' dictionary is only read.
        _invoiceReconciliationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "InvoiceReconciliationID", Long.MinValue)
        _invoiceDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "InvoiceDate", MxConstants.DATETIME_NULL)
        _orderNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "OrderNumber", Long.MinValue)
        _consolidatedInvoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ConsolidatedInvoiceNumber", String.Empty)
        _invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
        _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        _vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _totalAmountNet = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmountNet", Decimal.Zero)
        _totalAmountTax = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmountTax", Decimal.Zero)
        _totalAmountGross = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmountGross", Decimal.Zero)
        _isMatched = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "IsMatched", Short.MinValue)
        _invoiceComments = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceComments", String.Empty)
        _dueDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DueDate", MxConstants.DATETIME_NULL)
        _isExternal = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsExternal", False)
        _createDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CreateDate", MxConstants.DATETIME_NULL)
        _accountsLinkID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "AccountsLinkID", Long.MinValue)
        _financialInstitution = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FinancialInstitution", Nothing)
        _bankAccountTitle = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BankAccountTitle", Nothing)
        _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
        _payAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PayAmount", Decimal.MinValue)
        _payDifferenceReason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PayDifferenceReason", String.Empty)
        _expectedAmountGross = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExpectedAmountGross", Decimal.Zero)
        _expectedAmountTax = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ExpectedAmountTax", Decimal.Zero)
        _parentInvoiceReconciliationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ParentInvoiceReconciliationID", Long.MinValue)
        _isParent = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsParent", False)
    End Sub

    Public Sub New(source As Invoice)
        MyBase.New()
        ' Copies through the property setters rather than the fields, so the new instance raises
        ' PropertyChanged for each value that differs from its defaults; a zero total or False
        ' flag raises nothing. LineItems, RecordNumber, the validator and validation state are not
        ' copied, and source must not be Nothing.
        InvoiceReconciliationID = source.InvoiceReconciliationID
        InvoiceDate = source.InvoiceDate
        OrderNumber = source.OrderNumber
        ConsolidatedInvoiceNumber = source.ConsolidatedInvoiceNumber
        InvoiceNumber = source.InvoiceNumber
        VendorCode = source.VendorCode
        VendorID = source.VendorID
        EntityID = source.EntityID
        StoreNumber = source.StoreNumber
        TotalAmountNet = source.TotalAmountNet
        TotalAmountTax = source.TotalAmountTax
        TotalAmountGross = source.TotalAmountGross
        IsMatched = source.IsMatched
        InvoiceComments = source.InvoiceComments
        DueDate = source.DueDate
        IsExternal = source.IsExternal
        CreateDate = source.CreateDate
        AccountsLinkID = source.AccountsLinkID
        FinancialInstitution = source.FinancialInstitution
        BankAccountTitle = source.BankAccountTitle
        VendorName = source.VendorName
        Entity = source.Entity
        PayAmount = source.PayAmount
        PayDifferenceReason = source.PayDifferenceReason
        ExpectedAmountGross = source.ExpectedAmountGross
        ExpectedAmountTax = source.ExpectedAmountTax
        ParentInvoiceReconciliationID = source.ParentInvoiceReconciliationID
        IsParent = source.IsParent
    End Sub

#End Region

#Region " Overrides "
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built from the backing fields on first read after any change, one entry per
            ' property, in the same order as PropertyInformation. A setter that changes a value
            ' sets _items to Nothing, so the next read reflects current values.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                ' Keys must match the property names exactly, the same strings PropertyInformation
                ' looks up. Dictionary.Add throws on a duplicate key, so a repeated name fails on
                ' the first read.
                _items.Add("InvoiceReconciliationID", _invoiceReconciliationID)
                _items.Add("InvoiceDate", _invoiceDate)
                _items.Add("OrderNumber", _orderNumber)
                _items.Add("ConsolidatedInvoiceNumber", _consolidatedInvoiceNumber)
                _items.Add("InvoiceNumber", _invoiceNumber)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("VendorID", _vendorID)
                _items.Add("EntityID", _entityID)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("TotalAmountNet", _totalAmountNet)
                _items.Add("TotalAmountTax", _totalAmountTax)
                _items.Add("TotalAmountGross", _totalAmountGross)
                _items.Add("IsMatched", _isMatched)
                _items.Add("InvoiceComments", _invoiceComments)
                _items.Add("DueDate", _dueDate)
                _items.Add("IsExternal", _isExternal)
                _items.Add("CreateDate", _createDate)
                _items.Add("AccountsLinkID", _accountsLinkID)
                _items.Add("FinancialInstitution", _financialInstitution)
                _items.Add("BankAccountTitle", _bankAccountTitle)
                _items.Add("VendorName", _vendorName)
                _items.Add("Entity", _entity)
                _items.Add("PayAmount", _payAmount)
                _items.Add("PayDifferenceReason", _payDifferenceReason)
                _items.Add("ExpectedAmountGross", _expectedAmountGross)
                _items.Add("ExpectedAmountTax", _expectedAmountTax)
                _items.Add("ParentInvoiceReconciliationID", _parentInvoiceReconciliationID)
                _items.Add("IsParent", _isParent)
            End If
            ' The cached dictionary itself is returned, so a caller that edits it changes what
            ' later readers see until the next setter clears the cache. The fields are never
            ' updated from it.
            Return _items
        End Get
    End Property

#End Region

#Region " Shared Properties "

    ''' <summary>
    ''' Holds the single Empty instance once it has been built; being Shared, it is common to all
    ''' code that uses Invoice.Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As Invoice
    Public Shared ReadOnly Property [Empty]() As Invoice
        Get
            ' Created on first read and reused afterwards. The same object is returned every time,
            ' so a change made through Empty is seen by every later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New Invoice
                With emptyInstance
                    ' Set through the properties, so only values that differ from the type
                    ' defaults raise notifications. The string sentinels match the dictionary
                    ' constructor, with FinancialInstitution and BankAccountTitle left Nothing,
                    ' and AccountsLinkID at Long.MinValue makes BankAccount return an empty
                    ' string.
                    .InvoiceReconciliationID = Long.MinValue
                    .InvoiceDate = MxConstants.DATETIME_NULL
                    .OrderNumber = Long.MinValue
                    .ConsolidatedInvoiceNumber = String.Empty
                    .InvoiceNumber = String.Empty
                    .VendorCode = String.Empty
                    .VendorID = Long.MinValue
                    .EntityID = Long.MinValue
                    .StoreNumber = String.Empty
                    .TotalAmountNet = Decimal.Zero
                    .TotalAmountTax = Decimal.Zero
                    .TotalAmountGross = Decimal.Zero
                    .IsMatched = Short.MinValue
                    .InvoiceComments = String.Empty
                    .DueDate = MxConstants.DATETIME_NULL
                    .IsExternal = False
                    .CreateDate = MxConstants.DATETIME_NULL
                    .AccountsLinkID = Long.MinValue
                    .FinancialInstitution = Nothing
                    .BankAccountTitle = Nothing
                    .VendorName = String.Empty
                    .Entity = String.Empty
                    .PayAmount = Decimal.MinValue
                    .PayDifferenceReason = String.Empty
                    .ExpectedAmountGross = Decimal.Zero
                    .ExpectedAmountTax = Decimal.Zero
                    .ParentInvoiceReconciliationID = Long.MinValue
                    .IsParent = False
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Looks up each persisted property by name and returns a new collection on every call, in the
    ''' same order as Items. Shadows hides any same-named shared member of EntityBase, so the result
    ''' depends on whether the call is made through Invoice or through the base type.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        With GetType(Invoice)
            ' Type.GetProperty returns Nothing for a name that does not exist, so renaming a
            ' property without updating its string here passes Nothing to Add instead of failing
            ' at the lookup.
            properties.Add(.GetProperty("InvoiceReconciliationID"))
            properties.Add(.GetProperty("InvoiceDate"))
            properties.Add(.GetProperty("OrderNumber"))
            properties.Add(.GetProperty("ConsolidatedInvoiceNumber"))
            properties.Add(.GetProperty("InvoiceNumber"))
            properties.Add(.GetProperty("VendorCode"))
            properties.Add(.GetProperty("VendorID"))
            properties.Add(.GetProperty("EntityID"))
            properties.Add(.GetProperty("StoreNumber"))
            properties.Add(.GetProperty("TotalAmountNet"))
            properties.Add(.GetProperty("TotalAmountTax"))
            properties.Add(.GetProperty("TotalAmountGross"))
            properties.Add(.GetProperty("IsMatched"))
            properties.Add(.GetProperty("InvoiceComments"))
            properties.Add(.GetProperty("DueDate"))
            properties.Add(.GetProperty("IsExternal"))
            properties.Add(.GetProperty("CreateDate"))
            properties.Add(.GetProperty("AccountsLinkID"))
            properties.Add(.GetProperty("FinancialInstitution"))
            properties.Add(.GetProperty("BankAccountTitle"))
            properties.Add(.GetProperty("VendorName"))
            properties.Add(.GetProperty("Entity"))
            properties.Add(.GetProperty("PayAmount"))
            properties.Add(.GetProperty("PayDifferenceReason"))
            properties.Add(.GetProperty("ExpectedAmountGross"))
            properties.Add(.GetProperty("ExpectedAmountTax"))
            properties.Add(.GetProperty("ParentInvoiceReconciliationID"))
            properties.Add(.GetProperty("IsParent"))
        End With
        Return properties
    End Function

    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns exactly the same list, so the reader metadata and the full property metadata
        ' cannot drift apart.
        Return PropertyInformation()
    End Function

#End Region

End Class
