' ReSharper disable CheckNamespace
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Partial Public Class TransactionSupplyOrderCreditNoteImport
  Inherits EntityBase

#Region " Private Variables "

  ' The actual values of the class
  '
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _creditNoteNumber As String

  ''' <summary>
  ''' Construction without arguments leaves this at the DateTime default. The reader and dictionary
  ''' constructors and Empty use MxConstants.DATETIME_NULL when no value is found. Code that tests
  ''' for a missing date must therefore allow for whichever construction path made the instance.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _creditNoteDate As DateTime

  ''' <summary>
  ''' Stored exactly as loaded, because no constructor or setter trims or normalises it. For
  ''' example, "INV1" and "INV1 " count as different values in the setter's change test.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _invoiceNumber As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _invoiceDate As DateTime

  ''' <summary>
  ''' After reader loading this is Nothing if no value was found. After dictionary loading, or in
  ''' Empty, it is String.Empty instead.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _storeNumber As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityAccountCode As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _vendorCode As String

  ''' <summary>
  ''' One of six Decimal amounts that share the Decimal.MinValue fallback in the reader and
  ''' dictionary constructors and in Empty. After construction without arguments they hold 0
  ''' instead, so a zero amount alone does not show that the value was loaded.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _taxableAmount As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _nonTaxableAmount As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _taxAmount As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _totalAmount As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _confirmAmount As Decimal

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _confirmTaxAmount As Decimal

  ''' <summary>
  ''' Both Double fields fall back to Double.MinValue in the loading constructors and in Empty, and
  ''' to 0 in the constructor without arguments.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _taxRate As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _consolidatedInvoiceNumber As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _reason As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _status As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _reference As String

  ''' <summary>
  ''' This field and _vendorID fall back to Long.MinValue in the reader and dictionary constructors
  ''' and in Empty. They are 0 after construction without arguments, or when the full-argument
  ''' constructor is given 0.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityID As Long

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entity As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _vendorID As Long

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _vendorName As String

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityTaxRate As Double

  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _entityTaxDescription As String

  ''' <summary>
  ''' The initialiser runs in every constructor after MyBase.New and before the constructor body.
  ''' The loading constructors then overwrite it and fall back to the same 0, so a missing value and
  ''' a stored 0 look alike.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _iTransaction_num As Long = 0

  ''' <summary>
  ''' Like _iTransaction_num, this falls back to its ordinary default, False, rather than to a
  ''' sentinel. An absent CreditNoteExist value therefore reads the same as a stored False.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private _creditNoteExist As Boolean = False

  ' Instance None place holder
  '
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As TransactionSupplyOrderCreditNoteImport

#End Region

  ' Class collection for Dynamic Properties 
  '
  Private _items As Dictionary(Of String, Object)

#Region " Public Propeties "

  ''' <summary>
  ''' Every setter follows this pattern: it raises PropertyChanged and drops the cached Items
  ''' dictionary only when the value really changes. For strings the test covers null to text,
  ''' text to null and differing text, and Equals is ordinal and case-sensitive.
  ''' </summary>
  Public Overridable Property CreditNoteNumber() As String
    Get
      Return _creditNoteNumber
    End Get
    Set(ByVal value As String)
      ' Example: after reader loading the field may be Nothing. Assigning String.Empty matches the
      ' first clause, so the field changes, Items is cleared and PropertyChanged fires, even
      ' though String.IsNullOrEmpty gives the same answer for both values.
      If _creditNoteNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _creditNoteNumber.Equals(value)) OrElse (value Is Nothing AndAlso _creditNoteNumber IsNot Nothing) Then
        _creditNoteNumber = value
        ' Clearing the cache makes the next Items read rebuild it from the current fields. A
        ' setter that skips this leaves Items returning old values.
        _items = Nothing
        ' Raised after the field is stored and Items is cleared, so a handler that reads the
        ' property or Items during the event sees the new value.
        OnPropertyChanged("CreditNoteNumber")
      End If
    End Set
  End Property

  Public Overridable Property CreditNoteDate() As DateTime
    Get
      Return _creditNoteDate
    End Get
    Set(ByVal value As DateTime)
      ' A boxed DateTime is never Nothing, so for value-type properties only the Equals test
      ' decides and the null branches never match.
      If CObj(_creditNoteDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _creditNoteDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_creditNoteDate) IsNot Nothing) Then
        _creditNoteDate = value
        _items = Nothing
        OnPropertyChanged("CreditNoteDate")
      End If
    End Set
  End Property

  Public Overridable Property InvoiceNumber() As String
    Get
      Return _invoiceNumber
    End Get
    Set(ByVal value As String)
      ' AndAlso binds tighter than OrElse, so the three clauses are tested in turn. When the field
      ' is Nothing and value is not, the first clause is already True and short-circuits. When
      ' both are Nothing, the second clause stops at its value test. Equals is thus never called
      ' on a Nothing field.
      If _invoiceNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
        _invoiceNumber = value
        _items = Nothing
        OnPropertyChanged("InvoiceNumber")
      End If
    End Set
  End Property

  Public Overridable Property InvoiceDate() As DateTime
    Get
      Return _invoiceDate
    End Get
    Set(ByVal value As DateTime)
      ' DateTime.Equals compares ticks only. A value with the same ticks but a different Kind
      ' counts as no change, so the stored Kind stays and no event fires.
      If CObj(_invoiceDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _invoiceDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_invoiceDate) IsNot Nothing) Then
        _invoiceDate = value
        _items = Nothing
        OnPropertyChanged("InvoiceDate")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Validate reads this, together with EntityAccountCode, only to choose the error text when
  ''' EntityID is unresolved.
  ''' </summary>
  Public Overridable Property StoreNumber() As String
    Get
      Return _storeNumber
    End Get
    Set(ByVal value As String)
      If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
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
            ' Same change test as the other string setters, so assigning the identical code again
            ' leaves Items cached and raises nothing.
            If _entityAccountCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entityAccountCode.Equals(value)) OrElse (value Is Nothing AndAlso _entityAccountCode IsNot Nothing) Then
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
      If _vendorCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso _vendorCode IsNot Nothing) Then
        _vendorCode = value
        _items = Nothing
        OnPropertyChanged("VendorCode")
      End If
    End Set
  End Property

  Public Overridable Property TaxableAmount() As Decimal
    Get
      Return _taxableAmount
    End Get
    Set(ByVal value As Decimal)
      ' Decimal.Equals compares numeric value, not scale. With 10.5 stored, assigning 10.50 is
      ' treated as no change, so the field keeps 10.5 and no event fires.
      If CObj(_taxableAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _taxableAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxableAmount) IsNot Nothing) Then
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
      If CObj(_nonTaxableAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _nonTaxableAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_nonTaxableAmount) IsNot Nothing) Then
        _nonTaxableAmount = value
        _items = Nothing
        OnPropertyChanged("NonTaxableAmount")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Header tax. Validate compares it with the sum of the taxable lines' CreditTaxAmount and
  ''' subtracts it from TotalAmount for the net check.
  ''' </summary>
  Public Overridable Property TaxAmount() As Decimal
    Get
      Return _taxAmount
    End Get
    Set(ByVal value As Decimal)
      If CObj(_taxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _taxAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxAmount) IsNot Nothing) Then
        _taxAmount = value
        _items = Nothing
        OnPropertyChanged("TaxAmount")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gross figure including tax. Decimal.MinValue means it was not loaded.
  ''' </summary>
  Public Overridable Property TotalAmount() As Decimal
    Get
      Return _totalAmount
    End Get
    Set(ByVal value As Decimal)
      ' The setter stores Decimal.MinValue like any other amount, so assigning it explicitly puts
      ' the instance back into the not-loaded state.
      If CObj(_totalAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _totalAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalAmount) IsNot Nothing) Then
        _totalAmount = value
        _items = Nothing
        OnPropertyChanged("TotalAmount")
      End If
    End Set
  End Property

  Public Overridable Property ConfirmAmount() As Decimal
    Get
      Return _confirmAmount
    End Get
    Set(ByVal value As Decimal)
      If CObj(_confirmAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _confirmAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_confirmAmount) IsNot Nothing) Then
        _confirmAmount = value
        _items = Nothing
        OnPropertyChanged("ConfirmAmount")
      End If
    End Set
  End Property

  Public Overridable Property ConfirmTaxAmount() As Decimal
    Get
      Return _confirmTaxAmount
    End Get
    Set(ByVal value As Decimal)
      If CObj(_confirmTaxAmount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _confirmTaxAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_confirmTaxAmount) IsNot Nothing) Then
        _confirmTaxAmount = value
        _items = Nothing
        OnPropertyChanged("ConfirmTaxAmount")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Imported rate. Double.MinValue means none was supplied, and Validate then skips the rate
  ''' comparison.
  ''' </summary>
  Public Overridable Property TaxRate() As Double
    Get
      Return _taxRate
    End Get
    Set(ByVal value As Double)
      ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises PropertyChanged
      ' only the first time. It also treats 0.0 and -0.0 as equal, so switching between them is
      ' not a change.
      If CObj(_taxRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _taxRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxRate) IsNot Nothing) Then
        _taxRate = value
        _items = Nothing
        OnPropertyChanged("TaxRate")
      End If
    End Set
  End Property

  Public Overridable Property ConsolidatedInvoiceNumber() As String
    Get
      Return _consolidatedInvoiceNumber
    End Get
    Set(ByVal value As String)
      If _consolidatedInvoiceNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _consolidatedInvoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso _consolidatedInvoiceNumber IsNot Nothing) Then
        _consolidatedInvoiceNumber = value
        _items = Nothing
        OnPropertyChanged("ConsolidatedInvoiceNumber")
      End If
    End Set
  End Property

  Public Overridable Property Reason() As String
    Get
      Return _reason
    End Get
    Set(ByVal value As String)
      If _reason Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _reason.Equals(value)) OrElse (value Is Nothing AndAlso _reason IsNot Nothing) Then
        _reason = value
        _items = Nothing
        OnPropertyChanged("Reason")
      End If
    End Set
  End Property

  Public Overridable Property Status() As String
    Get
      Return _status
    End Get
    Set(ByVal value As String)
      If _status Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (value Is Nothing AndAlso _status IsNot Nothing) Then
        _status = value
        _items = Nothing
        OnPropertyChanged("Status")
      End If
    End Set
  End Property

  Public Overridable Property Reference() As String
    Get
      Return _reference
    End Get
    Set(ByVal value As String)
      If _reference Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _reference.Equals(value)) OrElse (value Is Nothing AndAlso _reference IsNot Nothing) Then
        _reference = value
        _items = Nothing
        OnPropertyChanged("Reference")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Long.MinValue means the store could not be resolved, and Validate then marks the record
  ''' invalid.
  ''' </summary>
  Public Overridable Property EntityID() As Long
    Get
      Return _entityID
    End Get
    Set(ByVal value As Long)
      ' Long comparison is exact. Going from 0, the default after construction without arguments,
      ' to Long.MinValue counts as a change and fires PropertyChanged.
      If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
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
      If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
        _entity = value
        _items = Nothing
        OnPropertyChanged("Entity")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Long.MinValue means the vendor code could not be resolved, and Validate then marks the
  ''' record invalid.
  ''' </summary>
  Public Overridable Property VendorID() As Long
    Get
      Return _vendorID
    End Get
    Set(ByVal value As Long)
      If CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
        _vendorID = value
        _items = Nothing
        OnPropertyChanged("VendorID")
      End If
    End Set
  End Property

  Public Overridable Property VendorName() As String
    Get
      Return _vendorName
    End Get
    Set(ByVal value As String)
      If _vendorName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing) Then
        _vendorName = value
        _items = Nothing
        OnPropertyChanged("VendorName")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Store rate held by the system. Double.MinValue here makes every taxable line item an error
  ''' in Validate.
  ''' </summary>
  Public Overridable Property EntityTaxRate() As Double
    Get
      Return _entityTaxRate
    End Get
    Set(ByVal value As Double)
      ' Example: an instance built with no arguments holds 0 here, so assigning Double.MinValue is
      ' a change and raises PropertyChanged. An instance loaded without this value already holds
      ' Double.MinValue, and the same assignment raises nothing.
      If CObj(_entityTaxRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityTaxRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityTaxRate) IsNot Nothing) Then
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
      If _entityTaxDescription Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entityTaxDescription.Equals(value)) OrElse (value Is Nothing AndAlso _entityTaxDescription IsNot Nothing) Then
        _entityTaxDescription = value
        _items = Nothing
        OnPropertyChanged("EntityTaxDescription")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Defaults to 0 in every constructor and in Empty, not to a MinValue sentinel.
  ''' </summary>
  Public Overridable Property iTransaction_num() As Long
    Get
      Return _iTransaction_num
    End Get
    Set(ByVal value As Long)
      If CObj(_iTransaction_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iTransaction_num.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iTransaction_num) IsNot Nothing) Then
        _iTransaction_num = value
        _items = Nothing
        OnPropertyChanged("iTransaction_num")
      End If
    End Set
  End Property

  Public Overridable Property CreditNoteExist() As Boolean
    Get
      Return _creditNoteExist
    End Get
    Set(ByVal value As Boolean)
      ' For a Boolean only a switch between True and False counts as a change, so repeated
      ' assignments of the same flag raise nothing.
      If CObj(_creditNoteExist) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _creditNoteExist.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_creditNoteExist) IsNot Nothing) Then
        _creditNoteExist = value
        _items = Nothing
        OnPropertyChanged("CreditNoteExist")
      End If
    End Set
  End Property


#End Region


#Region " Constructors "


  ''' <summary>
  ''' Fields keep language defaults (Nothing, zero, False), not the MinValue sentinels the loading
  ''' constructors use. EntityID and VendorID of 0 are therefore not treated as unresolved by
  ''' Validate.
  ''' </summary>
  Public Sub New()
    ' Initialise the object with whatever defaults are needed
    '
    MyBase.New()
  End Sub


  ''' <summary>
  ''' Writes fields directly, so no PropertyChanged is raised. The Items cache, still Nothing, is
  ''' built on first read.
  ''' </summary>
  Public Sub New( _
    ByVal creditNoteNumber As String, _
    ByVal creditNoteDate As DateTime, _
    ByVal invoiceNumber As String, _
    ByVal invoiceDate As DateTime, _
    ByVal storeNumber As String, _
    ByVal entityAccountCode As String, _
    ByVal vendorCode As String, _
    ByVal taxableAmount As Decimal, _
    ByVal nonTaxableAmount As Decimal, _
    ByVal taxAmount As Decimal, _
    ByVal totalAmount As Decimal, _
    ByVal confirmAmount As Decimal, _
    ByVal confirmTaxAmount As Decimal, _
    ByVal taxRate As Double, _
    ByVal consolidatedInvoiceNumber As String, _
    ByVal reason As String, _
    ByVal status As String, _
    ByVal reference As String, _
    ByVal entityID As Long, _
    ByVal entity As String, _
    ByVal vendorID As Long, _
    ByVal vendorName As String, _
    ByVal entityTaxRate As Double, _
    ByVal entityTaxDescription As String, _
    ByVal iTransaction_num As Long, _
    ByVal creditNoteExist As Boolean _
  )
    ' Initialise the object with provided values
    '
    MyBase.New()

    ' Each argument is stored as given, with no sentinel substitution. Passing 0 for an amount or
    ' id stores 0, and passing Nothing for a string stores Nothing.
    _creditNoteNumber = creditNoteNumber

    _creditNoteDate = creditNoteDate

    _invoiceNumber = invoiceNumber

    _invoiceDate = invoiceDate

    _storeNumber = storeNumber

    _entityAccountCode = entityAccountCode

    _vendorCode = vendorCode

    _taxableAmount = taxableAmount

    _nonTaxableAmount = nonTaxableAmount

    _taxAmount = taxAmount

    _totalAmount = totalAmount

    _confirmAmount = confirmAmount

    _confirmTaxAmount = confirmTaxAmount

    ' Any Double, including NaN or Double.MinValue, is kept unchanged, so a caller rebuilding an
    ' unloaded record must pass Double.MinValue to keep that meaning.
    _taxRate = taxRate

    _consolidatedInvoiceNumber = consolidatedInvoiceNumber

    _reason = reason

    _status = status

    _reference = reference

    _entityID = entityID

    _entity = entity

    _vendorID = vendorID

    _vendorName = vendorName

    _entityTaxRate = entityTaxRate

    _entityTaxDescription = entityTaxDescription

    _iTransaction_num = iTransaction_num

    ' All 26 fields are set here. A new field must also be added to the argument list, both
    ' loading constructors, the copy constructor, Items, Empty and PropertyInformation to keep
    ' them in step.
    _creditNoteExist = creditNoteExist
  End Sub


  Public Sub New(ByVal reader As IDataReader)
    ' Closes the reader after taking one row. To read several rows from one reader, use the
    ' overload with closeAfterRead False.
    Me.New(reader, True)
  End Sub

  Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
    ' Populate the object from a supplied Reader
    '
    MyBase.New()

    ' The third argument is the fallback for each column. Strings fall back to Nothing here but
    ' to String.Empty in the dictionary constructor, so absence must be tested with
    ' String.IsNullOrEmpty, as Validate does. Numeric fallbacks are the MinValue sentinels
    ' Validate checks for.
    _creditNoteNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "CreditNoteNumber", Nothing)

    ' The DateTime fallback is the same MxConstants.DATETIME_NULL value that Empty assigns. A
    ' loaded date can therefore be compared with Empty.CreditNoteDate to see whether it was found.
    _creditNoteDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CreditNoteDate", MxConstants.DATETIME_NULL)

    _invoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)

    _invoiceDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "InvoiceDate", MxConstants.DATETIME_NULL)

    _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)

    _entityAccountCode = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityAccountCode", Nothing)

    _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)

    _taxableAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TaxableAmount", Decimal.MinValue)

    _nonTaxableAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NonTaxableAmount", Decimal.MinValue)

    _taxAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TaxAmount", Decimal.MinValue)

    _totalAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalAmount", Decimal.MinValue)

    _confirmAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ConfirmAmount", Decimal.MinValue)

    _confirmTaxAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ConfirmTaxAmount", Decimal.MinValue)

    _taxRate = DataHelper.TryGetValueFromReader(Of Double)(reader, "TaxRate", Double.MinValue)

    _consolidatedInvoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "ConsolidatedInvoiceNumber", Nothing)

    _reason = DataHelper.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)

    _status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status", Nothing)

    _reference = DataHelper.TryGetValueFromReader(Of String)(reader, "Reference", Nothing)

    ' EntityID and VendorID use Long.MinValue here, unlike iTransaction_num further down, which
    ' uses 0L.
    _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)

    _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)

    _vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)

    _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)

    _entityTaxRate = DataHelper.TryGetValueFromReader(Of Double)(reader, "EntityTaxRate", Double.MinValue)

    _entityTaxDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityTaxDescription", Nothing)

    _iTransaction_num = DataHelper.TryGetValueFromReader(Of Long)(reader, "iTransaction_num", 0L)

    _creditNoteExist = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "CreditNoteExist", False)

    ' This constructor never calls Read, so the caller must have positioned the reader on a row
    ' first.
    If closeAfterRead Then reader.Close()
  End Sub


  ''' <summary>
  ''' No reader is involved, so there is nothing to close. The keys match the Items keys exactly,
  ''' including letter case. Because Dictionary(Of String, Object) implements IDictionary, another
  ''' instance's Items can be passed straight in.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
    ' Populate the object from a supplied Dictionary
    '
    MyBase.New()

    ' Same fallbacks as the reader constructor, except strings default to String.Empty.
    _creditNoteNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CreditNoteNumber", String.Empty)

    _creditNoteDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CreditNoteDate", MxConstants.DATETIME_NULL)

    _invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)

    _invoiceDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "InvoiceDate", MxConstants.DATETIME_NULL)

    _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)

    _entityAccountCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityAccountCode", String.Empty)

    _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)

    _taxableAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxableAmount", Decimal.MinValue)

    _nonTaxableAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NonTaxableAmount", Decimal.MinValue)

    _taxAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxAmount", Decimal.MinValue)

    _totalAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmount", Decimal.MinValue)

    _confirmAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ConfirmAmount", Decimal.MinValue)

    _confirmTaxAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ConfirmTaxAmount", Decimal.MinValue)

    _taxRate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TaxRate", Double.MinValue)

    _consolidatedInvoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ConsolidatedInvoiceNumber", String.Empty)

    _reason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reason", String.Empty)

    _status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)

    _reference = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reference", String.Empty)

    _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)

    _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)

    _vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)

    _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)

    _entityTaxRate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "EntityTaxRate", Double.MinValue)

    _entityTaxDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityTaxDescription", String.Empty)

    _iTransaction_num = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "iTransaction_num", 0L)

    _creditNoteExist = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "CreditNoteExist", False)

  End Sub

  Public Sub New(ByVal source As TransactionSupplyOrderCreditNoteImport)
    ' Copies through the property setters, so PropertyChanged fires for each value that differs
    ' from a new instance's defaults. LineItems, RecordNumber and validation state are not
    ' copied.
    MyBase.New()

    ' Reading a property of a Nothing source throws NullReferenceException here, before any field
    ' of the new instance has been copied.
    Me.CreditNoteNumber = source.CreditNoteNumber
    Me.CreditNoteDate = source.CreditNoteDate
    Me.InvoiceNumber = source.InvoiceNumber
    Me.InvoiceDate = source.InvoiceDate
    Me.StoreNumber = source.StoreNumber
    Me.EntityAccountCode = source.EntityAccountCode
    Me.VendorCode = source.VendorCode
    ' Example: a source with TaxableAmount 0 matches the new instance's 0, so nothing is raised. A
    ' source holding Decimal.MinValue differs from 0 and raises PropertyChanged for TaxableAmount.
    Me.TaxableAmount = source.TaxableAmount
    Me.NonTaxableAmount = source.NonTaxableAmount
    Me.TaxAmount = source.TaxAmount
    Me.TotalAmount = source.TotalAmount
    Me.ConfirmAmount = source.ConfirmAmount
    Me.ConfirmTaxAmount = source.ConfirmTaxAmount
    Me.TaxRate = source.TaxRate
    Me.ConsolidatedInvoiceNumber = source.ConsolidatedInvoiceNumber
    Me.Reason = source.Reason
    Me.Status = source.Status
    Me.Reference = source.Reference
    Me.EntityID = source.EntityID
    Me.Entity = source.Entity
    Me.VendorID = source.VendorID
    Me.VendorName = source.VendorName
    Me.EntityTaxRate = source.EntityTaxRate
    Me.EntityTaxDescription = source.EntityTaxDescription
    Me.iTransaction_num = source.iTransaction_num
    ' Each setter that fires also clears _items, which is still Nothing here. Items is therefore
    ' first built only after all copying has finished.
    Me.CreditNoteExist = source.CreditNoteExist
  End Sub

#End Region

  ' Dynamic properties for automated interaction
  '
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Built lazily from the backing fields and reused until a setter clears it. The same
      ' instance is returned each time, so a caller's edits to it are seen by later readers but
      ' never reach the fields.
      If _items Is Nothing Then
        ' Created only when Nothing. Setters resetting it to Nothing is the only invalidation, so
        ' the constructors' direct field writes are safe only because they run before any Items
        ' read.
        _items = New Dictionary(Of String, Object)
        ' Dictionary.Add throws ArgumentException on a duplicate key, so each property name must
        ' appear once in this block.
        _items.Add("CreditNoteNumber", _creditNoteNumber)
        ' Value-type fields are boxed into the dictionary at build time. The entry is a snapshot,
        ' and only a setter's cache clear makes a later read reflect a new value.
        _items.Add("CreditNoteDate", _creditNoteDate)
        _items.Add("InvoiceNumber", _invoiceNumber)
        _items.Add("InvoiceDate", _invoiceDate)
        _items.Add("StoreNumber", _storeNumber)
        _items.Add("EntityAccountCode", _entityAccountCode)
        _items.Add("VendorCode", _vendorCode)
        _items.Add("TaxableAmount", _taxableAmount)
        _items.Add("NonTaxableAmount", _nonTaxableAmount)
        _items.Add("TaxAmount", _taxAmount)
        _items.Add("TotalAmount", _totalAmount)
        _items.Add("ConfirmAmount", _confirmAmount)
        _items.Add("ConfirmTaxAmount", _confirmTaxAmount)
        _items.Add("TaxRate", _taxRate)
        _items.Add("ConsolidatedInvoiceNumber", _consolidatedInvoiceNumber)
        _items.Add("Reason", _reason)
        _items.Add("Status", _status)
        _items.Add("Reference", _reference)
        _items.Add("EntityID", _entityID)
        _items.Add("Entity", _entity)
        _items.Add("VendorID", _vendorID)
        _items.Add("VendorName", _vendorName)
        _items.Add("EntityTaxRate", _entityTaxRate)
        _items.Add("EntityTaxDescription", _entityTaxDescription)
        _items.Add("iTransaction_num", _iTransaction_num)
        ' Holds 26 entries, with the same names and in the same order as PropertyInformation lists
        ' the properties.
        _items.Add("CreditNoteExist", _creditNoteExist)
      End If
      Return _items
    End Get
  End Property

  Public Shared ReadOnly Property Empty() As TransactionSupplyOrderCreditNoteImport
    Get
      ' Created once on first access and shared by every later caller. It carries the same
      ' fallbacks as the dictionary constructor.
      If _empty Is Nothing Then
        ' Built with the constructor without arguments and then filled through the setters. Each
        ' assignment below that differs from the language default raises PropertyChanged and
        ' clears _items on this local instance before it is stored.
        Dim emptyInstance As New TransactionSupplyOrderCreditNoteImport()

        With emptyInstance

          .CreditNoteNumber = String.Empty

          .CreditNoteDate = MxConstants.DATETIME_NULL

          .InvoiceNumber = String.Empty

          .InvoiceDate = MxConstants.DATETIME_NULL

          .StoreNumber = String.Empty

          .EntityAccountCode = String.Empty

          .VendorCode = String.Empty

          .TaxableAmount = Decimal.MinValue

          .NonTaxableAmount = Decimal.MinValue

          .TaxAmount = Decimal.MinValue

          .TotalAmount = Decimal.MinValue

          .ConfirmAmount = Decimal.MinValue

          .ConfirmTaxAmount = Decimal.MinValue

          .TaxRate = Double.MinValue

          .ConsolidatedInvoiceNumber = String.Empty

          .Reason = String.Empty

          .Status = String.Empty

          .Reference = String.Empty

          ' Long.MinValue makes Empty's ids differ from the 0 that an instance built without
          ' arguments holds, matching the loading constructors' fallback instead.
          .EntityID = Long.MinValue

          .Entity = String.Empty

          .VendorID = Long.MinValue

          .VendorName = String.Empty

          .EntityTaxRate = Double.MinValue

          .EntityTaxDescription = String.Empty

          ' Nothing assigned to a Long or Boolean becomes 0 or False.
          .iTransaction_num = Nothing

          .CreditNoteExist = Nothing
        End With
        ' Assigned once every property above is set. Later calls skip the whole block and reuse
        ' this object.
        _empty = emptyInstance
      End If

      ' Every caller receives this same object, so a property set on it changes what later callers
      ' of Empty see.
      Return _empty
    End Get
  End Property

#Region " PropertyInfo "

  ''' <summary>
  ''' Builds a new collection on each call by looking up this class's public properties by name, so
  ''' callers may change the result without affecting other callers.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    Dim result As New PropertyInfoCollection()
    ' The type is fixed to this class, so calling this function through a derived type still lists
    ' only the 26 properties declared here.
    Dim objType As Type = GetType(TransactionSupplyOrderCreditNoteImport)

    ' GetProperty returns Nothing for a name that matches no public property. A renamed property
    ' must also be renamed here, or the collection gets a Nothing entry.
    result.Add(objType.GetProperty("CreditNoteNumber"))
    result.Add(objType.GetProperty("CreditNoteDate"))
    result.Add(objType.GetProperty("InvoiceNumber"))
    result.Add(objType.GetProperty("InvoiceDate"))
    result.Add(objType.GetProperty("StoreNumber"))
    result.Add(objType.GetProperty("EntityAccountCode"))
    result.Add(objType.GetProperty("VendorCode"))
    result.Add(objType.GetProperty("TaxableAmount"))
    result.Add(objType.GetProperty("NonTaxableAmount"))
    result.Add(objType.GetProperty("TaxAmount"))
    result.Add(objType.GetProperty("TotalAmount"))
    result.Add(objType.GetProperty("ConfirmAmount"))
    result.Add(objType.GetProperty("ConfirmTaxAmount"))
    result.Add(objType.GetProperty("TaxRate"))
    result.Add(objType.GetProperty("ConsolidatedInvoiceNumber"))
    result.Add(objType.GetProperty("Reason"))
    result.Add(objType.GetProperty("Status"))
    result.Add(objType.GetProperty("Reference"))
    result.Add(objType.GetProperty("EntityID"))
    result.Add(objType.GetProperty("Entity"))
    result.Add(objType.GetProperty("VendorID"))
    result.Add(objType.GetProperty("VendorName"))
    result.Add(objType.GetProperty("EntityTaxRate"))
    result.Add(objType.GetProperty("EntityTaxDescription"))
    result.Add(objType.GetProperty("iTransaction_num"))
    result.Add(objType.GetProperty("CreditNoteExist"))

    ' The entries come back in the order of the Add calls above, which is also the order of the
    ' Items keys.
    Return result
  End Function

  ''' <summary>
  ''' Each call returns a fresh collection, since it simply builds a new one through
  ''' PropertyInformation.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' The reader constructor reads a column for every property in the list above, so the same
    ' list serves both.
    Return PropertyInformation()
  End Function

#End Region

End Class
' ReSharper restore CheckNamespace
