' Holds one shipping-confirmation import record, built from a DataRow, an IDataReader, a
' dictionary, another record or explicit values, plus a list of SimpleEntity records that can be
' read from a reader or table and turned back into XML or a data reader. On the record, each data
' property setter stores only a real change, then drops the cached Items dictionary and raises
' PropertyChanged. That event also clears the cached validation result and its errors. IsValid
' runs Validate lazily on first read after a change, and RecordIdentifier builds a two-line text
' naming the vendor and order for messages.
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Serialization
Imports Brinofen.Common
Imports System.Text
Imports RENVATEC.Utilities

''' <summary>
''' Fifteen data properties are backed by the fields below; the remaining members are import
''' settings and bookkeeping used by Validate and the import interfaces.
''' </summary>
<Serializable()>
Public Class ShippingConfirmationImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable
    Implements IDatabaseRecordAction

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _vendorCode As String
    ''' <summary>
    ''' Long.MinValue marks an absent ID here and in EntityID and PurchaseOrderNumber; Validate
    ''' treats that sentinel, and 0, as missing for EntityID and PurchaseOrderNumber but never
    ''' checks VendorID.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _purchaseOrderNumber As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _invoiceNumber As String
    ''' <summary>
    ''' Decimal.MinValue marks an absent amount for Tax and Total; Validate checks neither.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _tax As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _total As Decimal
    ''' <summary>
    ''' ApplyDate is a plain Date, so an absent value is held as MxConstants.DATETIME_NULL rather
    ''' than Nothing, unlike the Nullable DeliveryDate below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _applyDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _applyTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _isAutoReceive As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _deliveryDate As System.Nullable(Of Date)
    ''' <summary>
    ''' The raw delivery strings are kept alongside DeliveryDate; nothing in this class converts
    ''' them into DeliveryDate.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _rawDeliveryTime As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _rawDeliveryDate As String

    ''' <summary>
    ''' Leaves every field at its type default, so IDs are 0, which Validate treats as missing just
    ''' like Long.MinValue; Empty starts from this constructor.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly instead of through the setters, so no PropertyChanged is raised and
    ''' Items is not cleared; neither matters here, because Items and the validation state start
    ''' unset.
    ''' </summary>
    Sub New(storeNumber As String, vendorName As String, vendorCode As String, vendorID As Long, entityID As Long, purchaseOrderNumber As Long, invoiceNumber As String, tax As Decimal, total As Decimal, applyDate As Date, applyTime As String, isAutoReceive As Boolean, deliveryDate As Date?, rawDeliveryTime As String, rawDeliveryDate As String)
        _storeNumber = storeNumber
        _vendorName = vendorName
        _vendorCode = vendorCode
        _vendorID = vendorID
        _entityID = entityID
        _purchaseOrderNumber = purchaseOrderNumber
        _invoiceNumber = invoiceNumber
        _tax = tax
        _total = total
        _applyDate = applyDate
        _applyTime = applyTime
        _isAutoReceive = isAutoReceive
        _deliveryDate = deliveryDate
        _rawDeliveryTime = rawDeliveryTime
        _rawDeliveryDate = rawDeliveryDate
    End Sub

    ''' <summary>
    ''' Missing string columns become Nothing, missing numbers take the MinValue sentinels and a
    ''' missing DeliveryDate stays Nothing, matching the values Validate and Empty recognise as
    ''' absent.
    ''' </summary>
    Sub New(row As DataRow)
        _storeNumber = DataHelper.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
        _vendorName = DataHelper.TryGetValueFromRow(Of String)(row, "VendorName", Nothing)
        _vendorCode = DataHelper.TryGetValueFromRow(Of String)(row, "VendorCode", Nothing)
        _vendorID = DataHelper.TryGetValueFromRow(Of Long)(row, "VendorID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _purchaseOrderNumber = DataHelper.TryGetValueFromRow(Of Long)(row, "PurchaseOrderNumber", Long.MinValue)
        _invoiceNumber = DataHelper.TryGetValueFromRow(Of String)(row, "InvoiceNumber", Nothing)
        _tax = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Tax", Decimal.MinValue)
        _total = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Total", Decimal.MinValue)
        _applyDate = DataHelper.TryGetValueFromRow(Of Date)(row, "ApplyDate", MxConstants.DATETIME_NULL)
        _applyTime = DataHelper.TryGetValueFromRow(Of String)(row, "ApplyTime", Nothing)
        _isAutoReceive = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsAutoReceive", False)
        _deliveryDate = DataHelper.TryGetValueFromRow(Of Date?)(row, "DeliveryDate", Nothing)
        _rawDeliveryTime = DataHelper.TryGetValueFromRow(Of String)(row, "RawDeliveryTime", Nothing)
        _rawDeliveryDate = DataHelper.TryGetValueFromRow(Of String)(row, "RawDeliveryDate", Nothing)
    End Sub

    ''' <summary>
    ''' Single-argument form closes the reader after reading, so only one record can be taken from
    ''' it this way.
    ''' </summary>
    Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Values come from the reader's current row, so the caller must already have advanced it with
    ''' Read; pass False for closeAfterRead when more rows will follow.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        _vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _purchaseOrderNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "PurchaseOrderNumber", Long.MinValue)
        _invoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
        _tax = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Tax", Decimal.MinValue)
        _total = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Total", Decimal.MinValue)
        _applyDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "ApplyDate", MxConstants.DATETIME_NULL)
        _applyTime = DataHelper.TryGetValueFromReader(Of String)(reader, "ApplyTime", Nothing)
        _isAutoReceive = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsAutoReceive", False)
        _deliveryDate = DataHelper.TryGetValueFromReader(Of Date?)(reader, "DeliveryDate", Nothing)
        _rawDeliveryTime = DataHelper.TryGetValueFromReader(Of String)(reader, "RawDeliveryTime", Nothing)
        _rawDeliveryDate = DataHelper.TryGetValueFromReader(Of String)(reader, "RawDeliveryDate", Nothing)

        ' Closing here hands ownership of the reader to this constructor; later callers must not
        ' read from it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the row and reader forms, absent strings default to String.Empty here; Validate's
    ''' IsNullOrEmpty checks treat both the same, so a record is judged alike whichever source built
    ''' it.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        _vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _purchaseOrderNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "PurchaseOrderNumber", Long.MinValue)
        _invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
        _tax = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tax", Decimal.MinValue)
        _total = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Total", Decimal.MinValue)
        _applyDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ApplyDate", MxConstants.DATETIME_NULL)
        _applyTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ApplyTime", String.Empty)
        _isAutoReceive = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsAutoReceive", False)
        _deliveryDate = DataHelper.TryGetValueFromDictionary(Of Date?)(dictionary, "DeliveryDate", Nothing)
        _rawDeliveryTime = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RawDeliveryTime", String.Empty)
        _rawDeliveryDate = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RawDeliveryDate", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the public properties, so each value that differs from the new object's
    ''' default raises PropertyChanged; only the fifteen data properties are copied, while the
    ''' import settings, MultiItemList, Translations and validator keep their defaults.
    ''' </summary>
    Public Sub New(source As ShippingConfirmationImport)
        Me.StoreNumber = source.StoreNumber
        Me.VendorName = source.VendorName
        Me.VendorCode = source.VendorCode
        Me.VendorID = source.VendorID
        Me.EntityID = source.EntityID
        Me.PurchaseOrderNumber = source.PurchaseOrderNumber
        Me.InvoiceNumber = source.InvoiceNumber
        Me.Tax = source.Tax
        Me.Total = source.Total
        Me.ApplyDate = source.ApplyDate
        Me.ApplyTime = source.ApplyTime
        Me.IsAutoReceive = source.IsAutoReceive
        Me.DeliveryDate = source.DeliveryDate
        Me.RawDeliveryTime = source.RawDeliveryTime
        Me.RawDeliveryDate = source.RawDeliveryDate
    End Sub

    ''' <summary>
    ''' Backing field for the shared Empty instance, created once on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ShippingConfirmationImport
    ''' <summary>
    ''' Built lazily from the fields and reused until a setter sets _items to Nothing, so it always
    ''' reflects current values; XmlIgnore keeps it out of XML output.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("VendorName", _vendorName)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("VendorID", _vendorID)
                _items.Add("EntityID", _entityID)
                _items.Add("PurchaseOrderNumber", _purchaseOrderNumber)
                _items.Add("InvoiceNumber", _invoiceNumber)
                _items.Add("Tax", _tax)
                _items.Add("Total", _total)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("ApplyTime", _applyTime)
                _items.Add("IsAutoReceive", _isAutoReceive)
                ' A Nullable Date with no value boxes to Nothing, so the entry holds either a Date
                ' or Nothing.
                _items.Add("DeliveryDate", _deliveryDate)
                _items.Add("RawDeliveryTime", _rawDeliveryTime)
                _items.Add("RawDeliveryDate", _rawDeliveryDate)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' One shared instance per process whose fields carry the absent-value markers; because the
    ''' same object is returned every time, setting a property on it changes what every later caller
    ''' of Empty sees.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ShippingConfirmationImport
        Get
            If _empty Is Nothing Then
                _empty = New ShippingConfirmationImport
                ' Assigning through the setters only records real changes: StoreNumber goes from
                ' Nothing to String.Empty and VendorID from 0 to Long.MinValue, so both fire
                ' PropertyChanged, while IsAutoReceive stays False and DeliveryDate stays Nothing,
                ' so those two raise nothing.
                With _empty
                    .StoreNumber = String.Empty
                    .VendorName = String.Empty
                    .VendorCode = String.Empty
                    .VendorID = Long.MinValue
                    .EntityID = Long.MinValue
                    .PurchaseOrderNumber = Long.MinValue
                    .InvoiceNumber = String.Empty
                    .Tax = Decimal.MinValue
                    .Total = Decimal.MinValue
                    .ApplyDate = MxConstants.DATETIME_NULL
                    .ApplyTime = String.Empty
                    .IsAutoReceive = False
                    .DeliveryDate = Nothing
                    .RawDeliveryTime = String.Empty
                    .RawDeliveryDate = String.Empty
                End With
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Returns reflection data for the fifteen data properties in the same order the loaders and
    ''' Items use; GetProperty returns Nothing for a name that no longer matches a property, so
    ''' renaming a property means updating its string here.
    ''' </summary>
    Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim itemType As Type = GetType(ShippingConfirmationImport)
        result.Add(itemType.GetProperty("StoreNumber"))
        result.Add(itemType.GetProperty("VendorName"))
        result.Add(itemType.GetProperty("VendorCode"))
        result.Add(itemType.GetProperty("VendorID"))
        result.Add(itemType.GetProperty("EntityID"))
        result.Add(itemType.GetProperty("PurchaseOrderNumber"))
        result.Add(itemType.GetProperty("InvoiceNumber"))
        result.Add(itemType.GetProperty("Tax"))
        result.Add(itemType.GetProperty("Total"))
        result.Add(itemType.GetProperty("ApplyDate"))
        result.Add(itemType.GetProperty("ApplyTime"))
        result.Add(itemType.GetProperty("IsAutoReceive"))
        result.Add(itemType.GetProperty("DeliveryDate"))
        result.Add(itemType.GetProperty("RawDeliveryTime"))
        result.Add(itemType.GetProperty("RawDeliveryDate"))
        Return result
    End Function

    ''' <summary>
    ''' Reader consumers get exactly the same property list as PropertyInformation.
    ''' </summary>
    Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Read only by Validate; setting it does not raise PropertyChanged, so it must be set before
    ''' IsValid is first read for the invoice check to apply.
    ''' </summary>
    Private _isInvoiceNumberManditory As Boolean
    Public Property IsInvoiceNumberManditory As Boolean
        Get
            Return Me._isInvoiceNumberManditory
        End Get
        Set(value As Boolean)
            Me._isInvoiceNumberManditory = value
        End Set
    End Property
    Private _autoCreateMissingOrder As Boolean
    ''' <summary>
    ''' When True, Validate accepts a purchase order number of 0 or Long.MinValue; like the flag
    ''' above it does not reset an earlier validation result.
    ''' </summary>
    Public Property AutoCreateMissingOrder As Boolean
        Get
            Return Me._autoCreateMissingOrder
        End Get
        Set(value As Boolean)
            Me._autoCreateMissingOrder = value
        End Set
    End Property

    Private _autoRecieveDelayMinutes As Short?
    Public Property AutoRecieveDelayMinutes As Short?
        Get
            Return Me._autoRecieveDelayMinutes
        End Get
        Set(value As Short?)
            Me._autoRecieveDelayMinutes = value
        End Set
    End Property
    ''' <summary>
    ''' Validate checks each item's VendorItemCode and Quantity; replacing or editing this list does
    ''' not raise PropertyChanged, so an already cached IsValid is not recomputed.
    ''' </summary>
    Private _multiitemList As New OrderConfirmationImportItemList
    Public Property MultiItemList As OrderConfirmationImportItemList
        Get
            Return _multiitemList
        End Get
        Set(value As OrderConfirmationImportItemList)
            _multiitemList = value
        End Set
    End Property
    ''' <summary>
    ''' Starts True and nothing in this class changes it; the value is only read and written through
    ''' IImportable.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Public Property FieldCountCorrect As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property
    ''' <summary>
    ''' Widens EntityID to Nullable, but the result always has a value; an absent ID comes back as
    ''' Long.MinValue, not Nothing.
    ''' </summary>
    Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return EntityID
    End Function

    Private _translations As Dictionary(Of String, String)
    ''' <summary>
    ''' Built fresh on every read: a vendor line, then an order line, each preceded by a line break,
    ''' for example a line break, "Your vendor is: North", a line break, "Your order number is:
    ''' 1234".
    ''' </summary>
    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            Dim identifier As New StringBuilder
            Dim ordernum As String = String.Format("Your order number is: {0}", Me.PurchaseOrderNumber)
            Dim vnd As String = String.Format("Your vendor is: {0}", Me.VendorName)
            ' A translation replaces the whole line, not just its label, so the order number or
            ' vendor name is not inserted into a translated text.
            If Translations IsNot Nothing AndAlso Translations.Count > 0 Then
                If Translations.ContainsKey("PurchaseOrderNumber") Then ordernum = Translations("PurchaseOrderNumber")
                If Translations.ContainsKey("VendorName") Then vnd = Translations("VendorName")
            End If
            identifier.Append(String.Format("{0}{1}", vbCrLf, vnd))
            identifier.Append(String.Format("{0}{1}", vbCrLf, ordernum))

            Return identifier.ToString
        End Get
    End Property

    Private _recordImported As Boolean = False
    Public Property RecordImported As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get

        Set(value As Boolean)
            _recordImported = value
        End Set
    End Property
    ''' <summary>
    ''' Auto-property with no logic; its value is set and read only through IImportable.
    ''' </summary>
    Public Property RecordNumber As Integer Implements IImportable.RecordNumber
    Private _validator As IValidator
    Public Property ExternalValidator As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get

        Set(value As IValidator)
            _validator = value
        End Set
    End Property

    Private _isValid As Boolean
    ''' <summary>
    ''' Reading this can run Validate, which appends to ValidationErrors and may call the external
    ''' validator, so the first read after a change has side effects.
    ''' </summary>
    Public ReadOnly Property IsValid As Boolean Implements IImportable.IsValid
        Get
            'If the object has not yet been validated, do so before returning the property
            If Not (_hasBeenValidated) Then Me.Validate()

            Return _isValid
        End Get
    End Property

    Private _hasBeenValidated As Boolean = False

    ''' <summary>
    ''' Any property change makes the cached result stale; clearing the errors here is what stops
    ''' Validate from piling duplicate messages onto earlier ones.
    ''' </summary>
    Private Sub PropertyChangedHandler(sender As Object, e As EventArgs) Handles Me.PropertyChanged
        ' Re-Validate after changes
        _hasBeenValidated = False
        _validationErrors.Clear()
    End Sub

    Private _validationErrors As New MxEventList
    Public ReadOnly Property ValidationErrors As MxEventList Implements IImportable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ''' <summary>
    ''' Starts valid and lets each failed check set _isValid False and add a message, so every
    ''' problem found is reported rather than stopping at the first.
    ''' </summary>
    Private Sub Validate()
        _isValid = True
        If String.IsNullOrEmpty(VendorCode) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("VendorCode missing")))
        End If
        ' Both 0 and Long.MinValue count as missing; with AutoCreateMissingOrder False this adds
        ' two events, a warning naming the vendor code and an error for the missing number, and
        ' with it True no event is added.
        If PurchaseOrderNumber = CLng(0) Or PurchaseOrderNumber = Long.MinValue Then
            If Not AutoCreateMissingOrder Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Vendor {0} is not configured to AutoCreate Missing orders", VendorCode)))
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("PurchaseOrder Number missing")))
            End If
        End If
        ' The invoice check runs only when the mandatory flag is set; otherwise an empty
        ' InvoiceNumber is accepted.
        If IsInvoiceNumberManditory Then
            If String.IsNullOrEmpty(InvoiceNumber) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("InvoiceNumber Number missing")))
            End If

        End If

        ' EntityID has no opt-out: 0 or Long.MinValue always fails the record.
        If EntityID = CLng(0) Or EntityID = Long.MinValue Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("EntityID missing")))
        End If
        'intially this only adds MultiItem validation
        For Each itm As OrderConfirmationImportItem In MultiItemList
            ' Each item is checked on its own, so two items lacking a vendor code add two
            ' identical warnings.
            If String.IsNullOrEmpty(itm.VendorItemCode) Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Vendor Item Code missing")))
            End If
            If itm.Quantity = Decimal.MinValue Then
                _isValid = False
                _validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, String.Format("Item Quantity missing")))
            End If
        Next


        ' The external validator is consulted only when every built-in check passed and one is
        ' set; for example a record with an empty VendorCode, EntityID 5 and PurchaseOrderNumber 0
        ' with AutoCreateMissingOrder True gets one warning, ends invalid and never reaches the
        ' validator.
        If _isValid Then
            If Me._validator Is Nothing Then
            ElseIf Not Me._validator.Validate(Me) Then
                _isValid = False
            End If
        End If
        ' Set last so IsValid returns the cached result until the next PropertyChanged clears it.
        Me._hasBeenValidated = True
    End Sub
    ''' <summary>
    ''' Starts as Unknown until the import process sets the outcome through IDatabaseRecordAction.
    ''' </summary>
    Private _databaseRecordAction As DatabaseActionResultType = DatabaseActionResultType.Unknown

    Public Property DatabaseRecordAction As DatabaseActionResultType Implements IDatabaseRecordAction.DatabaseRecordAction
        Get
            Return _databaseRecordAction
        End Get

        Set(value As DatabaseActionResultType)
            _databaseRecordAction = value
        End Set
    End Property

    ''' <summary>
    ''' Lookup of replacement texts for RecordIdentifier, keyed by property name; XmlIgnore keeps it
    ''' out of XML output.
    ''' </summary>
    <XmlIgnore()>
    Public Property Translations As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return _translations
        End Get

        Set(value As Dictionary(Of String, String))
            _translations = value
        End Set
    End Property
    ''' <summary>
    ''' Every string property below uses this same setter: store the value, drop the Items cache and
    ''' raise PropertyChanged only when the value really changes.
    ''' </summary>
    Public Overridable Property StoreNumber As String
        Get
            Return _storeNumber
        End Get
        Set(value As String)
            ' AndAlso binds tighter than OrElse, so the test reads as: old Nothing and new set, or
            ' new set and not equal to old, or new Nothing and old set; when the old value is
            ' Nothing the first part succeeds and OrElse skips the Equals call on Nothing, and the
            ' comparison is ordinal, so "abc" to "ABC" counts as a change.
            If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse
                  (value IsNot Nothing AndAlso Not _storeNumber.Equals(value) OrElse
                  value Is Nothing AndAlso _storeNumber IsNot Nothing) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    Public Overridable Property VendorName As String
        Get
            Return _vendorName
        End Get
        Set(value As String)
            If _vendorName Is Nothing AndAlso value IsNot Nothing OrElse
                  (value IsNot Nothing AndAlso Not _vendorName.Equals(value) OrElse
                  value Is Nothing AndAlso _vendorName IsNot Nothing) Then
                _vendorName = value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property
    Public Overridable Property VendorCode As String
        Get
            Return _vendorCode
        End Get
        Set(value As String)
            If _vendorCode Is Nothing AndAlso value IsNot Nothing OrElse
                  (value IsNot Nothing AndAlso Not _vendorCode.Equals(value) OrElse
                  value Is Nothing AndAlso _vendorCode IsNot Nothing) Then
                _vendorCode = value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value-type setters below keep the same three-part test as the string setters.
    ''' </summary>
    Public Overridable Property VendorID As Long
        Get
            Return _vendorID
        End Get
        Set(value As Long)
            ' Boxing a Long never gives Nothing, so only the Equals comparison decides here:
            ' assigning the current value again raises no event.
            If CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                  (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value) OrElse
                  CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property
    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                  (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) OrElse
                  CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property PurchaseOrderNumber As Long
        Get
            Return _purchaseOrderNumber
        End Get
        Set(value As Long)
            If CObj(_purchaseOrderNumber) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                  (CObj(value) IsNot Nothing AndAlso Not _purchaseOrderNumber.Equals(value) OrElse
                  CObj(value) Is Nothing AndAlso CObj(_purchaseOrderNumber) IsNot Nothing) Then
                _purchaseOrderNumber = value
                _items = Nothing
                OnPropertyChanged("PurchaseOrderNumber")
            End If
        End Set
    End Property
    Public Overridable Property InvoiceNumber As String
        Get
            Return _invoiceNumber
        End Get
        Set(value As String)
            If _invoiceNumber Is Nothing AndAlso value IsNot Nothing OrElse
                  (value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value) OrElse
                  value Is Nothing AndAlso _invoiceNumber IsNot Nothing) Then
                _invoiceNumber = value
                _items = Nothing
                OnPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property
    Public Overridable Property Tax As Decimal
        Get
            Return _tax
        End Get
        Set(value As Decimal)
            ' Decimal.Equals compares numeric value, so changing Tax from 1.0 to 1.00 is not a
            ' change and raises no event.
            If CObj(_tax) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                  (CObj(value) IsNot Nothing AndAlso Not _tax.Equals(value) OrElse
                  CObj(value) Is Nothing AndAlso CObj(_tax) IsNot Nothing) Then
                _tax = value
                _items = Nothing
                OnPropertyChanged("Tax")
            End If
        End Set
    End Property
    Public Overridable Property Total As Decimal
        Get
            Return _total
        End Get
        Set(value As Decimal)
            If CObj(_total) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                  (CObj(value) IsNot Nothing AndAlso Not _total.Equals(value) OrElse
                  CObj(value) Is Nothing AndAlso CObj(_total) IsNot Nothing) Then
                _total = value
                _items = Nothing
                OnPropertyChanged("Total")
            End If
        End Set
    End Property
    Public Overridable Property ApplyDate As Date
        Get
            Return _applyDate
        End Get
        Set(value As Date)
            If CObj(_applyDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                  (CObj(value) IsNot Nothing AndAlso Not _applyDate.Equals(value) OrElse
                  CObj(value) Is Nothing AndAlso CObj(_applyDate) IsNot Nothing) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property
    Public Overridable Property ApplyTime As String
        Get
            Return _applyTime
        End Get
        Set(value As String)
            If _applyTime Is Nothing AndAlso value IsNot Nothing OrElse
                  (value IsNot Nothing AndAlso Not _applyTime.Equals(value) OrElse
                  value Is Nothing AndAlso _applyTime IsNot Nothing) Then
                _applyTime = value
                _items = Nothing
                OnPropertyChanged("ApplyTime")
            End If
        End Set
    End Property
    Public Overridable Property IsAutoReceive As Boolean
        Get
            Return _isAutoReceive
        End Get
        Set(value As Boolean)
            If CObj(_isAutoReceive) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                  (CObj(value) IsNot Nothing AndAlso Not _isAutoReceive.Equals(value) OrElse
                  CObj(value) Is Nothing AndAlso CObj(_isAutoReceive) IsNot Nothing) Then
                _isAutoReceive = value
                _items = Nothing
                OnPropertyChanged("IsAutoReceive")
            End If
        End Set
    End Property
    Public Overridable Property DeliveryDate As System.Nullable(Of Date)
        Get
            Return _deliveryDate
        End Get
        Set(value As System.Nullable(Of Date))
            ' The first part catches a date being set from Nothing; in the second, boxing an empty
            ' Nullable gives Nothing, which never equals a Date, so clearing a set date also
            ' counts as a change, while Nothing to Nothing does not.
            If (Not _deliveryDate.HasValue AndAlso value.HasValue) OrElse (_deliveryDate.HasValue AndAlso Not _deliveryDate.Value.Equals(CObj(value))) Then
                _deliveryDate = value
                _items = Nothing
                OnPropertyChanged("DeliveryDate")
            End If
        End Set
    End Property
    Public Overridable Property RawDeliveryTime As String
        Get
            Return _rawDeliveryTime
        End Get
        Set(value As String)
            If _rawDeliveryTime Is Nothing AndAlso value IsNot Nothing OrElse
                  (value IsNot Nothing AndAlso Not _rawDeliveryTime.Equals(value) OrElse
                  value Is Nothing AndAlso _rawDeliveryTime IsNot Nothing) Then
                _rawDeliveryTime = value
                _items = Nothing
                OnPropertyChanged("RawDeliveryTime")
            End If
        End Set
    End Property
    Public Overridable Property RawDeliveryDate As String
        Get
            Return _rawDeliveryDate
        End Get
        Set(value As String)
            If _rawDeliveryDate Is Nothing AndAlso value IsNot Nothing OrElse
                  (value IsNot Nothing AndAlso Not _rawDeliveryDate.Equals(value) OrElse
                  value Is Nothing AndAlso _rawDeliveryDate IsNot Nothing) Then
                _rawDeliveryDate = value
                _items = Nothing
                OnPropertyChanged("RawDeliveryDate")
            End If
        End Set
    End Property
End Class

''' <summary>
''' List of SimpleEntity records that can be loaded from a reader or table, serialized and exposed
''' as a data reader.
''' </summary>
<Serializable()>
Public Class SimpleEntityList
    Inherits System.Collections.Generic.List(Of SimpleEntity)
    ''' <summary>
    ''' Builds a new list on every read, in list order, so changing the returned list does not
    ''' change the entities.
    ''' </summary>
    Public ReadOnly Property EntityIdList() As List(Of Long)
        Get
            Dim result As New List(Of Long)
            For Each se As SimpleEntity In Me
                result.Add(se.EntityID)
            Next
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Returns the byte form produced by SerializationHelper.XmlSerialise for this list.
    ''' </summary>
    Public Function Serialise() As Byte()
        Return SerializationHelper.XmlSerialise(Of SimpleEntityList)(Me).ToArray
    End Function
    ''' <summary>
    ''' Expects GZip-compressed XML of a SimpleEntityList: the bytes are decompressed into a memory
    ''' stream first, then deserialized.
    ''' </summary>
    Public Shared Function Deserialise(ByVal compressedData As Byte()) As SimpleEntityList
        Dim result As SimpleEntityList = Nothing

        Using ms As System.IO.MemoryStream = mod_RENVATEC_Compression.DecompressByteArray(compressedData, CompressionFormat.GZip)
            Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(SimpleEntityList))
            ' Rewinds the decompressed stream so deserializing starts at its first byte rather
            ' than wherever decompression left it.
            ms.Position = 0
            result = CType(serializer.Deserialize(ms), SimpleEntityList)
        End Using

        Return result
    End Function
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Consumes every remaining row of the reader, one entity per row, then closes it unless
    ''' closeAfterRead is False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        While reader.Read
            ' Each entity gets False as its second argument, and the reader is closed once after
            ' the loop here instead.
            Me.Add(New SimpleEntity(reader, False))
        End While

        ' Checking IsClosed first skips a second Close on a reader that is already closed.
        If Not reader.IsClosed Then
            If closeAfterRead Then reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' One entity per row, in the table's row order.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)

        MyBase.New()
        Dim row As DataRow
        For Each row In table.Rows
            Me.Add(New SimpleEntity(row))
        Next

    End Sub
    ''' <summary>
    ''' Copies the element references into a new list, so adding or removing items there leaves this
    ''' list unchanged, though both share the same entity objects.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function
    ''' <summary>
    ''' Exposes the list as a data reader, with columns described by SimpleEntity's reader property
    ''' information.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SimpleEntity)
        Return New MxBusinessObjectDataReader(Of SimpleEntity)(Me, SimpleEntity.ReaderPropertyInformation)
    End Function
End Class
