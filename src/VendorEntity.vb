' Holds one vendor-to-entity settings record and lets it be built from explicit arguments, from
' the current row of an IDataReader, or from a dictionary keyed by the same column names. Every
' property setter stores a new value only when it differs from the old one, clears the cached
' Items dictionary so the next read rebuilds it from the fields, and then calls OnPropertyChanged
' in the base class. Values are read with fallbacks such as Long.MinValue, Integer.MinValue,
' Double.MinValue, zero bytes, False or Nothing, and the shared Empty instance is filled with
' matching sentinels. PropertyInformation lists the same properties by reflection so
' VendorEntityList can expose a collection of these records as a data reader.
Imports System.Reflection
Imports Brinofen.Common.Domain

''' <summary>
''' Marked Serializable so the runtime formatter can serialize instances; the cached Items
''' dictionary field is not excluded, so it is serialized along with the rest.
''' </summary>
<Serializable()>
Public Class VendorEntity
    Inherits EntityBase


#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its type default (0, False, Nothing), not at the MinValue sentinels;
    ''' Empty starts from this constructor and then assigns the sentinels through the setters.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its backing field, bypassing the setters, so no change
    ''' notification is raised and the Items cache stays unbuilt until first read.
    ''' AutoReceiveDelayMinutes may be Nothing, which stays a distinct no-value state rather than
    ''' becoming a number.
    ''' </summary>
    Public Sub New(ByVal vendorEntityID As Long, ByVal vendorID As Long, ByVal entityID As Long, ByVal daysRequiredIn As Integer, ByVal entityAccountCode As String, ByVal leadTime As Double, ByVal autoClearBackOrder As Byte, ByVal invoiceVendor As Byte, ByVal includeVendorInvoiceInRemit As Byte, ByVal orderFrequency As Double, ByVal blanketOrderRequired As Byte, ByVal quatroID As String, ByVal createQuatroOrder As Integer, ByVal orderItemCode As String, ByVal distribCode As String, ByVal generateCreditNote As Byte, ByVal overWriteTax As Byte, ByVal freightTaxable As Byte, ByVal scheduledOrderExtraDays As Integer, ByVal emailOrder As Boolean, ByVal distributionCenterId As Int32, ByVal autoReceive As Boolean, ByVal autoReceiveDelayMinutes As Short?, ByVal suppressOrderDetails As Boolean)
        MyBase.New()
        _vendorEntityID = vendorEntityID
        _vendorID = vendorID
        _entityID = entityID
        _daysRequiredIn = daysRequiredIn
        _entityAccountCode = entityAccountCode
        _leadTime = leadTime
        _autoClearBackOrder = autoClearBackOrder
        _invoiceVendor = invoiceVendor
        _includeVendorInvoiceInRemit = includeVendorInvoiceInRemit
        _orderFrequency = orderFrequency
        _blanketOrderRequired = blanketOrderRequired
        _quatroID = quatroID
        _createQuatroOrder = createQuatroOrder
        _orderItemCode = orderItemCode
        _distribCode = distribCode
        _generateCreditNote = generateCreditNote
        _overWriteTax = overWriteTax
        _freightTaxable = freightTaxable
        _scheduledOrderExtraDays = scheduledOrderExtraDays
        _emailOrder = emailOrder
        _distributionCenterId = distributionCenterId
        _autoReceive = autoReceive
        _autoReceiveDelayMinutes = autoReceiveDelayMinutes
        _suppressOrderDetails = suppressOrderDetails
    End Sub

    ''' <summary>
    ''' Reads the reader's current row and then closes the reader, so it suits a single-row result;
    ''' code that reads many rows uses the two-argument overload with False, as VendorEntityList
    ''' does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Expects the reader to be positioned on a row already, because this constructor never calls
    ''' Read. Each column is looked up by name, and the third argument of each call is the fallback
    ''' handed to the helper; these match the sentinels Empty uses, except that strings fall back to
    ''' Nothing here rather than String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        _vendorEntityID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorEntityID", Long.MinValue)
        _vendorID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        _entityID = Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _daysRequiredIn = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "DaysRequiredIn", Integer.MinValue)
        _entityAccountCode = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "EntityAccountCode", CStr(Nothing))
        _leadTime = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "LeadTime", Double.MinValue)
        _autoClearBackOrder = Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "AutoClearBackOrder", CByte(0))
        _invoiceVendor = Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "InvoiceVendor", CByte(0))
        _includeVendorInvoiceInRemit = Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "IncludeVendorInvoiceInRemit", CByte(0))
        _orderFrequency = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "OrderFrequency", Double.MinValue)
        _blanketOrderRequired = Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "BlanketOrderRequired", CByte(0))
        _quatroID = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "QuatroID", CStr(Nothing))
        _createQuatroOrder = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "CreateQuatroOrder", Integer.MinValue)
        _orderItemCode = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "OrderItemCode", CStr(Nothing))
        _distribCode = Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "DistribCode", CStr(Nothing))
        _generateCreditNote = Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "GenerateCreditNote", CByte(0))
        _overWriteTax = Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "OverWriteTax", CByte(0))
        _freightTaxable = Common.Data.DataHelper.TryGetValueFromReader(Of Byte)(reader, "FreightTaxable", CByte(0))
        _scheduledOrderExtraDays = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "ScheduledOrderExtraDays", Integer.MinValue)
        _emailOrder = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EmailOrder", False)
        _distributionCenterId = Common.Data.DataHelper.TryGetValueFromReader(Of Integer)(reader, "DistributionCenterId", Integer.MinValue)
        _autoReceive = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AutoReceive", False)
        ' Read as a nullable Short so that the absence of a delay stays Nothing instead of
        ' collapsing to a numeric sentinel like the other integer fields.
        _autoReceiveDelayMinutes = Common.Data.DataHelper.TryGetValueFromReader(Of Short?)(reader, "AutoReceiveDelayMinutes", Nothing)
        _suppressOrderDetails = Common.Data.DataHelper.TryGetValueFromReader(Of Boolean)(reader, "SuppressOrderDetails", False)
        ' Closing here makes the reader unusable for further rows, which is why the list
        ' constructor passes False for each row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key names as the reader constructor and as Items, so the dictionary Items
    ''' returns can be passed straight back in; the string fallbacks here are String.Empty, whereas
    ''' the reader path uses Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _vendorEntityID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorEntityID", Long.MinValue)
        _vendorID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        _entityID = Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _daysRequiredIn = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DaysRequiredIn", Integer.MinValue)
        _entityAccountCode = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityAccountCode", String.Empty)
        _leadTime = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LeadTime", Double.MinValue)
        _autoClearBackOrder = Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "AutoClearBackOrder", CByte(0))
        _invoiceVendor = Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "InvoiceVendor", CByte(0))
        _includeVendorInvoiceInRemit = Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "IncludeVendorInvoiceInRemit", CByte(0))
        _orderFrequency = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OrderFrequency", Double.MinValue)
        _blanketOrderRequired = Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "BlanketOrderRequired", CByte(0))
        _quatroID = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "QuatroID", String.Empty)
        _createQuatroOrder = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CreateQuatroOrder", Integer.MinValue)
        _orderItemCode = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OrderItemCode", String.Empty)
        _distribCode = Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DistribCode", String.Empty)
        _generateCreditNote = Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "GenerateCreditNote", CByte(0))
        _overWriteTax = Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "OverWriteTax", CByte(0))
        _freightTaxable = Common.Data.DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "FreightTaxable", CByte(0))
        _scheduledOrderExtraDays = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ScheduledOrderExtraDays", Integer.MinValue)
        _emailOrder = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EmailOrder", False)
        _distributionCenterId = Common.Data.DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DistributionCenterId", Integer.MinValue)
        _autoReceive = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoReceive", False)
        _autoReceiveDelayMinutes = Common.Data.DataHelper.TryGetValueFromDictionary(Of Short?)(dictionary, "AutoReceiveDelayMinutes", Nothing)
        _suppressOrderDetails = Common.Data.DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "SuppressOrderDetails", False)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Lazily built name-to-value snapshot of the fields; Nothing means it has not been built yet
    ''' or a setter has made it stale.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Rebuilt from the fields on the first read after construction or after any setter changed a
    ''' value, and XmlIgnore keeps this derived view out of XML serialization. Value-type fields are
    ''' boxed as they are added, so the dictionary holds the values as of its build. Dictionary.Add
    ''' throws on a duplicate key, so each name may appear only once.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If (_items Is Nothing) Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("VendorEntityID", _vendorEntityID)
                _items.Add("VendorID", _vendorID)
                _items.Add("EntityID", _entityID)
                _items.Add("DaysRequiredIn", _daysRequiredIn)
                _items.Add("EntityAccountCode", _entityAccountCode)
                _items.Add("LeadTime", _leadTime)
                _items.Add("AutoClearBackOrder", _autoClearBackOrder)
                _items.Add("InvoiceVendor", _invoiceVendor)
                _items.Add("IncludeVendorInvoiceInRemit", _includeVendorInvoiceInRemit)
                _items.Add("OrderFrequency", _orderFrequency)
                _items.Add("BlanketOrderRequired", _blanketOrderRequired)
                _items.Add("QuatroID", _quatroID)
                _items.Add("CreateQuatroOrder", _createQuatroOrder)
                _items.Add("OrderItemCode", _orderItemCode)
                _items.Add("DistribCode", _distribCode)
                _items.Add("GenerateCreditNote", _generateCreditNote)
                _items.Add("OverWriteTax", _overWriteTax)
                _items.Add("FreightTaxable", _freightTaxable)
                _items.Add("ScheduledOrderExtraDays", _scheduledOrderExtraDays)
                _items.Add("EmailOrder", _emailOrder)
                _items.Add("DistributionCenterId", _distributionCenterId)
                _items.Add("AutoReceive", _autoReceive)
                _items.Add("AutoReceiveDelayMinutes", _autoReceiveDelayMinutes)
                _items.Add("SuppressOrderDetails", _suppressOrderDetails)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Backing fields are hidden from the debugger so that only the properties show when an
    ''' instance is inspected.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorEntityID As Long
    Public Overridable Property VendorEntityID() As Long
        Get
            Return _vendorEntityID
        End Get
        Set(ByVal Value As Long)
            ' Every setter in this class follows this pattern: compare, assign, drop the Items
            ' cache, then notify. Clearing _items before OnPropertyChanged means a handler that
            ' reads Items gets the new value; without the clear, Items would keep returning the
            ' old one. Assigning an equal value does nothing and raises no notification.
            If Not _vendorEntityID.Equals(Value) Then
                _vendorEntityID = Value
                _items = Nothing
                Me.OnPropertyChanged("VendorEntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Long
    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal Value As Long)
            If Not _vendorID.Equals(Value) Then
                _vendorID = Value
                _items = Nothing
                Me.OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            If Not _entityID.Equals(Value) Then
                _entityID = Value
                _items = Nothing
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _daysRequiredIn As Integer
    Public Overridable Property DaysRequiredIn() As Integer
        Get
            Return _daysRequiredIn
        End Get
        Set(ByVal Value As Integer)
            If Not _daysRequiredIn.Equals(Value) Then
                _daysRequiredIn = Value
                _items = Nothing
                Me.OnPropertyChanged("DaysRequiredIn")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityAccountCode As String
    Public Overridable Property EntityAccountCode() As String
        Get
            Return _entityAccountCode
        End Get
        Set(ByVal Value As String)
            ' Null-aware comparison in three clauses. The first catches a change from Nothing to a
            ' value. Because OrElse short-circuits, the second runs only when the old value is not
            ' Nothing, so its Equals call never dereferences Nothing. The third catches a change
            ' from a value to Nothing. String.Equals is ordinal and case-sensitive, so "ab" to
            ' "AB" counts as a change; the other string properties repeat this pattern.
            If (_entityAccountCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _entityAccountCode.Equals(Value)) OrElse (Value Is Nothing AndAlso _entityAccountCode IsNot Nothing) Then
                _entityAccountCode = Value
                _items = Nothing
                Me.OnPropertyChanged("EntityAccountCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _leadTime As Double
    Public Overridable Property LeadTime() As Double
        Get
            Return _leadTime
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals treats NaN as equal to NaN, unlike the = operator, so assigning NaN
            ' twice raises only one notification.
            If Not _leadTime.Equals(Value) Then
                _leadTime = Value
                _items = Nothing
                Me.OnPropertyChanged("LeadTime")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoClearBackOrder As Byte
    ''' <summary>
    ''' Any Byte value is accepted; nothing in this class limits it to 0 or 1.
    ''' </summary>
    Public Overridable Property AutoClearBackOrder() As Byte
        Get
            Return _autoClearBackOrder
        End Get
        Set(ByVal Value As Byte)
            If Not _autoClearBackOrder.Equals(Value) Then
                _autoClearBackOrder = Value
                _items = Nothing
                Me.OnPropertyChanged("AutoClearBackOrder")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceVendor As Byte
    Public Overridable Property InvoiceVendor() As Byte
        Get
            Return _invoiceVendor
        End Get
        Set(ByVal Value As Byte)
            If Not _invoiceVendor.Equals(Value) Then
                _invoiceVendor = Value
                _items = Nothing
                Me.OnPropertyChanged("InvoiceVendor")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _includeVendorInvoiceInRemit As Byte
    Public Overridable Property IncludeVendorInvoiceInRemit() As Byte
        Get
            Return _includeVendorInvoiceInRemit
        End Get
        Set(ByVal Value As Byte)
            If Not _includeVendorInvoiceInRemit.Equals(Value) Then
                _includeVendorInvoiceInRemit = Value
                _items = Nothing
                Me.OnPropertyChanged("IncludeVendorInvoiceInRemit")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderFrequency As Double
    Public Overridable Property OrderFrequency() As Double
        Get
            Return _orderFrequency
        End Get
        Set(ByVal Value As Double)
            If Not _orderFrequency.Equals(Value) Then
                _orderFrequency = Value
                _items = Nothing
                Me.OnPropertyChanged("OrderFrequency")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _blanketOrderRequired As Byte
    Public Overridable Property BlanketOrderRequired() As Byte
        Get
            Return _blanketOrderRequired
        End Get
        Set(ByVal Value As Byte)
            If Not _blanketOrderRequired.Equals(Value) Then
                _blanketOrderRequired = Value
                _items = Nothing
                Me.OnPropertyChanged("BlanketOrderRequired")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quatroID As String
    Public Overridable Property QuatroID() As String
        Get
            Return _quatroID
        End Get
        Set(ByVal Value As String)
            If (_quatroID Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _quatroID.Equals(Value)) OrElse (Value Is Nothing AndAlso _quatroID IsNot Nothing) Then
                _quatroID = Value
                _items = Nothing
                Me.OnPropertyChanged("QuatroID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _createQuatroOrder As Integer
    Public Overridable Property CreateQuatroOrder() As Integer
        Get
            Return _createQuatroOrder
        End Get
        Set(ByVal Value As Integer)
            If Not _createQuatroOrder.Equals(Value) Then
                _createQuatroOrder = Value
                _items = Nothing
                Me.OnPropertyChanged("CreateQuatroOrder")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderItemCode As String
    Public Overridable Property OrderItemCode() As String
        Get
            Return _orderItemCode
        End Get
        Set(ByVal Value As String)
            If (_orderItemCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _orderItemCode.Equals(Value)) OrElse (Value Is Nothing AndAlso _orderItemCode IsNot Nothing) Then
                _orderItemCode = Value
                _items = Nothing
                Me.OnPropertyChanged("OrderItemCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _distribCode As String
    Public Overridable Property DistribCode() As String
        Get
            Return _distribCode
        End Get
        Set(ByVal Value As String)
            If (_distribCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _distribCode.Equals(Value)) OrElse (Value Is Nothing AndAlso _distribCode IsNot Nothing) Then
                _distribCode = Value
                _items = Nothing
                Me.OnPropertyChanged("DistribCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _generateCreditNote As Byte
    Public Overridable Property GenerateCreditNote() As Byte
        Get
            Return _generateCreditNote
        End Get
        Set(ByVal Value As Byte)
            If Not _generateCreditNote.Equals(Value) Then
                _generateCreditNote = Value
                _items = Nothing
                Me.OnPropertyChanged("GenerateCreditNote")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overWriteTax As Byte
    Public Overridable Property OverWriteTax() As Byte
        Get
            Return _overWriteTax
        End Get
        Set(ByVal Value As Byte)
            If Not _overWriteTax.Equals(Value) Then
                _overWriteTax = Value
                _items = Nothing
                Me.OnPropertyChanged("OverWriteTax")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _freightTaxable As Byte
    Public Overridable Property FreightTaxable() As Byte
        Get
            Return _freightTaxable
        End Get
        Set(ByVal Value As Byte)
            If Not _freightTaxable.Equals(Value) Then
                _freightTaxable = Value
                _items = Nothing
                Me.OnPropertyChanged("FreightTaxable")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduledOrderExtraDays As Integer
    Public Overridable Property ScheduledOrderExtraDays() As Integer
        Get
            Return _scheduledOrderExtraDays
        End Get
        Set(ByVal Value As Integer)
            If Not _scheduledOrderExtraDays.Equals(Value) Then
                _scheduledOrderExtraDays = Value
                _items = Nothing
                Me.OnPropertyChanged("ScheduledOrderExtraDays")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _emailOrder As Boolean
    Public Overridable Property EmailOrder As Boolean
        Get
            Return _emailOrder
        End Get
        Set(ByVal Value As Boolean)
            If Not _emailOrder.Equals(Value) Then
                _emailOrder = Value
                _items = Nothing
                Me.OnPropertyChanged("EmailOrder")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _distributionCenterId As Int32
    Public Overridable Property DistributionCenterId As Int32
        Get
            Return _distributionCenterId
        End Get
        Set(ByVal Value As Int32)
            If Not _distributionCenterId.Equals(Value) Then
                _distributionCenterId = Value
                _items = Nothing
                Me.OnPropertyChanged("DistributionCenterId")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoReceive As Boolean
    Public Overridable Property AutoReceive As Boolean
        Get
            Return _autoReceive
        End Get
        Set(ByVal Value As Boolean)
            If Not _autoReceive.Equals(Value) Then
                _autoReceive = Value
                _items = Nothing
                Me.OnPropertyChanged("AutoReceive")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _autoReceiveDelayMinutes As Short?
    Public Overridable Property AutoReceiveDelayMinutes As Short?
        Get
            Return _autoReceiveDelayMinutes
        End Get
        Set(ByVal Value As Short?)
            ' Nullable comparison: a change from Nothing to 5 passes the first clause. With an old
            ' value of 5, CObj(Value) boxes the new value, so a new 5 compares equal and is
            ' ignored, and a new 7 does not. A new Nothing boxes to Nothing, which Short.Equals
            ' reports as unequal, so clearing the value still notifies. Nothing to Nothing passes
            ' neither clause and is ignored.
            If (Not _autoReceiveDelayMinutes.HasValue AndAlso Value.HasValue) OrElse (_autoReceiveDelayMinutes.HasValue AndAlso Not _autoReceiveDelayMinutes.Value.Equals(CObj(Value))) Then
                _autoReceiveDelayMinutes = Value
                _items = Nothing
                Me.OnPropertyChanged("AutoReceiveDelayMinutes")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Flags whether the vendor should have their on order details sent or not.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _suppressOrderDetails As Boolean
    Public Overridable Property SuppressOrderDetails As Boolean
        Get
            Return _suppressOrderDetails
        End Get
        Set(ByVal Value As Boolean)
            If Not _suppressOrderDetails.Equals(Value) Then
                _suppressOrderDetails = Value
                _items = Nothing
                Me.OnPropertyChanged("SuppressOrderDetails")
            End If
        End Set
    End Property

#End Region

#Region " Custom Methods "

    ''' <summary>
    ''' Shared instance created on the first read of Empty and returned by every later read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorEntity

    ''' <summary>
    ''' Returns an empty instance of this class.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As VendorEntity
        Get
            ' Assigns through the setters, so each sentinel that differs from the type default
            ' calls OnPropertyChanged on the instance before it is stored. Strings are set to
            ' String.Empty, which matches the dictionary constructor but not the reader
            ' constructor, which leaves Nothing.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorEntity
                With emptyInstance
                    .VendorEntityID = Long.MinValue
                    .VendorID = Long.MinValue
                    .EntityID = Long.MinValue
                    .DaysRequiredIn = Integer.MinValue
                    .EntityAccountCode = String.Empty
                    .LeadTime = Double.MinValue
                    ' Nothing assigned to a Byte is 0, which is already the field's value, so
                    ' these setters find no change and do nothing.
                    .AutoClearBackOrder = Nothing
                    .InvoiceVendor = Nothing
                    .IncludeVendorInvoiceInRemit = Nothing
                    .OrderFrequency = Double.MinValue
                    .BlanketOrderRequired = Nothing
                    .QuatroID = String.Empty
                    .CreateQuatroOrder = Integer.MinValue
                    .OrderItemCode = String.Empty
                    .DistribCode = String.Empty
                    .GenerateCreditNote = Nothing
                    .OverWriteTax = Nothing
                    .FreightTaxable = Nothing
                    .ScheduledOrderExtraDays = Integer.MinValue
                    .EmailOrder = False
                    .DistributionCenterId = Integer.MinValue
                    .AutoReceive = False
                    ' Nothing over Nothing passes neither clause of the nullable setter, so the
                    ' field simply stays without a value.
                    .AutoReceiveDelayMinutes = Nothing
                    .SuppressOrderDetails = False
                End With
                _empty = emptyInstance
            End If
            ' Callers get the same instance every time, and its properties remain settable, so a
            ' change made through Empty is seen by every later caller.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the properties of this class in a collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Type.GetProperty returns Nothing when no public property has the given name, so each
        ' string must match its property exactly; renaming a property without updating its string
        ' passes Nothing to Add. The order follows Items and the constructors, so a new property
        ' has to be added in all of these places.
        Dim toReturn As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(VendorEntity)
            toReturn.Add(.GetProperty("VendorEntityID"))
            toReturn.Add(.GetProperty("VendorID"))
            toReturn.Add(.GetProperty("EntityID"))
            toReturn.Add(.GetProperty("DaysRequiredIn"))
            toReturn.Add(.GetProperty("EntityAccountCode"))
            toReturn.Add(.GetProperty("LeadTime"))
            toReturn.Add(.GetProperty("AutoClearBackOrder"))
            toReturn.Add(.GetProperty("InvoiceVendor"))
            toReturn.Add(.GetProperty("IncludeVendorInvoiceInRemit"))
            toReturn.Add(.GetProperty("OrderFrequency"))
            toReturn.Add(.GetProperty("BlanketOrderRequired"))
            toReturn.Add(.GetProperty("QuatroID"))
            toReturn.Add(.GetProperty("CreateQuatroOrder"))
            toReturn.Add(.GetProperty("OrderItemCode"))
            toReturn.Add(.GetProperty("DistribCode"))
            toReturn.Add(.GetProperty("GenerateCreditNote"))
            toReturn.Add(.GetProperty("OverWriteTax"))
            toReturn.Add(.GetProperty("FreightTaxable"))
            toReturn.Add(.GetProperty("ScheduledOrderExtraDays"))
            toReturn.Add(.GetProperty("EmailOrder"))
            toReturn.Add(.GetProperty("DistributionCenterId"))
            toReturn.Add(.GetProperty("AutoReceive"))
            toReturn.Add(.GetProperty("AutoReceiveDelayMinutes"))
            toReturn.Add(.GetProperty("SuppressOrderDetails"))
        End With
        Return toReturn
    End Function

    ''' <summary>
    ''' Returns the properties of this class that should be used when creating readers.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Shadows hides the base member of the same name only when it is called through
        ' VendorEntity; through EntityBase the base version runs. Returning the full
        ' PropertyInformation makes every listed property a column of the reader built by
        ' VendorEntityList.CreateReader.
        Return PropertyInformation()
    End Function

#End Region

End Class
