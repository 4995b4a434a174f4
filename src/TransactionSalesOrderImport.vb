' Holds one imported sales-order header row and its detail lines, and presents them to an import
' pipeline through IImportable. Instances are filled from the current row of a data reader, from a
' dictionary, from another instance or from explicit arguments. Values that fall back use markers
' such as Long.MinValue, Decimal.MinValue or MxConstants.DATETIME_NULL. Each header setter raises
' a change notification only when the value really changes, and it drops the cached Items
' dictionary, so Items is rebuilt from the current fields. Validation is handed to an optional
' external validator and runs once, on the first read of IsValid.
Imports System
Imports System.Data
Imports System.Text
Imports System.Collections
Imports System.Collections.Generic
Imports System.Xml.Serialization

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()>  _
Public Class TransactionSalesOrderImport
	Inherits EntityBase
	Implements IImportable

	''' <summary>
	''' Holds the result of the last Validate run. It only means something once _hasBeenValidated is
	''' True, and IsValid makes sure of that before returning it.
	''' </summary>
	Private _isValid As Boolean
	''' <summary>
	''' Created empty with the instance and only handed out through ValidationErrors. Any entries
	''' therefore come from code holding that reference, such as a validator that is given this
	''' object.
	''' </summary>
	Private _validationErrors As MxEventList = New MxEventList()
	Private _validator As IValidator
	''' <summary>
	''' Latch that makes validation run once. Nothing in this class resets it, so later property
	''' changes do not cause a fresh Validate.
	''' </summary>
	Private _hasBeenValidated As Boolean = False

    Private _recordNumber As Integer
	''' <summary>
	''' Starts as an empty list, so LineItems is not Nothing unless a caller assigns Nothing. The
	''' detail lines are not part of Items, PropertyInformation or the copy constructor.
	''' </summary>
	Private _lineItems As TransactionSalesOrderDetailImportList = New TransactionSalesOrderDetailImportList()

	''' <summary>
	''' Values expected in InvoiceType. The InvoiceType setter accepts any string and does not check
	''' it against these.
	''' </summary>
	Public Const InvoiceTypeInvoice As String = "Invoice"
	Public Const InvoiceTypeCreditNote As String = "CreditNote"
	Public Const InvoiceTypeUnknown As String = "Unknown"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduledPurchaseOrderNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduledPurchaseOrderDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduledPurchaseOrderTime As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deliveryDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _coverUntilDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _coverUntilDays As Nullable(Of Integer)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _suppressOrderDetails As Nullable(Of Boolean)
    ''' <summary>
    ''' Shared instance returned by Empty and created on first use. There is one object for the
    ''' whole type, so a change made through it is seen by every caller of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionSalesOrderImport
    ''' <summary>
    ''' Name/value snapshot built by Items. Every header setter sets it to Nothing, so the next
    ''' Items read rebuilds it from the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Returns the held list itself, not a copy, so lines a caller adds go straight into this
    ''' instance's list.
    ''' </summary>
    Public Property LineItems() As TransactionSalesOrderDetailImportList
        Get
            Return _lineItems
        End Get
        Set(ByVal value As TransactionSalesOrderDetailImportList)
            _lineItems = value
        End Set
    End Property

	<XmlIgnore()> _
	Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
		Get
			' A new dictionary is built on every get, so entries a caller adds to the returned
			' object are not kept. The interface member therefore always reports no translations.
			Return New System.Collections.Generic.Dictionary(Of String, String)
		End Get
		Set(ByVal Value As System.Collections.Generic.Dictionary(Of String, String))
			'do nothing.
		End Set
	End Property
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
		End Set
	End Property
	''' <summary>
	''' Wraps EntityID in a Nullable that always has a value. When the reader or dictionary
	''' constructor falls back for EntityID, it stores Long.MinValue, which this returns as a real
	''' value rather than Nothing.
	''' </summary>
	Public Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
		Return EntityID
	End Function
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim id As StringBuilder = New StringBuilder()
            Return id.ToString
        End Get
    End Property

    Private _recordImported As Boolean = False

    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
		Get
			Return _recordImported
		End Get
		Set(ByVal value As Boolean)
			_recordImported = value
		End Set
    End Property

    ''' <summary>
    ''' Defaults to True, so a record counts as correctly sized until the importer says otherwise.
    ''' </summary>
    Private _fieldCountMatchesHeader As Boolean = True

    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
		Get
            Return _fieldCountMatchesHeader
        End Get
		Set(ByVal value As Boolean)
            _fieldCountMatchesHeader = value
        End Set
    End Property



	''' <summary>
	''' Must be assigned before IsValid is first read. A validator set afterwards is never
	''' consulted, because the validation latch is already set.
	''' </summary>
	Public Overloads Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
		Get
			Return _validator
		End Get
		Set(ByVal value As IValidator)
			_validator = value
		End Set
	End Property

	''' <summary>
	''' Runs Validate on first access and then returns the cached result. Example: reading IsValid
	''' with no validator gives True, and assigning a validator afterwards still leaves it True.
	''' </summary>
	Public Overloads ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
		Get
			If Not _hasBeenValidated Then
				Me.Validate()
			End If
			Return _isValid
		End Get
	End Property

	Public Overloads ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
		Get
			Return (_validationErrors)
		End Get
	End Property

	''' <summary>
	''' With no validator the record counts as valid; otherwise the validator's Boolean decides. The
	''' latch and a provisional True are set before the validator is called. A validator that reads
	''' IsValid on this object therefore gets True instead of calling back into Validate.
	''' </summary>
	Private Sub Validate()
		_isValid = True
		_hasBeenValidated = True

		If Not _validator Is Nothing Then
			_isValid = _validator.Validate(Me)
		End If

	End Sub

    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal value As String)
            ' The three clauses cover Nothing to a value, a value to a different value, and a
            ' value to Nothing. When the old value is Nothing, the first clause is True and OrElse
            ' stops there, so _vendorCode.Equals is never called on Nothing. String.Equals is
            ' ordinal, so "a" to "A" counts as a change, while "A" to "A" fails all three clauses
            ' and keeps Items cached.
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
            ' CObj boxes the Long, and a boxed Long is never Nothing, so only the middle clause
            ' can pass. Example: 5 to 5 raises no event; 5 to 6 stores 6, clears Items and
            ' notifies.
            If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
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
            If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing) Then
                _vendorName = value
                _items = Nothing
                OnPropertyChanged("VendorName")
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

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Uses the same change test as VendorID. The stored value is also what GetEntityID
            ' reports.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property ScheduledPurchaseOrderNumber() As String
        Get
            Return _scheduledPurchaseOrderNumber
        End Get
        Set(ByVal value As String)
            If (_scheduledPurchaseOrderNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _scheduledPurchaseOrderNumber.Equals(value)) OrElse (value Is Nothing AndAlso _scheduledPurchaseOrderNumber IsNot Nothing) Then
                _scheduledPurchaseOrderNumber = value
                _items = Nothing
                OnPropertyChanged("ScheduledPurchaseOrderNumber")
            End If
        End Set
    End Property

    Public Overridable Property ScheduledPurchaseOrderDate() As DateTime
        Get
            Return _scheduledPurchaseOrderDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only, so a value that differs only in Kind counts as
            ' unchanged: it is not stored and raises no event.
            If (CObj(_scheduledPurchaseOrderDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _scheduledPurchaseOrderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_scheduledPurchaseOrderDate) IsNot Nothing) Then
                _scheduledPurchaseOrderDate = value
                _items = Nothing
                OnPropertyChanged("ScheduledPurchaseOrderDate")
            End If
        End Set
    End Property

    Public Overridable Property ScheduledPurchaseOrderTime() As DateTime
        Get
            Return _scheduledPurchaseOrderTime
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_scheduledPurchaseOrderTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _scheduledPurchaseOrderTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_scheduledPurchaseOrderTime) IsNot Nothing) Then
                _scheduledPurchaseOrderTime = value
                _items = Nothing
                OnPropertyChanged("ScheduledPurchaseOrderTime")
            End If
        End Set
    End Property

    Public Overridable Property TotalAmount() As Decimal
        Get
            Return _totalAmount
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale. Example: setting 1.00 over 1.0 is
            ' treated as no change, so the stored value keeps scale 1.
            If (CObj(_totalAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _totalAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalAmount) IsNot Nothing) Then
                _totalAmount = value
                _items = Nothing
                OnPropertyChanged("TotalAmount")
            End If
        End Set
    End Property

    Public Overridable Property InvoiceType() As String
        Get
            Return _invoiceType
        End Get
        Set(ByVal value As String)
            If (_invoiceType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _invoiceType.Equals(value)) OrElse (value Is Nothing AndAlso _invoiceType IsNot Nothing) Then
                _invoiceType = value
                _items = Nothing
                OnPropertyChanged("InvoiceType")
            End If
        End Set
    End Property

    Public Overridable Property DeliveryDate() As DateTime
        Get
            Return _deliveryDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_deliveryDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _deliveryDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_deliveryDate) IsNot Nothing) Then
                _deliveryDate = value
                _items = Nothing
                OnPropertyChanged("DeliveryDate")
            End If
        End Set
    End Property

    Public Overridable Property CoverUntilDate() As DateTime
        Get
            Return _coverUntilDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_coverUntilDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _coverUntilDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_coverUntilDate) IsNot Nothing) Then
                _coverUntilDate = value
                _items = Nothing
                OnPropertyChanged("CoverUntilDate")
            End If
        End Set
    End Property

    Public Overridable Property CoverUntilDays() As Nullable(Of Integer)
        Get
            Return _coverUntilDays
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Boxing an empty Nullable gives Nothing, so all three clauses can apply here. Nothing
            ' to 5 passes the first, 5 to 7 the second, and 5 to Nothing the third.
            ' Nullable.Equals handles an empty value on either side.
            If (CObj(_coverUntilDays) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _coverUntilDays.Equals(CObj(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_coverUntilDays) IsNot Nothing) Then
                _coverUntilDays = value
                _items = Nothing
                OnPropertyChanged("CoverUntilDays")
            End If
        End Set
    End Property

    Public Overridable Property SuppressOrderDetails() As Nullable(Of Boolean)
        Get
            Return _suppressOrderDetails
        End Get
        Set(ByVal value As Nullable(Of Boolean))
            ' Same test as CoverUntilDays. Example: Nothing to False counts as a change even
            ' though False is the Boolean default.
            If (CObj(_suppressOrderDetails) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _suppressOrderDetails.Equals(CObj(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_suppressOrderDetails) IsNot Nothing) Then
                _suppressOrderDetails = value
                _items = Nothing
                OnPropertyChanged("SuppressOrderDetails")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves the Long and Decimal fields at 0 and the strings and nullables at Nothing. These are
    ''' not the MinValue markers used by Empty and the reader and dictionary constructors.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no change notifications are raised. _items is still Nothing, so
    ''' Items is built from these values on first read.
    ''' </summary>
    Public Sub New(ByVal vendorCode As String, ByVal vendorID As Long, ByVal vendorName As String, ByVal storeNumber As String, ByVal entityID As Long, ByVal scheduledPurchaseOrderNumber As String, ByVal scheduledPurchaseOrderDate As DateTime, ByVal scheduledPurchaseOrderTime As DateTime, ByVal totalAmount As Decimal, ByVal invoiceType As String, ByVal deliveryDate As DateTime, ByVal coverUntilDate As DateTime, ByVal coverUntilDays As Nullable(Of Integer), ByVal suppressOrderDetails As Nullable(Of Boolean))
        _vendorCode = vendorCode
        _vendorID = vendorID
        _vendorName = vendorName
        _storeNumber = storeNumber
        _entityID = entityID
        _scheduledPurchaseOrderNumber = scheduledPurchaseOrderNumber
        _scheduledPurchaseOrderDate = scheduledPurchaseOrderDate
        _scheduledPurchaseOrderTime = scheduledPurchaseOrderTime
        _totalAmount = totalAmount
        _invoiceType = invoiceType
        _deliveryDate = deliveryDate
        _coverUntilDate = coverUntilDate
        _coverUntilDays = coverUntilDays
        _suppressOrderDetails = suppressOrderDetails
    End Sub

    ''' <summary>
    ''' Closes the reader after taking one row. Use the two-argument form to keep it open, for
    ''' example while looping over many rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads whatever row the reader is on; no Read call is made here, so the caller must position
    ''' it first. Each lookup passes its fallback: Nothing for strings and nullables, MinValue for
    ''' Long and Decimal, and DATETIME_NULL for dates. Fields are set directly, so no events fire.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _vendorCode = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorCode", Nothing)
        _vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _scheduledPurchaseOrderNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "ScheduledPurchaseOrderNumber", Nothing)
        _scheduledPurchaseOrderDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ScheduledPurchaseOrderDate", MxConstants.DATETIME_NULL)
        _scheduledPurchaseOrderTime = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ScheduledPurchaseOrderTime", MxConstants.DATETIME_NULL)
        _totalAmount = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalAmount", Decimal.MinValue)
        _invoiceType = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceType", Nothing)
        _deliveryDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DeliveryDate", MxConstants.DATETIME_NULL)
        _coverUntilDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CoverUntilDate", MxConstants.DATETIME_NULL)
        _coverUntilDays = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "CoverUntilDays", Nothing)
        _suppressOrderDetails = DataHelper.TryGetValueFromReader(Of Nullable(Of Boolean))(reader, "SuppressOrderDetails", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads the same keys as the reader constructor, but the string fallbacks are String.Empty
    ''' instead of Nothing. The same absent value can therefore differ by source, so test with
    ''' String.IsNullOrEmpty when data may come from either.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _vendorCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        _vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _scheduledPurchaseOrderNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ScheduledPurchaseOrderNumber", String.Empty)
        _scheduledPurchaseOrderDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ScheduledPurchaseOrderDate", MxConstants.DATETIME_NULL)
        _scheduledPurchaseOrderTime = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ScheduledPurchaseOrderTime", MxConstants.DATETIME_NULL)
        _totalAmount = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmount", Decimal.MinValue)
        _invoiceType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceType", String.Empty)
        _deliveryDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DeliveryDate", MxConstants.DATETIME_NULL)
        _coverUntilDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CoverUntilDate", MxConstants.DATETIME_NULL)
        _coverUntilDays = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "CoverUntilDays", Nothing)
        _suppressOrderDetails = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Boolean))(dictionary, "SuppressOrderDetails", Nothing)
    End Sub

    ''' <summary>
    ''' Copies the header through the property setters, so a change event fires for each property
    ''' whose source value differs from the new instance's default. Example: a source VendorID of 0
    ''' raises no event, while 42 does. Line items, record number, validator and import flags are
    ''' not copied.
    ''' </summary>
    Public Sub New(ByVal source As TransactionSalesOrderImport)
        VendorCode = source.VendorCode
        VendorID = source.VendorID
        VendorName = source.VendorName
        StoreNumber = source.StoreNumber
        EntityID = source.EntityID
        ScheduledPurchaseOrderNumber = source.ScheduledPurchaseOrderNumber
        ScheduledPurchaseOrderDate = source.ScheduledPurchaseOrderDate
        ScheduledPurchaseOrderTime = source.ScheduledPurchaseOrderTime
        TotalAmount = source.TotalAmount
        InvoiceType = source.InvoiceType
        DeliveryDate = source.DeliveryDate
        CoverUntilDate = source.CoverUntilDate
        CoverUntilDays = source.CoverUntilDays
        SuppressOrderDetails = source.SuppressOrderDetails
    End Sub

    ''' <summary>
    ''' Builds the snapshot once and keeps it until a setter clears it. Writing to the returned
    ''' dictionary does not change the fields. Dictionary.Add throws on a repeated key, so each name
    ''' may appear only once; the names match those in PropertyInformation.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("VendorID", _vendorID)
                _items.Add("VendorName", _vendorName)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("EntityID", _entityID)
                _items.Add("ScheduledPurchaseOrderNumber", _scheduledPurchaseOrderNumber)
                _items.Add("ScheduledPurchaseOrderDate", _scheduledPurchaseOrderDate)
                _items.Add("ScheduledPurchaseOrderTime", _scheduledPurchaseOrderTime)
                _items.Add("TotalAmount", _totalAmount)
                _items.Add("InvoiceType", _invoiceType)
                _items.Add("DeliveryDate", _deliveryDate)
                _items.Add("CoverUntilDate", _coverUntilDate)
                _items.Add("CoverUntilDays", _coverUntilDays)
                _items.Add("SuppressOrderDetails", _suppressOrderDetails)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Built on first access through the setters. Example: a new instance has _vendorCode Nothing,
    ''' so assigning String.Empty passes the Nothing-to-value clause and is stored.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionSalesOrderImport
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionSalesOrderImport()
                With emptyInstance
                    .VendorCode = String.Empty
                    .VendorID = Long.MinValue
                    .VendorName = String.Empty
                    .StoreNumber = String.Empty
                    .EntityID = Long.MinValue
                    .ScheduledPurchaseOrderNumber = String.Empty
                    .ScheduledPurchaseOrderDate = MxConstants.DATETIME_NULL
                    .ScheduledPurchaseOrderTime = MxConstants.DATETIME_NULL
                    .TotalAmount = Decimal.MinValue
                    .InvoiceType = String.Empty
                    .DeliveryDate = MxConstants.DATETIME_NULL
                    .CoverUntilDate = MxConstants.DATETIME_NULL
                    .CoverUntilDays = Nothing
                    .SuppressOrderDetails = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Collects the header properties by name through reflection, in the order callers receive
    ''' them. GetProperty returns Nothing for a name that does not exist, so renaming a property
    ''' without updating its string here adds Nothing to the collection. LineItems and the
    ''' IImportable members are left out.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection()
        Dim entityType As Type = GetType(TransactionSalesOrderImport)
        properties.Add(entityType.GetProperty("VendorCode"))
        properties.Add(entityType.GetProperty("VendorID"))
        properties.Add(entityType.GetProperty("VendorName"))
        properties.Add(entityType.GetProperty("StoreNumber"))
        properties.Add(entityType.GetProperty("EntityID"))
        properties.Add(entityType.GetProperty("ScheduledPurchaseOrderNumber"))
        properties.Add(entityType.GetProperty("ScheduledPurchaseOrderDate"))
        properties.Add(entityType.GetProperty("ScheduledPurchaseOrderTime"))
        properties.Add(entityType.GetProperty("TotalAmount"))
        properties.Add(entityType.GetProperty("InvoiceType"))
        properties.Add(entityType.GetProperty("DeliveryDate"))
        properties.Add(entityType.GetProperty("CoverUntilDate"))
        properties.Add(entityType.GetProperty("CoverUntilDays"))
        properties.Add(entityType.GetProperty("SuppressOrderDetails"))
        Return properties
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, built fresh on each call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
