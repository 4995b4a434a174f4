' Holds one gift-card order line (card number, PIN code, issue and activation dates, currency,
' status, status reason and web order id) and exposes it to the IImportable import flow. Instances
' come from a data reader row, a dictionary, another instance or explicit values. Nullable fields
' use HasValue-based change checks, and the other fields use the same Nothing-aware comparison
' pattern. Each real change clears the cached Items dictionary and raises OnPropertyChanged.
' Validation here is delegated entirely to an optional external validator.
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.EntityHelper
Imports RENVATEC.Utilities.StringHelper
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities.DateHelper

''' <summary>
''' Serializable, so the whole object graph, including the Items cache, must stay serializable.
''' </summary>
<Serializable()> _
Public Class GoldCardOrderLineItem
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable

    ''' <summary>
    ''' Starts True, so a record is treated as having the right field count unless the import
    ''' process sets it to False.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False, and the import process sets it to True once the record has been stored.
    ''' </summary>
    Private _recordImported As Boolean = False
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    Private _recordNumber As Integer
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property

    'Validation handling
    Private _validationErrors As New MxEventList
    Private _validator As IValidator
    Private _isValid As Boolean
    Private _hasBeenValidated As Boolean = False

    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Starts from True on every read, so with no validator attached the result is always
            ' True.
            _isValid = True

            ' Consults the external validator only while _hasBeenValidated is False; because
            ' nothing here changes that flag, the validator runs again on each read.
            If Not _hasBeenValidated AndAlso Not IsNothing(_validator) Then
                _isValid = _validator.Validate(Me)
            End If

            Return _isValid

        End Get
    End Property
    ''' <summary>
    ''' This class adds nothing to the list itself; only an external validator can fill it.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property
    ''' <summary>
    ''' Validation relies on this alone; leaving it Nothing makes IsValid True for every record.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a fresh empty dictionary on each read, and assignments are ignored, so no
    ''' translation survives between calls.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))

        End Set
    End Property

    'Needed for Base class, but doesn't apply here
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        ' Always returns Nothing because this record has no entity id.
        Return Nothing
    End Function

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' Identifies the record by card number alone. Card "123" gives "Card Number: 123 | ",
            ' with the trailing separator included.
            Return String.Format("Card Number: {0} | ", Me.CardNumber)
        End Get
    End Property

    ''' <summary>
    ''' Hides the backing fields from debugger variable windows.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerInformationID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cardNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pINCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateIssued As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dateActivated As Date?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currencyId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _statusReason As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _webOrderID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As GoldCardOrderLineItem
    ''' <summary>
    ''' Cache behind Items. Setters reset it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property CustomerInformationID() As Long?
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As Long?)
            ' For current 5 and new Nothing, 5.Equals(Nothing) is False, so the change is
            ' recorded. For current Nothing and new Nothing, neither clause holds and no event is
            ' raised. Setting 5 again also raises no event.
            If (Not _customerInformationID.HasValue AndAlso value.HasValue) OrElse (_customerInformationID.HasValue AndAlso Not _customerInformationID.Value.Equals(value)) Then
                _customerInformationID = value
                _items = Nothing
                OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property

    Public Overridable Property CardNumber() As String
        Get
            Return _cardNumber
        End Get
        Set(ByVal value As String)
            ' Treats Nothing-to-value, value-to-Nothing and differing text as changes.
            ' Short-circuiting keeps Equals from being called on a Nothing field.
            If (_cardNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _cardNumber.Equals(value)) OrElse (value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
                _cardNumber = value
                _items = Nothing
                OnPropertyChanged("CardNumber")
            End If
        End Set
    End Property

    Public Overridable Property PINCode() As String
        Get
            Return _pINCode
        End Get
        Set(ByVal value As String)
            If (_pINCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _pINCode.Equals(value)) OrElse (value Is Nothing AndAlso _pINCode IsNot Nothing) Then
                _pINCode = value
                _items = Nothing
                OnPropertyChanged("PINCode")
            End If
        End Set
    End Property

    Public Overridable Property DateIssued() As Date
        Get
            Return _dateIssued
        End Get
        Set(ByVal value As Date)
            ' A boxed Date is never Nothing, so only Equals decides whether the value changed.
            If (CObj(_dateIssued) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateIssued.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateIssued) IsNot Nothing) Then
                _dateIssued = value
                _items = Nothing
                OnPropertyChanged("DateIssued")
            End If
        End Set
    End Property

    Public Overridable Property DateActivated() As Date?
        Get
            Return _dateActivated
        End Get
        Set(ByVal value As Date?)
            ' Uses the same HasValue logic as CustomerInformationID, so clearing an activation
            ' date counts as a change.
            If (Not _dateActivated.HasValue AndAlso value.HasValue) OrElse (_dateActivated.HasValue AndAlso Not _dateActivated.Value.Equals(value)) Then
                _dateActivated = value
                _items = Nothing
                OnPropertyChanged("DateActivated")
            End If
        End Set
    End Property

    Public Overridable Property CurrencyId() As Integer
        Get
            Return _currencyId
        End Get
        Set(ByVal value As Integer)
            ' As with the Date setters, the Is Nothing tests on boxed Integers never hold, so
            ' CurrencyId, Status and StatusReason change only when Equals finds a different value.
            If (CObj(_currencyId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _currencyId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_currencyId) IsNot Nothing) Then
                _currencyId = value
                _items = Nothing
                OnPropertyChanged("CurrencyId")
            End If
        End Set
    End Property

    Public Overridable Property Status() As Integer
        Get
            Return _status
        End Get
        Set(ByVal value As Integer)
            If (CObj(_status) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_status) IsNot Nothing) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property StatusReason() As Integer
        Get
            Return _statusReason
        End Get
        Set(ByVal value As Integer)
            If (CObj(_statusReason) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _statusReason.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_statusReason) IsNot Nothing) Then
                _statusReason = value
                _items = Nothing
                OnPropertyChanged("StatusReason")
            End If
        End Set
    End Property

    Public Overridable Property WebOrderID() As String
        Get
            Return _webOrderID
        End Get
        Set(ByVal value As String)
            If (_webOrderID Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _webOrderID.Equals(value)) OrElse (value Is Nothing AndAlso _webOrderID IsNot Nothing) Then
                _webOrderID = value
                _items = Nothing
                OnPropertyChanged("WebOrderID")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no change notifications fire and Items is built lazily on
    ''' its first read.
    ''' </summary>
    Public Sub New(ByVal customerInformationID As Long?, ByVal cardNumber As String, ByVal pINCode As String, ByVal dateIssued As Date, ByVal dateActivated As Date?, ByVal currencyId As Integer, ByVal status As Integer, ByVal statusReason As Integer, ByVal webOrderID As String)
        _customerInformationID = customerInformationID
        _cardNumber = cardNumber
        _pINCode = pINCode
        _dateIssued = dateIssued
        _dateActivated = dateActivated
        _currencyId = currencyId
        _status = status
        _statusReason = statusReason
        _webOrderID = webOrderID
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads named columns from the reader's current row through DataHelper. The fallbacks are
    ''' Nothing for the nullable and string fields, MxConstants.DATETIME_NULL for DateIssued and
    ''' Integer.MinValue for the integer fields. The one-argument constructor passes True and closes
    ''' the reader afterwards.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _customerInformationID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "CustomerInformationID", Nothing)
        _cardNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "CardNumber", Nothing)
        _pINCode = DataHelper.TryGetValueFromReader(Of String)(reader, "PINCode", Nothing)
        _dateIssued = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateIssued", MxConstants.DATETIME_NULL)
        _dateActivated = DataHelper.TryGetValueFromReader(Of Date?)(reader, "DateActivated", Nothing)
        _currencyId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CurrencyId", Integer.MinValue)
        _status = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Status", Integer.MinValue)
        _statusReason = DataHelper.TryGetValueFromReader(Of Integer)(reader, "StatusReason", Integer.MinValue)
        _webOrderID = DataHelper.TryGetValueFromReader(Of String)(reader, "WebOrderID", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the reader mapping, but CardNumber and PINCode fall back to String.Empty while
    ''' WebOrderID still falls back to Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _customerInformationID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "CustomerInformationID", Nothing)
        _cardNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CardNumber", String.Empty)
        _pINCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PINCode", String.Empty)
        _dateIssued = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateIssued", MxConstants.DATETIME_NULL)
        _dateActivated = DataHelper.TryGetValueFromDictionary(Of Date?)(dictionary, "DateActivated", Nothing)
        _currencyId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CurrencyId", Integer.MinValue)
        _status = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Status", Integer.MinValue)
        _statusReason = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "StatusReason", Integer.MinValue)
        _webOrderID = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "WebOrderID", Nothing)
    End Sub

    ''' <summary>
    ''' Copies through the setters, so each value that differs from the defaults raises
    ''' OnPropertyChanged on the new instance.
    ''' </summary>
    Public Sub New(ByVal source As GoldCardOrderLineItem)
        CustomerInformationID = source.CustomerInformationID
        CardNumber = source.CardNumber
        PINCode = source.PINCode
        DateIssued = source.DateIssued
        DateActivated = source.DateActivated
        CurrencyId = source.CurrencyId
        Status = source.Status
        StatusReason = source.StatusReason
        WebOrderID = source.WebOrderID
    End Sub

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once per change. Its keys match the property names, and value-type fields are
            ' boxed when it is built.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("CardNumber", _cardNumber)
                _items.Add("PINCode", _pINCode)
                _items.Add("DateIssued", _dateIssued)
                _items.Add("DateActivated", _dateActivated)
                _items.Add("CurrencyId", _currencyId)
                _items.Add("Status", _status)
                _items.Add("StatusReason", _statusReason)
                _items.Add("WebOrderID", _webOrderID)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As GoldCardOrderLineItem
        Get
            ' The shared instance is stored in _empty before its properties are filled. Setting
            ' Nothing on the nullable and WebOrderID fields of a new instance raises no change
            ' because they are already Nothing.
            If _empty Is Nothing Then
                _empty = New GoldCardOrderLineItem()
                With _empty
                    .CustomerInformationID = Nothing
                    .CardNumber = String.Empty
                    .PINCode = String.Empty
                    .DateIssued = MxConstants.DATETIME_NULL
                    .DateActivated = Nothing
                    .CurrencyId = Integer.MinValue
                    .Status = Integer.MinValue
                    .StatusReason = Integer.MinValue
                    .WebOrderID = Nothing
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Uses reflection to list the nine data properties in Items order. Type.GetProperty yields
    ''' Nothing for a name that does not exist.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim entityType As Type = GetType(GoldCardOrderLineItem)
        properties.Add(entityType.GetProperty("CustomerInformationID"))
        properties.Add(entityType.GetProperty("CardNumber"))
        properties.Add(entityType.GetProperty("PINCode"))
        properties.Add(entityType.GetProperty("DateIssued"))
        properties.Add(entityType.GetProperty("DateActivated"))
        properties.Add(entityType.GetProperty("CurrencyId"))
        properties.Add(entityType.GetProperty("Status"))
        properties.Add(entityType.GetProperty("StatusReason"))
        properties.Add(entityType.GetProperty("WebOrderID"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, built anew on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
