' Holds one imported receipt-advice header with its list of line items and reports it to the
' import framework through IImportable. Records come from constructors or from setters that clear
' the cached Items dictionary on each real change. The constructors take plain fields, a DataRow,
' an IDataReader, a dictionary or another instance. The first IsValid read runs validate, which
' checks the header's own fields, validates every line item and copies its errors up, and asks the
' external validator only if all of that passed. It then appends a summary message, and both the
' result and the messages are kept, so later reads do not validate again.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Text
Imports System.Data.SqlClient
Imports Brinofen.Common.Data

<Serializable()> _
Public Class ReceiptAdviceImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable

    ' Fields
    Private _isValid As Boolean
    ''' <summary>
    ''' Gathers the header's own messages, its line items' errors and the closing summary; validate
    ''' adds to it and never clears it.
    ''' </summary>
    Private _validationErrors As MxEventList = New MxEventList
    Private _validator As IValidator
    ''' <summary>
    ''' Set at the end of every validate run, so IsValid validates only once per instance.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Used in every validate message and handed to each line item as its header number.
    ''' </summary>
    Private _recordNumber As Integer

    ''' <summary>
    ''' Starts as an empty list, so a header from any constructor has no line items until some are
    ''' added or the list is replaced.
    ''' </summary>
    Private _lineItems As ReceiptAdviceDetailImportList = New ReceiptAdviceDetailImportList()
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Backs FieldCountCorrect; it starts True and this class never changes it.
    ''' </summary>
    Private _fieldCountMatchesHeader As Boolean = True

    ''' <summary>
    ''' The setter replaces the whole list. The copy constructor does not carry line items over, and
    ''' neither Items nor PropertyInformation includes them.
    ''' </summary>
    Public Property LineItems As ReceiptAdviceDetailImportList
        Get
            Return _lineItems
        End Get
        Set(value As ReceiptAdviceDetailImportList)
            _lineItems = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()>
    Public Property Translations As Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' A new empty dictionary is returned on each read, and assignments are not stored.
            Return New Dictionary(Of String, String)
        End Get
        Set(value As Dictionary(Of String, String))
        End Set
    End Property

    Public Property RecordNumber As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(value As Integer)
            _recordNumber = value
        End Set
    End Property

    Function GetEntityID() As Long? Implements IImportable.GetEntityID
        ' Widens EntityId to Long?; this code never returns Nothing, and a record whose EntityId
        ' was never set gives 0.
        Return EntityId
    End Function

    Public ReadOnly Property RecordIdentifier As String Implements IImportable.RecordIdentifier
        Get
            ' Builds a label from whichever of delivery date and order number are set; the result
            ' is an empty string when neither is.
            Dim sb As StringBuilder = New StringBuilder()

            If (DeliveryDate <> MxConstants.DATETIME_NULL) Then
                ' ddMMMyyyy gives a two-digit day, an abbreviated month name and a four-digit year
                ' with no separators; the month name follows the current culture.
                sb.Append(String.Format("Delivery Date: {0} | ", DeliveryDate.ToString("ddMMMyyyy")))
            End If

            ' Only Long.MinValue is skipped; an order number of 0, the default that the
            ' constructors and Empty use, still prints as "Order No: 0 | ".
            If (OrderNumber <> Long.MinValue) Then
                sb.Append(String.Format("Order No: {0} | ", OrderNumber))
            End If

            Return sb.ToString()

        End Get
    End Property

    Public Property RecordImported As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(value As Boolean)
            _recordImported = value
        End Set
    End Property

    Public Property FieldCountCorrect As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountMatchesHeader
        End Get
        Set(value As Boolean)
            _fieldCountMatchesHeader = value
        End Set
    End Property

    Public Property ExternalValidator As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property


    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' After the first run the stored result is returned, even if the fields, line items or
            ' validator change afterward.
            If Not _hasBeenValidated Then
                validate()
            End If
            Return _isValid
        End Get
    End Property

    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    ' Helper function to validate the current entity
    Private Sub validate()
        ' Every check below runs even after an earlier one fails, so one record can report
        ' several messages. Both Long.MinValue and 0 count as a missing order number.
        _isValid = True

        'OrderNumbner mandatory Check
        If OrderNumber = Long.MinValue OrElse OrderNumber = 0L Then
            ' The constructors' fallback of 0 is therefore caught here as a missing order number.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.BusinessRuleViolation, _
                                             String.Format("Import Record #{0}: Missing Order Number", RecordNumber)))
        End If

        'ReceiptIssueDate mandatory Check
        If ReceiptIssueDate = MxConstants.DATE_NULL Then
            ' Missing and future are exclusive branches, so at most one issue-date message is
            ' added per record.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.BusinessRuleViolation, _
                                             String.Format("Import Record #{0}: Missing Receipt Issue Date", RecordNumber)))

        ElseIf ReceiptIssueDate > DateTime.Now Then
            ' Compared with DateTime.Now, the local clock including time of day, so a value later
            ' today already counts as future.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.BusinessRuleViolation, _
                                             String.Format("Import Record #{0}: Receipt Issue Date cannot be in future", RecordNumber)))
        End If

        'DeliveryDate Mandatory Check
        If DeliveryDate = MxConstants.DATETIME_NULL Then
            ' The three delivery branches are tried in order, absent, then future, then missing
            ' time, and at most one of their messages is added.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.BusinessRuleViolation, _
                                             String.Format("Import Record #{0}: Missing Delivery Date", RecordNumber)))

        ElseIf DeliveryDate > DateTime.Now Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.BusinessRuleViolation, _
                                             String.Format("Import Record #{0}: Delivery Date cannot be in future", RecordNumber)))

        ElseIf DeliveryDate.TimeOfDay.TotalSeconds = 0D Then
            ' A delivery value whose time of day is exactly midnight is taken as having no time:
            ' 00:00:00 fails, while 00:00:01 passes.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.BusinessRuleViolation, _
                                             String.Format("Import Record #{0}: Missing Delivery Time", RecordNumber)))
        End If

        'Validate Line Items
        For Each lineitem In LineItems
            ' Set before IsValid is read, so any use of the header number during the line item's
            ' validation sees this record's number.
            lineitem.HeaderRecordNumber = RecordNumber
            If Not lineitem.IsValid Then
                _isValid = False
                ' A failing line item makes the header invalid, and its messages are appended in
                ' line order after the header's own.
                _validationErrors.AddRange(lineitem.ValidationErrors())
            End If
        Next

        'Final Validation against any external validator
        If _isValid AndAlso _validator IsNot Nothing Then
            ' Runs only when every earlier check passed, so an already invalid record never
            ' reaches the validator; its Boolean result becomes the final verdict.
            _isValid = _validator.Validate(Me)
        End If

        ' Capture import success messages for zero length delvieres scenarios
        If Not _isValid Then
            ' Every invalid record ends with one failure message naming its record number and
            ' order number, after all detailed messages. For example, record 7 with order 4512
            ' gets "Import Record #7 : Import failure - OrderNo : 4512".
            _validationErrors.Add(New MxEvent(MxEvent.EventType.BusinessRuleViolation, _
                         String.Format("Import Record #{0} : Import failure - OrderNo : {1}", RecordNumber, OrderNumber)))
        ElseIf _validationErrors.Any(Function(x) x.Type = MxEvent.EventType.WarningEvent) Then
            ' Before this point validate itself adds only BusinessRuleViolation events, so a
            ' WarningEvent here arrived some other way, such as with a line item's errors. A valid
            ' record with at least one warning gets a success note, so its outcome is recorded
            ' beside the warnings. A valid record without warnings gets no message.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.InformationEvent, _
                                             String.Format("Import Record #{0} : Import success - OrderNo : {1}", RecordNumber, OrderNumber)))
        End If
        ' Set whether or not the record passed, so the messages above are added only once.
        _hasBeenValidated = True
    End Sub

    Private _orderNumber As Long
    Private _receiptIssueDate As Date
    Private _deliveryDate As Date
    Private _entityId As Long
    Private _entity As String
    Private _receivedDate As Date
    Private _vendorId As Long
    Private _vendor As String
    Private _invoiceNumber As String


#Region " Properties "
    Public Overridable Property OrderNumber() As Long
        Get
            Return _orderNumber
        End Get
        Set(ByVal value As Long)
            ' For a Long, Nothing compares as 0, so only a differing value passes; a change clears
            ' Items and raises OnPropertyChanged with the property name.
            If _orderNumber <> value OrElse _orderNumber = Nothing AndAlso value <> Nothing OrElse value = Nothing AndAlso _orderNumber <> Nothing Then
                _orderNumber = value
                _items = Nothing
                OnPropertyChanged("OrderNumber")
            End If
        End Set
    End Property
    Public Overridable Property ReceiptIssueDate() As Date
        Get
            Return _receiptIssueDate
        End Get
        Set(ByVal value As Date)
            ' For a Date, Nothing compares as the default Date value, so assigning Nothing over a
            ' default date raises no event.
            If _receiptIssueDate <> value OrElse _receiptIssueDate = Nothing AndAlso value <> Nothing OrElse value = Nothing AndAlso _receiptIssueDate <> Nothing Then
                _receiptIssueDate = value
                _items = Nothing
                OnPropertyChanged("ReceiptIssueDate")
            End If
        End Set
    End Property
    Public Overridable Property DeliveryDate() As Date
        Get
            Return _deliveryDate
        End Get
        Set(ByVal value As Date)
            If _deliveryDate <> value OrElse _deliveryDate = Nothing AndAlso value <> Nothing OrElse value = Nothing AndAlso _deliveryDate <> Nothing Then
                _deliveryDate = value
                _items = Nothing
                OnPropertyChanged("DeliveryDate")
            End If
        End Set
    End Property
    Public Overridable Property EntityId() As Long
        Get
            Return _entityId
        End Get
        Set(ByVal value As Long)
            If _entityId <> value OrElse _entityId = Nothing AndAlso value <> Nothing OrElse value = Nothing AndAlso _entityId <> Nothing Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property
    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' The first clause short-circuits when the old value is Nothing, so Equals is never
            ' called on Nothing; the comparison is case-sensitive.
            If _entity Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _entity.Equals(value) OrElse value Is Nothing AndAlso _entity IsNot Nothing Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property
    Public Overridable Property ReceivedDate() As Date
        Get
            Return _receivedDate
        End Get
        Set(ByVal value As Date)
            If _receivedDate <> value OrElse _receivedDate = Nothing AndAlso value <> Nothing OrElse value = Nothing AndAlso _receivedDate <> Nothing Then
                _receivedDate = value
                _items = Nothing
                OnPropertyChanged("ReceivedDate")
            End If
        End Set
    End Property
    Public Overridable Property VendorId() As Long
        Get
            Return _vendorId
        End Get
        Set(ByVal value As Long)
            If _vendorId <> value OrElse _vendorId = Nothing AndAlso value <> Nothing OrElse value = Nothing AndAlso _vendorId <> Nothing Then
                _vendorId = value
                _items = Nothing
                OnPropertyChanged("VendorId")
            End If
        End Set
    End Property
    Public Overridable Property Vendor() As String
        Get
            Return _vendor
        End Get
        Set(ByVal value As String)
            If _vendor Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _vendor.Equals(value) OrElse value Is Nothing AndAlso _vendor IsNot Nothing Then
                _vendor = value
                _items = Nothing
                OnPropertyChanged("Vendor")
            End If
        End Set
    End Property
    Public Overridable Property InvoiceNumber() As String
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal value As String)
            If _invoiceNumber Is Nothing AndAlso value IsNot Nothing OrElse value IsNot Nothing AndAlso Not _invoiceNumber.Equals(value) OrElse value Is Nothing AndAlso _invoiceNumber IsNot Nothing Then
                _invoiceNumber = value
                _items = Nothing
                OnPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Assigns the fields directly, without change events; the Items cache is filled on its first
    ''' read.
    ''' </summary>
    Public Sub New(ByVal orderNumber As Long, ByVal receiptIssueDate As Date, ByVal deliveryDate As Date, ByVal entityId As Long, ByVal entity As String, ByVal receivedDate As Date, ByVal vendorId As Long, ByVal vendor As String, ByVal invoiceNumber As String)
        MyBase.New()
        _orderNumber = orderNumber
        _receiptIssueDate = receiptIssueDate
        _deliveryDate = deliveryDate
        _entityId = entityId
        _entity = entity
        _receivedDate = receivedDate
        _vendorId = vendorId
        _vendor = vendor
        _invoiceNumber = invoiceNumber
    End Sub
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        ' Each field has a fallback passed to DataHelper: 0 for numbers, DATETIME_NULL for dates
        ' and Nothing for text. Validate later reports a 0 order number as missing, and a
        ' DATETIME_NULL delivery date as a missing delivery date.
        _orderNumber = DataHelper.TryGetValueFromRow(row, "OrderNumber", 0L)
        _receiptIssueDate = DataHelper.TryGetValueFromRow(row, "ReceiptIssueDate", MxConstants.DATETIME_NULL)
        _deliveryDate = DataHelper.TryGetValueFromRow(row, "DeliveryDate", MxConstants.DATETIME_NULL)
        _entityId = DataHelper.TryGetValueFromRow(row, "EntityId", 0L)
        _entity = DataHelper.TryGetValueFromRow(row, "Entity", CType(Nothing, String))
        _receivedDate = DataHelper.TryGetValueFromRow(row, "ReceivedDate", MxConstants.DATETIME_NULL)
        _vendorId = DataHelper.TryGetValueFromRow(row, "VendorId", 0L)
        _vendor = DataHelper.TryGetValueFromRow(row, "Vendor", CType(Nothing, String))
        _invoiceNumber = DataHelper.TryGetValueFromRow(row, "InvoiceNumber", CType(Nothing, String))
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after reading its current row.
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        _orderNumber = DataHelper.TryGetValueFromReader(reader, "OrderNumber", 0L)
        _receiptIssueDate = DataHelper.TryGetValueFromReader(reader, "ReceiptIssueDate", MxConstants.DATETIME_NULL)
        _deliveryDate = DataHelper.TryGetValueFromReader(reader, "DeliveryDate", MxConstants.DATETIME_NULL)
        _entityId = DataHelper.TryGetValueFromReader(reader, "EntityId", 0L)
        _entity = DataHelper.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        _receivedDate = DataHelper.TryGetValueFromReader(reader, "ReceivedDate", MxConstants.DATETIME_NULL)
        _vendorId = DataHelper.TryGetValueFromReader(reader, "VendorId", 0L)
        _vendor = DataHelper.TryGetValueFromReader(reader, "Vendor", CType(Nothing, String))
        _invoiceNumber = DataHelper.TryGetValueFromReader(reader, "InvoiceNumber", CType(Nothing, String))
        ' Pass False to keep the reader open for further Read calls.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' Uses the same fallbacks as the row and reader constructors, so the three sources agree
        ' when a value is absent.
        _orderNumber = DataHelper.TryGetValueFromDictionary(dictionary, "OrderNumber", 0L)
        _receiptIssueDate = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiptIssueDate", MxConstants.DATETIME_NULL)
        _deliveryDate = DataHelper.TryGetValueFromDictionary(dictionary, "DeliveryDate", MxConstants.DATETIME_NULL)
        _entityId = DataHelper.TryGetValueFromDictionary(dictionary, "EntityId", 0L)
        _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", CType(Nothing, String))
        _receivedDate = DataHelper.TryGetValueFromDictionary(dictionary, "ReceivedDate", MxConstants.DATETIME_NULL)
        _vendorId = DataHelper.TryGetValueFromDictionary(dictionary, "VendorId", 0L)
        _vendor = DataHelper.TryGetValueFromDictionary(dictionary, "Vendor", CType(Nothing, String))
        _invoiceNumber = DataHelper.TryGetValueFromDictionary(dictionary, "InvoiceNumber", CType(Nothing, String))
    End Sub
    Public Sub New(ByVal source As ReceiptAdviceImport)
        MyBase.New()
        ' Copies through the setters, firing change events. RecordNumber, line items, validator,
        ' flags and messages stay at their defaults.
        Me.OrderNumber = source.OrderNumber
        Me.ReceiptIssueDate = source.ReceiptIssueDate
        Me.DeliveryDate = source.DeliveryDate
        Me.EntityId = source.EntityId
        Me.Entity = source.Entity
        Me.ReceivedDate = source.ReceivedDate
        Me.VendorId = source.VendorId
        Me.Vendor = source.Vendor
        Me.InvoiceNumber = source.InvoiceNumber
    End Sub
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily from the nine fields and kept until a setter clears it; the number and
            ' date fields are stored boxed.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("OrderNumber", _orderNumber)
                _items.Add("ReceiptIssueDate", _receiptIssueDate)
                _items.Add("DeliveryDate", _deliveryDate)
                _items.Add("EntityId", _entityId)
                _items.Add("Entity", _entity)
                _items.Add("ReceivedDate", _receivedDate)
                _items.Add("VendorId", _vendorId)
                _items.Add("Vendor", _vendor)
                _items.Add("InvoiceNumber", _invoiceNumber)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As ReceiptAdviceImport

    Public Shared ReadOnly Property Empty() As ReceiptAdviceImport
        Get
            ' Created on first use and shared by every caller, so changes to the returned instance
            ' are seen by all.
            If _empty Is Nothing Then
                _empty = New ReceiptAdviceImport
                With _empty
                    ' OrderNumber, EntityId and VendorId already hold 0, and the text fields hold
                    ' Nothing, so those setters find no change and raise no event. The dates
                    ' change only if DATETIME_NULL differs from the default Date.
                    .OrderNumber = 0L
                    .ReceiptIssueDate = MxConstants.DATETIME_NULL
                    .DeliveryDate = MxConstants.DATETIME_NULL
                    .EntityId = 0L
                    .Entity = Nothing
                    .ReceivedDate = MxConstants.DATETIME_NULL
                    .VendorId = 0L
                    .Vendor = Nothing
                    .InvoiceNumber = Nothing
                End With
            End If
            Return _empty
        End Get
    End Property

    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
    Public Shared Function PropertyInformation() As Global.RENVATEC.Utilities.PropertyInfoCollection
        ' Builds a new collection on each call, with one entry per header field in declaration
        ' order; LineItems is not listed. GetProperty returns Nothing for an unmatched name, so
        ' renames must be mirrored here.
        Dim _PropertyInformation As New Global.RENVATEC.Utilities.PropertyInfoCollection
        With GetType(ReceiptAdviceImport)
            _PropertyInformation.Add(.GetProperty("OrderNumber"))
            _PropertyInformation.Add(.GetProperty("ReceiptIssueDate"))
            _PropertyInformation.Add(.GetProperty("DeliveryDate"))
            _PropertyInformation.Add(.GetProperty("EntityId"))
            _PropertyInformation.Add(.GetProperty("Entity"))
            _PropertyInformation.Add(.GetProperty("ReceivedDate"))
            _PropertyInformation.Add(.GetProperty("VendorId"))
            _PropertyInformation.Add(.GetProperty("Vendor"))
            _PropertyInformation.Add(.GetProperty("InvoiceNumber"))
        End With
        Return _PropertyInformation
    End Function

    Public Shared Function ReaderPropertyInformation() As Global.RENVATEC.Utilities.PropertyInfoCollection
        ' Reader columns map to the same nine properties, so the full collection is reused.
        Return PropertyInformation()
    End Function
End Class
