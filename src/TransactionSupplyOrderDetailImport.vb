' Checks one imported supply-order line item and exposes the members the IImportable import
' pipeline reads and sets. Validation is lazy: the first read of IsValid runs Validate, which sets
' _isValid, adds error and warning events to ValidationErrors and marks the record as validated.
' Later reads return that cached result. A caller that wants the unmatched-item check relaxed must
' set ExternalValidator before IsValid is first read, because its field directives are only
' consulted during that run.
Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Partial Public Class TransactionSupplyOrderDetailImport
    Inherits EntityBase
    Implements IImportable

#Region " Validation "
    Private _isValid As Boolean
    ''' <summary>
    ''' Validate adds events to this list and never clears it, so it holds exactly the events from
    ''' the single validation run.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' Once this is true, IsValid stops calling Validate, so later changes to item fields or the
    ''' validator do not change the cached result.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    Private _recordNumber As Integer
    Private _headerRecordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Defaults to true and only changes through its setter; Validate never reads it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True

    Public Property HeaderRecordNumber() As Integer
        Get
            Return _headerRecordNumber
        End Get
        Set(ByVal Value As Integer)
            _headerRecordNumber = Value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property Translations() As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and the setter discards its value, so this
            ' record never keeps any translations.
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal Value As Dictionary(Of String, String))
        End Set
    End Property

    Public Overloads Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal Value As Integer)
            _recordNumber = Value
        End Set
    End Property
    Public Overloads Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Return String.Empty
        End Get
    End Property
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal Value As Boolean)
            _recordImported = Value
        End Set
    End Property

    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal Value As IValidator)
            _validator = Value
        End Set
    End Property
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            ' Validate sets _hasBeenValidated only after its last check, so an exception part-way
            ' through would make the next IsValid read run the checks again.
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

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal Value As Boolean)
            _fieldCountCorrect = Value
        End Set
    End Property

    Private Sub Validate()
        ' The record starts valid. Only Error events set it false; Warning events leave it
        ' unchanged.
        _isValid = True

        ' Make sure that the Vendor Item Code is not Empty
        If String.IsNullOrEmpty(Me.VendorItemCode) Then
            _isValid = False
            ' With HeaderRecordNumber 4 and RecordNumber 2, this reads "Import Record #4, Line
            ' Item #2: Missing Vendor Item Code".
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Missing Vendor Item Code", HeaderRecordNumber, RecordNumber)))
        End If

        ' Make sure the item is able to map to the system, if we are allowed to ignore the item create raise no mapping error
        If Me.ItemID = Long.MinValue AndAlso _validator IsNot Nothing AndAlso _
            CheckFieldDirective(_validator.ValidationDirective, "ItemCode", "InsertVendorEntityItem") AndAlso _
            Me.ItemCodeItemID <> Long.MinValue Then

            ' An unmatched ItemID raises no mapping error only when the validator's ItemCode field
            ' carries the InsertVendorEntityItem directive and ItemCode resolves to an item; IsValid
            ' is left as it is. Without a validator, an unmatched ItemID is an error.
        Else
            ' Long.MinValue marks an item ID that has no value. This branch runs whenever the
            ' relaxing conditions above do not all hold, including when no validator is set.
            If Me.ItemID = Long.MinValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Unrecognised Vendor Item Code {2} ", HeaderRecordNumber, RecordNumber, VendorItemCode)))
            End If
            ' An empty ItemCode skips this check. Otherwise both codes must resolve to the same
            ' item: for example, an ItemCode resolving to 5 while the vendor code resolves to 7
            ' fails.
            If Not String.IsNullOrEmpty(Me.ItemCode) AndAlso Me.ItemCodeItemID <> Me.VendorCodeItemID Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Vendors Item Code {2} does not Map to provided Item Code {3}", HeaderRecordNumber, RecordNumber, VendorItemCode, ItemCode)))
            End If
        End If

        ' Make sure order quantity is defined
        If Me.OrderedQuantity = Double.MinValue Then
            ' Double.MinValue marks an ordered quantity that has no value.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}, Line Item #{1}: Missing Order Quantity", HeaderRecordNumber, RecordNumber)))
        End If

        'Calculate quantity * price and match with amount
        If CDbl(InvoiceAmount) <> InvoiceQuantity * CDbl(PurchasePrice) Then
            ' This is only a warning, so IsValid is unaffected. For example, quantity 2 at price 5
            ' with amount 12 is compared as 12 against 10 and warns.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}, Line Item #{1}: Invoice Value does not equal Invoice Quantity * Unit Price", HeaderRecordNumber, RecordNumber)))
        End If

        ' Make sure that if we have an amount and the item is taxable that we have some tax on the item
        If Me.TaxableFlag AndAlso Me.InvoiceAmount <> Decimal.Zero AndAlso Me.InvoiceTaxAmount = Decimal.Zero Then
            ' This is a warning only. It fires when a taxable line has a non-zero amount but a
            ' zero tax amount.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Import Record #{0}, Line Item #{1}: Taxable item has zero tax", HeaderRecordNumber, RecordNumber)))
        End If

        _hasBeenValidated = True
    End Sub

    Private Overloads Function CheckFieldDirective(ByVal validationDirectives As ValidationDirectiveCollection, ByVal fieldName As String, directive As String) As Boolean
        ' The result is false when the collection has no entry for fieldName, so an unlisted field
        ' can never relax a check.
        If (validationDirectives.Contains(fieldName)) Then
            Return validationDirectives.Item(fieldName).Directive.Contains(directive)
        Else
            Return False
        End If
    End Function
#End Region

End Class
