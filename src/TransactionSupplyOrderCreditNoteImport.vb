' ReSharper disable CheckNamespace

<Global.System.Serializable()> _
Partial Public Class TransactionSupplyOrderCreditNoteImport
  Inherits Brinofen.Common.Domain.EntityBase
  Implements IImportable

#Region " Private Properties "
  ' Validation
  Private _isValid As Boolean
  ''' <summary>
  ''' Collects every error and warning raised by Validate, including those copied from line items;
  ''' it is never cleared, so each entry appears once only because validation runs once.
  ''' </summary>
  Private _validationErrors As New MxEventList
  Private _validator As IValidator
  ''' <summary>
  ''' Once set by Validate, IsValid returns the cached result, so changes made to the record or its
  ''' line items after the first IsValid read are not re-checked.
  ''' </summary>
  Private _hasBeenValidated As Boolean = False

  ''' <summary>
  ''' Set by the importer and repeated in every validation message as "Import Record #n" so a
  ''' message can be traced back to its record.
  ''' </summary>
  Private _recordNumber As Integer   ' used to store the position of this record in the import file (for readability and debugging only)
  ''' <summary>
  ''' Validate walks these details to total their credit and tax amounts and to gather their own
  ''' validation errors.
  ''' </summary>
  Private _lineItems As New TransactionSupplyOrderCreditNoteDetailImportList


  Private _recordImported As Boolean = False
  ''' <summary>
  ''' Read and written only through FieldCountCorrect; Validate does not consult it.
  ''' </summary>
  Private _fieldCountMatchesHeader As Boolean = True

#End Region

#Region " Public Properties "

  Public Property LineItems() As TransactionSupplyOrderCreditNoteDetailImportList
    Get
      Return _lineItems
    End Get
    Set(ByVal value As TransactionSupplyOrderCreditNoteDetailImportList)
      _lineItems = value
    End Set
  End Property


  <Global.System.Xml.Serialization.XmlIgnore()> _
  Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
    Get
      ' Each read hands back a fresh empty dictionary and the setter discards its value, so no
      ' translations are ever held by this record.
      Return New Dictionary(Of String, String)
    End Get
    Set(ByVal value As Dictionary(Of String, String))
      ' used to stop caching in Dictionaries
    End Set
  End Property


  Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
    Get
      Return _recordNumber
    End Get
    Set(ByVal Value As Integer)
      _recordNumber = Value
    End Set
  End Property

  Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
    ' Validate treats Long.MinValue in this value as a store that could not be recognised.
    Return EntityID
  End Function

  ''' <summary>
  ''' Builds a one-line, pipe-separated label for the record; optional parts are left out when
  ''' empty, while the date, store and vendor name are always written.
  ''' </summary>
  Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
    Get
      Dim s As New System.Text.StringBuilder
      If Not String.IsNullOrEmpty(CreditNoteNumber) Then
        s.Append(String.Format("PO No: {0} | ", CreditNoteNumber))
      End If
      ' The date is rendered as day, abbreviated month name and four-digit year with no
      ' separators.
      s.Append(String.Format("CreditNote Date: {0} | ", CreditNoteDate.ToString("ddMMMyyyy")))
      If Not String.IsNullOrEmpty(InvoiceNumber) Then
        s.Append(String.Format("Invoice No: {0} | ", InvoiceNumber))
      End If
      s.Append(String.Format("Store: {0} | ", Entity))
      If Not String.IsNullOrEmpty(StoreNumber) Then
        s.Append(String.Format("Store Number: {0} | ", StoreNumber))
      End If
      ' Vendor name comes last, so the label has no trailing separator.
      s.Append(String.Format("Vendor Name: {0}", VendorName))

      Return s.ToString()
    End Get
  End Property


  Public Property RecordImported() As Boolean Implements IImportable.RecordImported
    Get
      Return _recordImported
    End Get
    Set(ByVal value As Boolean)
      _recordImported = value
    End Set
  End Property

  Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
    Get
      Return _fieldCountMatchesHeader
    End Get
    Set(ByVal value As Boolean)
      _fieldCountMatchesHeader = value
    End Set
  End Property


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
      ' Validation is lazy: the first read runs Validate, and later reads return the stored
      ' result.
      If Not _hasBeenValidated Then
        Validate()
      End If
      Return _isValid
    End Get
  End Property

  Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
    Get
      Return _validationErrors
    End Get
  End Property
#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Validates the CreditNote (PO) as well as the lineitem details
  ''' </summary>
  Private Sub Validate()
    ' The record starts valid; each failed hard check below clears the flag, while warnings add a
    ' message but leave it unchanged.
    _isValid = True

    If EntityID = Long.MinValue Then
      _isValid = False
      ' The branches pick one message: an account code with no store number blames the account
      ' code, any store number blames the store number, and neither present reports both missing.
      If String.IsNullOrEmpty(StoreNumber) AndAlso Not String.IsNullOrEmpty(EntityAccountCode) Then
        _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}: Unrecognised Store Vendor Account Code {1}", RecordNumber, EntityAccountCode)))
      ElseIf Not String.IsNullOrEmpty(StoreNumber) Then
        _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}: Unrecognised Store Number {1}", RecordNumber, StoreNumber)))
      ElseIf String.IsNullOrEmpty(StoreNumber) AndAlso String.IsNullOrEmpty(EntityAccountCode) Then
        _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}: Missing both Store Number and Store Vendor Account Code", RecordNumber)))
      End If
    End If

    If String.IsNullOrEmpty(VendorCode) Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}: Missing Vendor Code", RecordNumber)))
    End If

    If VendorID = Long.MinValue Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}: Unrecognised Vendor Code {1}", RecordNumber, VendorCode)))
    End If

    ' Invoice date is checked against DATE_NULL, whereas the credit note date further down is
    ' checked against DATETIME_NULL.
    If InvoiceDate = RENVATEC.Utilities.MxConstants.DATE_NULL Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}: Missing Invoice Date", RecordNumber)))
    End If


    If TotalAmount = Decimal.MinValue Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}: Missing Invoice Total", RecordNumber)))
    End If

    If CreditNoteDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL Then
      _isValid = False
      _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}: Credit Note Date missing or could not be set", RecordNumber)))
    End If

    ' A tax rate mismatch is only a warning; for example, an imported 0.15 against a system rate
    ' of 0.14 adds a warning and the record stays valid.
    If TaxRate <> Double.MinValue Then
      If EntityTaxRate <> TaxRate Then
        _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Imported taxrate ({1}) is not equal to the taxrate currently in the system ({2})", RecordNumber, TaxRate, EntityTaxRate)))
      End If
    End If


    Dim lineItemTotalAmount As Decimal = Decimal.Zero
    Dim lineItemTotalTaxAmount As Decimal = Decimal.Zero

    For Each d As TransactionSupplyOrderCreditNoteDetailImport In LineItems
      ' Credit amounts from every line are summed, but tax is summed only for taxable lines, with
      ' CoalesceDecimal supplying zero where needed.
      lineItemTotalAmount += d.CreditAmount
      If d.TaxableFlag Then
        lineItemTotalTaxAmount += RENVATEC.Utilities.MxDataUtility.CoalesceDecimal(d.CreditTaxAmount, Decimal.Zero)
      End If
      ' Set before IsValid is read on the next line, because that read may run the detail's own
      ' validation.
      d.HeaderRecordNumber = RecordNumber ' Pass this information into the detail object just in case it has to used it its own validation

      If Not d.IsValid Then
        _isValid = False
        _validationErrors.AddRange(d.ValidationErrors)
      End If

      ' Check to see if we have a definitive tax rate
      If d.TaxableFlag AndAlso EntityTaxRate = Double.MinValue Then
        _isValid = False
        _validationErrors.Add(New MxEvent(MxEvent.EventType.DataError, String.Format("Import Record #{0}, Line Item #{1}: Item taxable but no store tax rate defined", RecordNumber, d.RecordNumber)))
      End If
    Next d


    ' Only a warning; the record's validity is unaffected by a tax total mismatch.
    If lineItemTotalTaxAmount <> TaxAmount Then
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Total Tax of Line Items {1} does not equal Document Total Tax {2})", RecordNumber, lineItemTotalTaxAmount, TaxAmount)))
    End If

    ' The line items should add up to the total less tax; for example, TotalAmount 115 and
    ' TaxAmount 15 expect lines summing to 100, so lines summing to 98 raise a warning.
    If TotalAmount <> Decimal.MinValue AndAlso TaxAmount <> Decimal.MinValue AndAlso lineItemTotalAmount <> TotalAmount - TaxAmount Then
      _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}: Total of Line Items {1} does not equal Document Total {2})", RecordNumber, lineItemTotalAmount, TotalAmount - TaxAmount)))
    End If


    ' ********************************************************************************
    '   Execute any external validation objects
    ' ********************************************************************************
    If _isValid Then
      ' The external validator runs only when all built-in checks passed, and its result then
      ' replaces the validity flag.
      If _validator IsNot Nothing Then
        _isValid = _validator.Validate(Me)
      End If
    End If

    ' Marking completion stops IsValid from running Validate again, which would otherwise append
    ' every message a second time.
    _hasBeenValidated = True
  End Sub

#End Region

End Class
' ReSharper restore CheckNamespace
