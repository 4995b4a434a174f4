' Holds one petty-cash transaction as typed fields, with change-notifying properties, four ways to
' construct it, a lazily built name-to-value dictionary and a shared blank instance. Data comes in
' through the field-by-field constructor, a data-reader row or a dictionary, and each of these
' writes the fields directly. Later edits go through the property setters, which raise
' PropertyChanged only on a real change and discard the cached Items dictionary. Items rebuilds
' that dictionary from the fields on its next read, so after a setter call it shows the new value.
' Empty and PropertyInformation are shared helpers that use the same thirty-two names as the
' constructors and Items.
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports System.ComponentModel


Namespace CashManagement

''' <summary>
''' Represents the TransactionPettyCash information.
''' </summary>
<Serializable()> _
Public Class TransactionPettyCash
    Inherits EntityBase

#Region " Fields "

    ''' <summary>
    ''' Every backing field except _items is hidden from debugger variable windows, so the debugger
    ''' shows the public properties instead of listing each value twice.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionpettyCashId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityTypeId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ownerEntityId As Long
    ''' <summary>
    ''' String fields start as Nothing under the parameterless constructor, but the dictionary
    ''' constructor and Empty give String.Empty. Code that tests for "no value" must handle both.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fiscalYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _periodNo As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactioncashDepositId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _supplier As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comments As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gLAccountNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gLAccountName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactiondate As System.DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _linkType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _linkId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxable As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkIDName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _registerId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pettyCashTypeID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pettyCashType As String
    ''' <summary>
    ''' The explicit 0 matches the default a Double gets anyway. It mirrors the 0 fallback used for
    ''' GST in both data constructors and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gST As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalAmount As Double = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalCount As Integer = 0
    ''' <summary>
    ''' ShiftNumber uses Long.MinValue as its no-value marker elsewhere in this class, unlike
    ''' ShiftID.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftNumber As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As System.DateTime
    ''' <summary>
    ''' ShiftID falls back to 0 in both data constructors and in Empty, not to Long.MinValue as the
    ''' other Long ids do. A check for a missing shift id must therefore test for 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cashierID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cashierName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pettyCashSubTypeID As Integer
    ''' <summary>
    ''' This is the cache behind Items. Nothing means "rebuild on next read"; every setter resets
    ''' it, and the constructors leave it at Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region


#Region " Properties "

    ''' <summary>
    ''' Gets/sets the transactionpettyCashId.
    ''' </summary>
    ''' <value>Long. TransactionpettyCashId of this TransactionPettyCash.</value>
    Public Overridable Property TransactionpettyCashId() As Long
        Get
            Return _transactionpettyCashId
        End Get
        Set(ByVal value As Long)
            ' For value types CObj boxes the field, so neither side is ever Nothing and the test
            ' reduces to Not field.Equals(value). For example, setting 5 when the field already
            ' holds 5 raises no event and keeps the cache.
            If CObj(_transactionpettyCashId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionpettyCashId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transactionpettyCashId) IsNot Nothing) Then
                _transactionpettyCashId = value
                ' The order is field, then cache, then event, so a PropertyChanged handler that
                ' reads Items during the event sees the new value. Every
                ' setter below follows the same order.
                _items = Nothing
                OnPropertyChanged("TransactionpettyCashId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the entityId.
    ''' </summary>
    ''' <value>Long. EntityId of this TransactionPettyCash.</value>
    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            ' Same value-type pattern: only a different Long passes, so assigning the current id
            ' again is a no-op with no notification.
            If CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing) Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the entityTypeId.
    ''' </summary>
    ''' <value>Long. EntityTypeId of this TransactionPettyCash.</value>
    Public Overridable Property EntityTypeId() As Long
        Get
            Return _entityTypeId
        End Get
        Set(ByVal value As Long)
            If CObj(_entityTypeId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityTypeId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_entityTypeId) IsNot Nothing) Then
                _entityTypeId = value
                _items = Nothing
                OnPropertyChanged("EntityTypeId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the ownerEntityId.
    ''' </summary>
    ''' <value>Long. OwnerEntityId of this TransactionPettyCash.</value>
    Public Overridable Property OwnerEntityId() As Long
        Get
            Return _ownerEntityId
        End Get
        Set(ByVal value As Long)
            If CObj(_ownerEntityId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _ownerEntityId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_ownerEntityId) IsNot Nothing) Then
                _ownerEntityId = value
                _items = Nothing
                OnPropertyChanged("OwnerEntityId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the fiscalYear.
    ''' </summary>
    ''' <value>String. FiscalYear of this TransactionPettyCash.</value>
    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            ' For strings the three clauses cover Nothing to text, text to different text, and
            ' text to Nothing. OrElse and AndAlso short-circuit, so Equals is never called on a
            ' Nothing field. Both Nothing gives False. String.Equals is ordinal and
            ' case-sensitive: "2023" to "2023" does nothing, but Nothing to "" counts as a change.
            If _fiscalYear Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _fiscalYear.Equals(value) OrElse value Is Nothing AndAlso _fiscalYear IsNot Nothing) Then
                _fiscalYear = value
                _items = Nothing
                OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the startDate.
    ''' </summary>
    ''' <value>DateTime. StartDate of this TransactionPettyCash.</value>
    Public Overridable Property StartDate() As System.DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As System.DateTime)
            ' DateTime.Equals compares only Ticks, so assigning the same instant with a different
            ' DateTimeKind is not treated as a change and raises no event.
            If CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _startDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing) Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the endDate.
    ''' </summary>
    ''' <value>DateTime. EndDate of this TransactionPettyCash.</value>
    Public Overridable Property EndDate() As System.DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _endDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing) Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the periodNo.
    ''' </summary>
    ''' <value>Integer. PeriodNo of this TransactionPettyCash.</value>
    Public Overridable Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Integer)
            If CObj(_periodNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _periodNo.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_periodNo) IsNot Nothing) Then
                _periodNo = value
                _items = Nothing
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the transactioncashDepositId.
    ''' </summary>
    ''' <value>Long. TransactioncashDepositId of this TransactionPettyCash.</value>
    Public Overridable Property TransactioncashDepositId() As Long
        Get
            Return _transactioncashDepositId
        End Get
        Set(ByVal value As Long)
            If CObj(_transactioncashDepositId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactioncashDepositId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transactioncashDepositId) IsNot Nothing) Then
                _transactioncashDepositId = value
                _items = Nothing
                OnPropertyChanged("TransactioncashDepositId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the supplier.
    ''' </summary>
    ''' <value>String. Supplier of this TransactionPettyCash.</value>
    Public Overridable Property Supplier() As String
        Get
            Return _supplier
        End Get
        Set(ByVal value As String)
            ' Setting Supplier from "Acme" to "acme" passes the ordinal Equals test and fires
            ' PropertyChanged, because case differences count.
            If _supplier Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _supplier.Equals(value) OrElse value Is Nothing AndAlso _supplier IsNot Nothing) Then
                _supplier = value
                _items = Nothing
                OnPropertyChanged("Supplier")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the comments.
    ''' </summary>
    ''' <value>String. Comments of this TransactionPettyCash.</value>
    Public Overridable Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            If _comments Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _comments.Equals(value) OrElse value Is Nothing AndAlso _comments IsNot Nothing) Then
                _comments = value
                _items = Nothing
                OnPropertyChanged("Comments")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the gLAccountNumber.
    ''' </summary>
    ''' <value>String. GLAccountNumber of this TransactionPettyCash.</value>
    Public Overridable Property GLAccountNumber() As String
        Get
            Return _gLAccountNumber
        End Get
        Set(ByVal value As String)
            If _gLAccountNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _gLAccountNumber.Equals(value) OrElse value Is Nothing AndAlso _gLAccountNumber IsNot Nothing) Then
                _gLAccountNumber = value
                _items = Nothing
                OnPropertyChanged("GLAccountNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the gLAccountName.
    ''' </summary>
    ''' <value>String. GLAccountName of this TransactionPettyCash.</value>
    Public Overridable Property GLAccountName() As String
        Get
            Return _gLAccountName
        End Get
        Set(ByVal value As String)
            If _gLAccountName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _gLAccountName.Equals(value) OrElse value Is Nothing AndAlso _gLAccountName IsNot Nothing) Then
                _gLAccountName = value
                _items = Nothing
                OnPropertyChanged("GLAccountName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the transactiondate.
    ''' </summary>
    ''' <value>DateTime. Transactiondate of this TransactionPettyCash.</value>
    Public Overridable Property Transactiondate() As System.DateTime
        Get
            Return _transactiondate
        End Get
        Set(ByVal value As System.DateTime)
            If CObj(_transactiondate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactiondate.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transactiondate) IsNot Nothing) Then
                _transactiondate = value
                _items = Nothing
                OnPropertyChanged("Transactiondate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the invoiceNumber.
    ''' </summary>
    ''' <value>String. InvoiceNumber of this TransactionPettyCash.</value>
    Public Overridable Property InvoiceNumber() As String
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal value As String)
            ' InvoiceNumber follows the string pattern: replacing Nothing with String.Empty is a
            ' change even though both look blank to a user.
            If _invoiceNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value) OrElse value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
                _invoiceNumber = value
                _items = Nothing
                OnPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the linkType.
    ''' </summary>
    ''' <value>String. LinkType of this TransactionPettyCash.</value>
    Public Overridable Property LinkType() As String
        Get
            Return _linkType
        End Get
        Set(ByVal value As String)
            If _linkType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _linkType.Equals(value) OrElse value Is Nothing AndAlso _linkType IsNot Nothing) Then
                _linkType = value
                _items = Nothing
                OnPropertyChanged("LinkType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the linkId.
    ''' </summary>
    ''' <value>Long. LinkId of this TransactionPettyCash.</value>
    Public Overridable Property LinkId() As Long
        Get
            Return _linkId
        End Get
        Set(ByVal value As Long)
            If CObj(_linkId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _linkId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_linkId) IsNot Nothing) Then
                _linkId = value
                _items = Nothing
                OnPropertyChanged("LinkId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the taxable.
    ''' </summary>
    ''' <value>Boolean. Taxable of this TransactionPettyCash.</value>
    Public Overridable Property Taxable() As Boolean
        Get
            Return _taxable
        End Get
        Set(ByVal value As Boolean)
            ' Boolean boxes like other value types, so only an actual flip between True and False
            ' passes the test.
            If CObj(_taxable) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _taxable.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_taxable) IsNot Nothing) Then
                _taxable = value
                _items = Nothing
                OnPropertyChanged("Taxable")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the clerkIDName.
    ''' </summary>
    ''' <value>String. ClerkIDName of this TransactionPettyCash.</value>
    Public Overridable Property ClerkIDName() As String
        Get
            Return _clerkIDName
        End Get
        Set(ByVal value As String)
            ' ClerkIDName sits beside ClerkID as a separate string. Setting one does not update
            ' the other; each setter changes only its own field.
            If _clerkIDName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _clerkIDName.Equals(value) OrElse value Is Nothing AndAlso _clerkIDName IsNot Nothing) Then
                _clerkIDName = value
                _items = Nothing
                OnPropertyChanged("ClerkIDName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the clerkID.
    ''' </summary>
    ''' <value>Integer. ClerkID of this TransactionPettyCash.</value>
    Public Overridable Property ClerkID() As Integer
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Integer)
            If CObj(_clerkID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _clerkID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_clerkID) IsNot Nothing) Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the registerId.
    ''' </summary>
    ''' <value>Integer. RegisterId of this TransactionPettyCash.</value>
    Public Overridable Property RegisterId() As Integer
        Get
            Return _registerId
        End Get
        Set(ByVal value As Integer)
            If CObj(_registerId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _registerId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_registerId) IsNot Nothing) Then
                _registerId = value
                _items = Nothing
                OnPropertyChanged("RegisterId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the pettyCashTypeID.
    ''' </summary>
    ''' <value>Integer. PettyCashTypeID of this TransactionPettyCash.</value>
    Public Overridable Property PettyCashTypeID() As Integer
        Get
            Return _pettyCashTypeID
        End Get
        Set(ByVal value As Integer)
            ' PettyCashTypeID and PettyCashType are independent fields here. A caller that changes
            ' the id must set the name itself if the two are meant to agree.
            If CObj(_pettyCashTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _pettyCashTypeID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_pettyCashTypeID) IsNot Nothing) Then
                _pettyCashTypeID = value
                _items = Nothing
                OnPropertyChanged("PettyCashTypeID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the pettyCashType.
    ''' </summary>
    ''' <value>String. PettyCashType of this TransactionPettyCash.</value>
    Public Overridable Property PettyCashType() As String
        Get
            Return _pettyCashType
        End Get
        Set(ByVal value As String)
            If _pettyCashType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _pettyCashType.Equals(value) OrElse value Is Nothing AndAlso _pettyCashType IsNot Nothing) Then
                _pettyCashType = value
                _items = Nothing
                OnPropertyChanged("PettyCashType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the gST.
    ''' </summary>
    ''' <value>Double. GST of this TransactionPettyCash.</value>
    Public Overridable Property GST() As Double
        Get
            Return _gST
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN to a GST that already
            ' holds NaN raises no event. Values that differ only in the last bits, such as 0.1 +
            ' 0.2 against 0.3, do count as a change.
            If CObj(_gST) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _gST.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_gST) IsNot Nothing) Then
                _gST = value
                _items = Nothing
                OnPropertyChanged("GST")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the totalAmount.
    ''' </summary>
    ''' <value>Double. TotalAmount of this TransactionPettyCash.</value>
    Public Overridable Property TotalAmount() As Double
        Get
            Return _totalAmount
        End Get
        Set(ByVal value As Double)
            ' TotalAmount is compared the same way as GST, with exact Double equality and no
            ' rounding tolerance.
            If CObj(_totalAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _totalAmount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_totalAmount) IsNot Nothing) Then
                _totalAmount = value
                _items = Nothing
                OnPropertyChanged("TotalAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the totalCount.
    ''' </summary>
    ''' <value>Integer. TotalCount of this TransactionPettyCash.</value>
    Public Overridable Property TotalCount() As Integer
        Get
            Return _totalCount
        End Get
        Set(ByVal value As Integer)
            ' TotalCount starts at 0. Assigning 0 on a fresh instance therefore changes nothing
            ' and raises no event.
            If CObj(_totalCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _totalCount.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_totalCount) IsNot Nothing) Then
                _totalCount = value
                _items = Nothing
                OnPropertyChanged("TotalCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the shiftNumber.
    ''' </summary>
    ''' <value>Long. ShiftNumber of this TransactionPettyCash.</value>
    Public Overridable Property ShiftNumber() As Long
        Get
            Return _shiftNumber
        End Get
        Set(ByVal value As Long)
            ' ShiftNumber and ShiftID are stored and notified separately; nothing in this class
            ' keeps them consistent.
            If CObj(_shiftNumber) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _shiftNumber.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_shiftNumber) IsNot Nothing) Then
                _shiftNumber = value
                _items = Nothing
                OnPropertyChanged("ShiftNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the businessDay.
    ''' </summary>
    ''' <value>DateTime. BusinessDay of this TransactionPettyCash.</value>
    Public Overridable Property BusinessDay() As System.DateTime
        Get
            Return _businessDay
        End Get
        Set(ByVal value As System.DateTime)
            ' BusinessDay is a full DateTime. A value with a time part is stored as given and is
            ' not equal to the same date at midnight.
            If CObj(_businessDay) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _businessDay.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_businessDay) IsNot Nothing) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the shiftID.
    ''' </summary>
    ''' <value>Long. ShiftID of this TransactionPettyCash.</value>
    Public Overridable Property ShiftID() As Long
        Get
            Return _shiftID
        End Get
        Set(ByVal value As Long)
            ' Because the default is 0, setting ShiftID to 0 on a new instance is not a change and
            ' raises no event.
            If CObj(_shiftID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _shiftID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_shiftID) IsNot Nothing) Then
                _shiftID = value
                _items = Nothing
                OnPropertyChanged("ShiftID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the cashierID.
    ''' </summary>
    ''' <value>Integer. CashierID of this TransactionPettyCash.</value>
    Public Overridable Property CashierID() As Integer
        Get
            Return _cashierID
        End Get
        Set(ByVal value As Integer)
            ' CashierID follows the same Integer pattern as ClerkID and RegisterId: only a
            ' different number passes the test.
            If CObj(_cashierID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _cashierID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_cashierID) IsNot Nothing) Then
                _cashierID = value
                _items = Nothing
                OnPropertyChanged("CashierID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the cashierName.
    ''' </summary>
    ''' <value>String. CashierName of this TransactionPettyCash.</value>
    Public Overridable Property CashierName() As String
        Get
            Return _cashierName
        End Get
        Set(ByVal value As String)
            ' CashierName is stored independently of CashierID, so changing the id does not clear
            ' or refresh the name.
            If _cashierName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _cashierName.Equals(value) OrElse value Is Nothing AndAlso _cashierName IsNot Nothing) Then
                _cashierName = value
                _items = Nothing
                OnPropertyChanged("CashierName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets/sets the pettyCashSubTypeID.
    ''' </summary>
    ''' <value>Integer. PettyCashSubTypeID of this TransactionPettyCash.</value>
    Public Overridable Property PettyCashSubTypeID() As Integer
        Get
            Return _pettyCashSubTypeID
        End Get
        Set(ByVal value As Integer)
            ' This is the last of the thirty-two properties. A new property needs a matching
            ' field, setter block, constructor lines, an Items key and a PropertyInformation
            ' entry, all under the same name.
            If CObj(_pettyCashSubTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _pettyCashSubTypeID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_pettyCashSubTypeID) IsNot Nothing) Then
                _pettyCashSubTypeID = value
                _items = Nothing
                OnPropertyChanged("PettyCashSubTypeID")
            End If
        End Set
    End Property

#End Region


#Region " Constructors "

    ''' <summary>
    ''' Initializes this TransactionPettyCash.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The parameters follow the same order as the fields, Items and PropertyInformation. Calls are
    ''' positional, so inserting a parameter shifts every later argument; several neighbours share a
    ''' type, such as the Long ids, and the compiler would not catch a swap.
    ''' </summary>
    Public Sub New(ByVal transactionpettyCashId As Long, ByVal entityId As Long, ByVal entityTypeId As Long, ByVal ownerEntityId As Long, ByVal fiscalYear As String, ByVal startDate As System.DateTime, ByVal endDate As System.DateTime, ByVal periodNo As Integer, ByVal transactioncashDepositId As Long, ByVal supplier As String, ByVal comments As String, ByVal gLAccountNumber As String, ByVal gLAccountName As String, ByVal transactiondate As System.DateTime, ByVal invoiceNumber As String, ByVal linkType As String, ByVal linkId As Long, _
                   ByVal taxable As Boolean, ByVal clerkIDName As String, ByVal clerkID As Integer, ByVal registerId As Integer, ByVal pettyCashTypeID As Integer, ByVal pettyCashType As String, ByVal gST As Double, ByVal totalAmount As Double, ByVal totalCount As Integer, ByVal shiftNumber As Long, ByVal businessDay As System.DateTime, ByVal shiftID As Long, ByVal cashierID As Integer, ByVal cashierName As String, ByVal pettyCashSubTypeID As Integer)
        ' Constructors assign fields directly rather than through the setters. Construction
        ' therefore raises no PropertyChanged, and _items stays Nothing until the first Items
        ' read.
        Me._transactionpettyCashId = transactionpettyCashId
        Me._entityId = entityId
        Me._entityTypeId = entityTypeId
        Me._ownerEntityId = ownerEntityId
        Me._fiscalYear = fiscalYear
        Me._startDate = startDate
        Me._endDate = endDate
        Me._periodNo = periodNo
        Me._transactioncashDepositId = transactioncashDepositId
        Me._supplier = supplier
        Me._comments = comments
        Me._gLAccountNumber = gLAccountNumber
        Me._gLAccountName = gLAccountName
        Me._transactiondate = transactiondate
        Me._invoiceNumber = invoiceNumber
        Me._linkType = linkType
        Me._linkId = linkId
        Me._taxable = taxable
        Me._clerkIDName = clerkIDName
        Me._clerkID = clerkID
        Me._registerId = registerId
        Me._pettyCashTypeID = pettyCashTypeID
        Me._pettyCashType = pettyCashType
        Me._gST = gST
        Me._totalAmount = totalAmount
        Me._totalCount = totalCount
        Me._shiftNumber = shiftNumber
        Me._businessDay = businessDay
        Me._shiftID = shiftID
        Me._cashierID = cashierID
        Me._cashierName = cashierName
        Me._pettyCashSubTypeID = pettyCashSubTypeID
    End Sub

    ''' <summary>
    ''' Initializes this TransactionPettyCash by the reader.
    ''' </summary>
    ''' <param name="reader">The reader.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' With this overload the reader is closed once the values are copied, so it suits a reader
        ' that holds a single row. To loop over several rows, use the two-argument overload with
        ' False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' No Read call appears in this constructor, so any positioning on a row happens in the caller
    ''' or in DataHelper. Each field is fetched by the column name matching its property, with a
    ''' typed fallback as the third argument.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Long.MinValue is the fallback for this and the other Long ids except ShiftID. It matches
        ' what Empty assigns, so a value not supplied by the reader looks the same as the blank
        ' instance for these fields.
        Me._transactionpettyCashId = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionpettyCashId", Long.MinValue)
        Me._entityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityId", Long.MinValue)
        Me._entityTypeId = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityTypeId", Long.MinValue)
        Me._ownerEntityId = DataHelper.TryGetValueFromReader(Of Long)(reader, "OwnerEntityId", Long.MinValue)
        ' String columns fall back to Nothing here, while the dictionary constructor and Empty use
        ' String.Empty. An entity read from a reader with no FiscalYear value therefore does not
        ' equal Empty.FiscalYear under String.Equals.
        Me._fiscalYear = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
        ' Date columns fall back to MxConstants.DATETIME_NULL, the same marker Empty and the
        ' dictionary constructor use, so date fields agree across all three.
        Me._startDate = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
        Me._periodNo = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Integer.MinValue)
        Me._transactioncashDepositId = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactioncashDepositId", Long.MinValue)
        Me._supplier = DataHelper.TryGetValueFromReader(Of String)(reader, "Supplier", Nothing)
        Me._comments = DataHelper.TryGetValueFromReader(Of String)(reader, "Comments", Nothing)
        Me._gLAccountNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "GLAccountNumber", Nothing)
        Me._gLAccountName = DataHelper.TryGetValueFromReader(Of String)(reader, "GLAccountName", Nothing)
        Me._transactiondate = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "Transactiondate", MxConstants.DATETIME_NULL)
        Me._invoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
        Me._linkType = DataHelper.TryGetValueFromReader(Of String)(reader, "LinkType", Nothing)
        Me._linkId = DataHelper.TryGetValueFromReader(Of Long)(reader, "LinkId", Long.MinValue)
        ' Taxable falls back to False, which cannot be told apart from a stored False.
        Me._taxable = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Taxable", False)
        Me._clerkIDName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClerkIDName", Nothing)
        Me._clerkID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ClerkID", Integer.MinValue)
        Me._registerId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "RegisterId", Integer.MinValue)
        Me._pettyCashTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PettyCashTypeID", Integer.MinValue)
        Me._pettyCashType = DataHelper.TryGetValueFromReader(Of String)(reader, "PettyCashType", Nothing)
        ' GST, TotalAmount and TotalCount fall back to 0 rather than a MinValue marker, so a
        ' missing amount reads as zero and cannot be told apart from a real zero.
        Me._gST = DataHelper.TryGetValueFromReader(Of Double)(reader, "GST", 0)
        Me._totalAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalAmount", 0)
        Me._totalCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TotalCount", 0)
        Me._shiftNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "ShiftNumber", Long.MinValue)
        Me._businessDay = DataHelper.TryGetValueFromReader(Of System.DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
        ' ShiftID is the one Long id whose fallback is 0 instead of Long.MinValue. The dictionary
        ' constructor and Empty do the same.
        Me._shiftID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ShiftID", 0)
        Me._cashierID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CashierID", Integer.MinValue)
        Me._cashierName = DataHelper.TryGetValueFromReader(Of String)(reader, "CashierName", Nothing)
        Me._pettyCashSubTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PettyCashSubTypeID", Integer.MinValue)

        ' Closing comes only after all thirty-two reads, because each read needs the reader open.
        ' If a read throws, this line is never reached and the reader is left as it was.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub


    ''' <summary>
    ''' This constructor builds the entity from a dictionary keyed by the same names that Items
    ''' produces. A dictionary taken from another instance's Items therefore carries every field
    ''' over.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        Me._transactionpettyCashId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionpettyCashId", Long.MinValue)
        Me._entityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityId", Long.MinValue)
        Me._entityTypeId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTypeId", Long.MinValue)
        Me._ownerEntityId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "OwnerEntityId", Long.MinValue)
        ' Unlike the reader constructor, string fields fall back to String.Empty here. The same
        ' missing key yields "" from a dictionary but Nothing from a reader.
        Me._fiscalYear = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
        Me._startDate = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        Me._periodNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
        Me._transactioncashDepositId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactioncashDepositId", Long.MinValue)
        Me._supplier = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Supplier", String.Empty)
        Me._comments = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comments", String.Empty)
        Me._gLAccountNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GLAccountNumber", String.Empty)
        Me._gLAccountName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GLAccountName", String.Empty)
        Me._transactiondate = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "Transactiondate", MxConstants.DATETIME_NULL)
        Me._invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
        Me._linkType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LinkType", String.Empty)
        Me._linkId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LinkId", Long.MinValue)
        Me._taxable = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Taxable", False)
        Me._clerkIDName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClerkIDName", String.Empty)
        Me._clerkID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ClerkID", Integer.MinValue)
        Me._registerId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "RegisterId", Integer.MinValue)
        Me._pettyCashTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PettyCashTypeID", Integer.MinValue)
        Me._pettyCashType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PettyCashType", String.Empty)
        Me._gST = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "GST", 0)
        Me._totalAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalAmount", 0)
        Me._totalCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TotalCount", 0)
        Me._shiftNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ShiftNumber", Long.MinValue)
        Me._businessDay = DataHelper.TryGetValueFromDictionary(Of System.DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
        ' ShiftID again falls back to 0, keeping the dictionary path consistent with the reader
        ' path and with Empty.
        Me._shiftID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ShiftID", 0)
        Me._cashierID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CashierID", Integer.MinValue)
        Me._cashierName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CashierName", String.Empty)
        Me._pettyCashSubTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PettyCashSubTypeID", Integer.MinValue)
    End Sub


#End Region


#Region " Overrides "

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing or reading Items. The dictionary is derived from
    ''' the fields, which are already serialized through their own properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The cache is filled on first read and reused until a setter resets it to Nothing.
            ' Repeated reads with no change in between return the same dictionary object.
            If _items Is Nothing Then
                ' A fresh Dictionary is created each time the cache is rebuilt, so a previously
                ' returned dictionary is not updated by later setter calls. It stays a snapshot of
                ' the old values.
                _items = New Dictionary(Of String, Object)
                ' Value-type fields are boxed as they are added, so the dictionary holds copies
                ' taken at build time. Keys must be unique: Dictionary.Add throws
                ' ArgumentException on a repeated key, so a duplicated line here would make every
                ' Items read fail.
                _items.Add("TransactionpettyCashId", _transactionpettyCashId)
                _items.Add("EntityId", _entityId)
                _items.Add("EntityTypeId", _entityTypeId)
                _items.Add("OwnerEntityId", _ownerEntityId)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("TransactioncashDepositId", _transactioncashDepositId)
                _items.Add("Supplier", _supplier)
                _items.Add("Comments", _comments)
                _items.Add("GLAccountNumber", _gLAccountNumber)
                _items.Add("GLAccountName", _gLAccountName)
                _items.Add("Transactiondate", _transactiondate)
                _items.Add("InvoiceNumber", _invoiceNumber)
                _items.Add("LinkType", _linkType)
                _items.Add("LinkId", _linkId)
                _items.Add("Taxable", _taxable)
                _items.Add("ClerkIDName", _clerkIDName)
                _items.Add("ClerkID", _clerkID)
                _items.Add("RegisterId", _registerId)
                _items.Add("PettyCashTypeID", _pettyCashTypeID)
                _items.Add("PettyCashType", _pettyCashType)
                _items.Add("GST", _gST)
                _items.Add("TotalAmount", _totalAmount)
                _items.Add("TotalCount", _totalCount)
                _items.Add("ShiftNumber", _shiftNumber)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("ShiftID", _shiftID)
                _items.Add("CashierID", _cashierID)
                _items.Add("CashierName", _cashierName)
                ' The keys and their order match PropertyInformation and the names the two data
                ' constructors look up. Renaming a property means changing it in all of these
                ' places.
                _items.Add("PettyCashSubTypeID", _pettyCashSubTypeID)
            End If
            ' The cached instance itself is returned, not a copy. A caller that edits it changes
            ' what later Items reads return until the next setter call clears the cache.
            Return _items
        End Get
    End Property

#End Region


#Region "***** STATIC MEMBERS *****"

#Region "   Statics Properties   "
    ''' <summary>
    ''' This is the backing store for the shared blank instance. It stays Nothing until Empty is
    ''' first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionPettyCash
    ''' <summary>
    ''' Every caller receives the same instance. Setting a property on it changes the blank values
    ''' that all later Empty readers see.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionPettyCash
        Get
            ' The instance is built only once. The test and the assignment at the end are not
            ' synchronized, so concurrent first calls may each build an instance.
            If _empty Is Nothing Then
                ' The instance is filled in a local variable and published only after every
                ' property is set. A caller never gets a partly filled Empty from this path.
                Dim emptyInstance As New TransactionPettyCash
                With emptyInstance
                    ' Empty is filled through the setters, not through the fields. Assignments
                    ' that differ from the field default take the change path; ones that equal it,
                    ' such as False or 0, do not.
                    .TransactionpettyCashId = Long.MinValue
                    .EntityId = Long.MinValue
                    .EntityTypeId = Long.MinValue
                    .OwnerEntityId = Long.MinValue
                    ' Strings in Empty are String.Empty, matching the dictionary constructor but
                    ' not the reader constructor's Nothing fallback.
                    .FiscalYear = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .PeriodNo = Integer.MinValue
                    .TransactioncashDepositId = Long.MinValue
                    .Supplier = String.Empty
                    .Comments = String.Empty
                    .GLAccountNumber = String.Empty
                    .GLAccountName = String.Empty
                    .Transactiondate = MxConstants.DATETIME_NULL
                    .InvoiceNumber = String.Empty
                    .LinkType = String.Empty
                    .LinkId = Long.MinValue
                    ' False equals the Boolean default, so this setter call changes nothing and
                    ' raises no event.
                    .Taxable = False
                    .ClerkIDName = String.Empty
                    .ClerkID = Integer.MinValue
                    .RegisterId = Integer.MinValue
                    .PettyCashTypeID = Integer.MinValue
                    .PettyCashType = String.Empty
                    ' These three zeros equal the field initializers, so none of the three setters
                    ' fires. They only restate the blank values.
                    .GST = 0
                    .TotalAmount = 0
                    .TotalCount = 0
                    .ShiftNumber = Long.MinValue
                    .BusinessDay = MxConstants.DATETIME_NULL
                    ' The 0 here, unlike Long.MinValue for ShiftNumber, keeps Empty in line with
                    ' the ShiftID fallback in both data constructors.
                    .ShiftID = 0
                    .CashierID = Integer.MinValue
                    .CashierName = String.Empty
                    .PettyCashSubTypeID = Integer.MinValue
                End With
                ' The assignment is the last step, so _empty is set only once the instance is
                ' fully populated.
                _empty = emptyInstance
            End If

            ' After the first call, this line is the whole cost of Empty.
            Return _empty
        End Get
    End Property

#End Region


#Region "   Statics Methods   "

    ''' <summary>
    ''' Builds a new PropertyInfoCollection on every call by looking up each property by name
    ''' through reflection. The result lists the thirty-two properties in the same order as Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is made per call, so callers may change the returned list without
        ' affecting later calls.
        Dim properties As New PropertyInfoCollection
        ' GetType(TransactionPettyCash) is fixed at compile time. Even when called for a derived
        ' class, the lookups resolve against this class.
        With GetType(TransactionPettyCash)
            ' GetProperty returns Nothing for a name with no public property, so a misspelt or
            ' renamed property would add Nothing to the collection without any error here.
            properties.Add(.GetProperty("TransactionpettyCashId"))
            properties.Add(.GetProperty("EntityId"))
            properties.Add(.GetProperty("EntityTypeId"))
            properties.Add(.GetProperty("OwnerEntityId"))
            properties.Add(.GetProperty("FiscalYear"))
            properties.Add(.GetProperty("StartDate"))
            properties.Add(.GetProperty("EndDate"))
            properties.Add(.GetProperty("PeriodNo"))
            properties.Add(.GetProperty("TransactioncashDepositId"))
            properties.Add(.GetProperty("Supplier"))
            properties.Add(.GetProperty("Comments"))
            properties.Add(.GetProperty("GLAccountNumber"))
            properties.Add(.GetProperty("GLAccountName"))
            properties.Add(.GetProperty("Transactiondate"))
            properties.Add(.GetProperty("InvoiceNumber"))
            properties.Add(.GetProperty("LinkType"))
            properties.Add(.GetProperty("LinkId"))
            properties.Add(.GetProperty("Taxable"))
            properties.Add(.GetProperty("ClerkIDName"))
            properties.Add(.GetProperty("ClerkID"))
            properties.Add(.GetProperty("RegisterId"))
            properties.Add(.GetProperty("PettyCashTypeID"))
            properties.Add(.GetProperty("PettyCashType"))
            properties.Add(.GetProperty("GST"))
            properties.Add(.GetProperty("TotalAmount"))
            properties.Add(.GetProperty("TotalCount"))
            properties.Add(.GetProperty("ShiftNumber"))
            properties.Add(.GetProperty("BusinessDay"))
            properties.Add(.GetProperty("ShiftID"))
            properties.Add(.GetProperty("CashierID"))
            properties.Add(.GetProperty("CashierName"))
            properties.Add(.GetProperty("PettyCashSubTypeID"))
        End With

        ' The returned collection reflects only the names listed above, not every public property
        ' on the type. Members inherited from EntityBase, such as Items, are left out.
        Return properties
    End Function

    ''' <summary>
    ''' This is the column set used when reading from a data reader. It is the same list as
    ''' PropertyInformation because the reader constructor looks up exactly these names.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' A new collection is returned on every call, the same as calling PropertyInformation
        ' directly.
        Return PropertyInformation()
    End Function

#End Region

#End Region
End Class
End Namespace
