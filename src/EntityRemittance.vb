' Holds one entity's remittance state for a single period: its dates, fiscal period, fee, invoice
' and payment totals, authorisation flags, polling counts and three attached summary lists.
' Instances come from a data reader row, a dictionary, a period, explicit values or a copy of
' another instance. Every property setter clears the cached Items dictionary, so the next read of
' Items rebuilds it from the current fields. The shared Empty instance holds the sentinel values
' (MinValue numbers, DATETIME_NULL dates, empty strings), and the period constructor copies it
' before filling in the period fields.
Option Explicit On 
Option Strict On

Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.BasicTypes
Imports RENVATEC.Utilities
Imports System.Reflection

''' <summary>
''' Serializable business object; the cached Items dictionary is marked NonSerialized, so a
''' deserialized instance starts with no cache and rebuilds it on first access.
''' </summary>
<Serializable()> _
Public Class EntityRemittance
    Inherits MxBusinessObject

#Region " Private Member Variables "

    ''' <summary>
    ''' Lazily built name-to-value snapshot behind Items; Nothing means the cache is stale or not
    ''' yet built, and every property setter sets it back to Nothing.
    ''' </summary>
    <NonSerialized()> _
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Backing store for the shared Empty sentinel, created on first access and then reused.
    ''' </summary>
    <NonSerialized()> _
    Private Shared _empty As EntityRemittance

    Private _entityID As Int64
    Private _entity As String
    Private _startDate As Date
    Private _endDate As Date
    ''' <summary>
    ''' The three authorisation flags start False; IsClosed is derived from the fees and payment
    ''' flags only.
    ''' </summary>
    Private _feesAuthorised As Boolean = False
    Private _invoicesAuthorised As Boolean = False
    Private _paymentAuthorised As Boolean = False
    ''' <summary>
    ''' Totals hold Decimal.MinValue, not zero, when built from Empty or when the reader or
    ''' dictionary constructor supplies no value.
    ''' </summary>
    Private _feeTotal As Decimal
    Private _invoiceTotal As Decimal
Private _totalDue As Decimal
Private _paymentAmount As Decimal
Private _fiscalYear As String
Private _periodNo As Integer
Private _salesSubmitted As Boolean
Private _isPolled As Boolean
''' <summary>
''' PolledDays and DaysOpen feed PolledDaysText and PolledDaysTextColor; both hold Int32.MinValue
''' when unset through Empty or the reader or dictionary constructors.
''' </summary>
Private _polledDays As Integer
Private _daysOpen As Integer

    ''' <summary>
    ''' Attached lists are held by reference; the copy constructor assigns the same list objects to
    ''' the new instance.
    ''' </summary>
    Private _feeSummaryList As TransactionEntityFeeSummaryCollection
    Private _invoiceList As InvoiceList
    Private _paymentSummaryList As TransactionEntityPaymentSummaryCollection

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Sets only the id, dates and three flags. The other fields keep their language defaults (0,
    ''' Nothing, False), not the MinValue sentinels that Empty uses.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal startDate As Date, ByVal endDate As Date, ByVal feesAuthorised As Boolean, ByVal invoicesAuthorised As Boolean, ByVal paymentAuthorised As Boolean)
        _entityID = entityID
        _startDate = startDate
        _endDate = endDate
        _feesAuthorised = feesAuthorised
        _invoicesAuthorised = invoicesAuthorised
        _paymentAuthorised = paymentAuthorised
    End Sub

    Public Sub New(ByVal entityID As Int64, ByVal period As MxPeriod)
        ' Chains to the copy constructor with Empty, so every field starts at its sentinel before
        ' the period values below replace some of them. Empty itself is only read here, not
        ' changed.
        Me.New(Empty)

        _entityID = entityID

        ' Dates, fiscal year and period number come from the period. Totals, flags and lists keep
        ' Empty's sentinels (MinValue, False, Nothing).
        _startDate = period.StartDate
        _endDate = period.EndDate
        _fiscalYear = period.FiscalYear
        _periodNo = period.PeriodNo

    End Sub

    Public ReadOnly Property PolledDaysText() As String
        Get
            ' Renders polled days over open days; for example PolledDays 3 and DaysOpen 5 give "3
            ' / 5".
            Return String.Format("{0} / {1}", PolledDays, DaysOpen)
        End Get
    End Property

    Public ReadOnly Property PolledDaysTextColor() As Drawing.Color
        Get
            ' Red when no days are open or polling is behind. For example 0 / 0 and 3 / 5 are red,
            ' and 5 / 5 is black. With both counts at Int32.MinValue, DaysOpen is not 0 and
            ' PolledDays is not less, so the result is black.
            If DaysOpen = 0 OrElse PolledDays < DaysOpen Then
                Return Drawing.Color.Red
            Else
                Return Drawing.Color.Black
            End If
        End Get
    End Property


    ''' <summary>
    ''' Parameterless constructor leaves every field at its language default; Empty uses it and then
    ''' sets the sentinels through the setters.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Full constructor assigning each field directly. The three lists are stored as the references
    ''' passed in.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal entity As String, ByVal startDate As Date, ByVal endDate As Date, ByVal feesAuthorised As Boolean, ByVal invoicesAuthorised As Boolean, ByVal paymentAuthorised As Boolean, ByVal feeTotal As Decimal, ByVal invoiceTotal As Decimal, ByVal totalDue As Decimal, ByVal paymentAmount As Decimal, ByVal fiscalYear As String, ByVal periodNo As Integer, ByVal salesSubmitted As Boolean, ByVal isPolled As Boolean, ByVal polledDays As Integer, ByVal daysOpen As Integer, ByVal feeSummaryList As TransactionEntityFeeSummaryCollection, ByVal invoiceList As InvoiceList, ByVal paymentSummaryList As TransactionEntityPaymentSummaryCollection)
        _entityID = entityID
        _entity = entity
        _startDate = startDate
        _endDate = endDate
        _feesAuthorised = feesAuthorised
        _invoicesAuthorised = invoicesAuthorised
        _paymentAuthorised = paymentAuthorised
        _feeTotal = feeTotal
        _invoiceTotal = invoiceTotal
        _totalDue = totalDue
        _paymentAmount = paymentAmount
        _fiscalYear = fiscalYear
        _periodNo = periodNo
        _salesSubmitted = salesSubmitted
        _isPolled = isPolled
        _polledDays = polledDays
        _daysOpen = daysOpen
        _feeSummaryList = feeSummaryList
        _invoiceList = invoiceList
        _paymentSummaryList = paymentSummaryList
    End Sub

    ''' <summary>
    ''' Reads the current row of the reader without advancing it, so the caller must already have
    ''' positioned it with Read. The third argument of each call matches Empty's sentinels, except
    ''' that Entity and FiscalYear fall back to Nothing rather than String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityID = TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        _entity = TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        _startDate = TryGetValueFromReader(reader, "StartDate", DATETIME_NULL)
        _endDate = TryGetValueFromReader(reader, "EndDate", DATETIME_NULL)
        _feesAuthorised = TryGetValueFromReader(reader, "FeesAuthorised", False)
        _invoicesAuthorised = TryGetValueFromReader(reader, "InvoicesAuthorised", False)
        _paymentAuthorised = TryGetValueFromReader(reader, "PaymentAuthorised", False)
        _feeTotal = TryGetValueFromReader(reader, "FeeTotal", Decimal.MinValue)
        _invoiceTotal = TryGetValueFromReader(reader, "InvoiceTotal", Decimal.MinValue)
        _totalDue = TryGetValueFromReader(reader, "TotalDue", Decimal.MinValue)
        _paymentAmount = TryGetValueFromReader(reader, "PaymentAmount", Decimal.MinValue)
        _fiscalYear = TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        _periodNo = TryGetValueFromReader(reader, "PeriodNo", Int32.MinValue)
        _salesSubmitted = TryGetValueFromReader(reader, "SalesSubmitted", False)
        _isPolled = TryGetValueFromReader(reader, "IsPolled", False)
        _polledDays = TryGetValueFromReader(reader, "PolledDays", Int32.MinValue)
        _daysOpen = TryGetValueFromReader(reader, "DaysOpen", Int32.MinValue)
        _feeSummaryList = TryGetValueFromReader(reader, "FeeSummaryList", CType(Nothing, TransactionEntityFeeSummaryCollection))
        _invoiceList = TryGetValueFromReader(reader, "InvoiceList", CType(Nothing, InvoiceList))
        _paymentSummaryList = TryGetValueFromReader(reader, "PaymentSummaryList", CType(Nothing, TransactionEntityPaymentSummaryCollection))
        ' Closing is the default; a caller building several instances from one reader must pass
        ' False, or the reader is closed after the first row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same field mapping as the reader constructor, keyed by the same names as Items, but string
    ''' fields fall back to String.Empty, matching Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _entity = TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        _startDate = TryGetValueFromDictionary(dictionary, "StartDate", DATETIME_NULL)
        _endDate = TryGetValueFromDictionary(dictionary, "EndDate", DATETIME_NULL)
        _feesAuthorised = TryGetValueFromDictionary(dictionary, "FeesAuthorised", False)
        _invoicesAuthorised = TryGetValueFromDictionary(dictionary, "InvoicesAuthorised", False)
        _paymentAuthorised = TryGetValueFromDictionary(dictionary, "PaymentAuthorised", False)
        _feeTotal = TryGetValueFromDictionary(dictionary, "FeeTotal", Decimal.MinValue)
        _invoiceTotal = TryGetValueFromDictionary(dictionary, "InvoiceTotal", Decimal.MinValue)
        _totalDue = TryGetValueFromDictionary(dictionary, "TotalDue", Decimal.MinValue)
        _paymentAmount = TryGetValueFromDictionary(dictionary, "PaymentAmount", Decimal.MinValue)
        _fiscalYear = TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _periodNo = TryGetValueFromDictionary(dictionary, "PeriodNo", Int32.MinValue)
        _salesSubmitted = TryGetValueFromDictionary(dictionary, "SalesSubmitted", False)
        _isPolled = TryGetValueFromDictionary(dictionary, "IsPolled", False)
        _polledDays = TryGetValueFromDictionary(dictionary, "PolledDays", Int32.MinValue)
        _daysOpen = TryGetValueFromDictionary(dictionary, "DaysOpen", Int32.MinValue)
        _feeSummaryList = TryGetValueFromDictionary(dictionary, "FeeSummaryList", CType(Nothing, TransactionEntityFeeSummaryCollection))
        _invoiceList = TryGetValueFromDictionary(dictionary, "InvoiceList", CType(Nothing, InvoiceList))
        _paymentSummaryList = TryGetValueFromDictionary(dictionary, "PaymentSummaryList", CType(Nothing, TransactionEntityPaymentSummaryCollection))
    End Sub

    ''' <summary>
    ''' Copies through the public properties rather than the fields, so overridden setters in
    ''' subclasses run. Each setter also clears _items, which is Nothing at this point anyway. List
    ''' properties are assigned as is, not rebuilt.
    ''' </summary>
    Public Sub New(ByVal source As EntityRemittance)
        EntityID = source.EntityID
        Entity = source.Entity
        StartDate = source.StartDate
        EndDate = source.EndDate
        FeesAuthorised = source.FeesAuthorised
        InvoicesAuthorised = source.InvoicesAuthorised
        PaymentAuthorised = source.PaymentAuthorised
        FeeTotal = source.FeeTotal
        InvoiceTotal = source.InvoiceTotal
        TotalDue = source.TotalDue
        PaymentAmount = source.PaymentAmount
        FiscalYear = source.FiscalYear
        PeriodNo = source.PeriodNo
        SalesSubmitted = source.SalesSubmitted
        IsPolled = source.IsPolled
        PolledDays = source.PolledDays
        DaysOpen = source.DaysOpen
        FeeSummaryList = source.FeeSummaryList
        ' Qualified with Me because InvoiceList is also the name of the property's type.
        Me.InvoiceList = source.InvoiceList
        PaymentSummaryList = source.PaymentSummaryList
    End Sub
#End Region

#Region " Object Collection Methods "

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Builds the snapshot only once per change. Values are boxed at build time, so the
            ' dictionary reflects the fields as they were when it was built, until a setter clears
            ' it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys use the same names and order as PropertyInformation and as the reader and
                ' dictionary constructors; adding a property means updating all four places.
                _items.Add("EntityID", _entityID)
                _items.Add("Entity", _entity)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("FeesAuthorised", _feesAuthorised)
                _items.Add("InvoicesAuthorised", _invoicesAuthorised)
                _items.Add("PaymentAuthorised", _paymentAuthorised)
                _items.Add("FeeTotal", _feeTotal)
                _items.Add("InvoiceTotal", _invoiceTotal)
                _items.Add("TotalDue", _totalDue)
                _items.Add("PaymentAmount", _paymentAmount)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("SalesSubmitted", _salesSubmitted)
                _items.Add("IsPolled", _isPolled)
                _items.Add("PolledDays", _polledDays)
                _items.Add("DaysOpen", _daysOpen)
                _items.Add("FeeSummaryList", _feeSummaryList)
                _items.Add("InvoiceList", _invoiceList)
                _items.Add("PaymentSummaryList", _paymentSummaryList)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every setter below follows the same pattern: store the value, then drop the Items cache so
    ''' it cannot serve a stale value. Assigning a field directly instead of using the setter skips
    ''' that step.
    ''' </summary>
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            _entity = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            _startDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(ByVal value As Date)
            _endDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property FeesAuthorised() As Boolean
        Get
            Return _feesAuthorised
        End Get
        Set(ByVal value As Boolean)
            _feesAuthorised = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property InvoicesAuthorised() As Boolean
        Get
            Return _invoicesAuthorised
        End Get
        Set(ByVal value As Boolean)
            _invoicesAuthorised = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PaymentAuthorised() As Boolean
        Get
            Return _paymentAuthorised
        End Get
        Set(ByVal value As Boolean)
            _paymentAuthorised = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property FeeTotal() As Decimal
        Get
            Return _feeTotal
        End Get
        Set(ByVal value As Decimal)
            _feeTotal = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property InvoiceTotal() As Decimal
        Get
            Return _invoiceTotal
        End Get
        Set(ByVal value As Decimal)
            _invoiceTotal = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TotalDue() As Decimal
        Get
            Return _totalDue
        End Get
        Set(ByVal value As Decimal)
            _totalDue = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PaymentAmount() As Decimal
        Get
            Return _paymentAmount
        End Get
        Set(ByVal value As Decimal)
            _paymentAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            _fiscalYear = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Integer)
            _periodNo = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesSubmitted() As Boolean
        Get
            Return _salesSubmitted
        End Get
        Set(ByVal value As Boolean)
            _salesSubmitted = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property IsPolled() As Boolean
        Get
            Return _isPolled
        End Get
        Set(ByVal value As Boolean)
            _isPolled = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PolledDays() As Integer
        Get
            Return _polledDays
        End Get
        Set(ByVal value As Integer)
            _polledDays = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DaysOpen() As Integer
        Get
            Return _daysOpen
        End Get
        Set(ByVal value As Integer)
            _daysOpen = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Replacing a list clears the cache, but changing the contents of the current list does not;
    ''' Items holds the same list reference, so it still sees those changes.
    ''' </summary>
    Public Overridable Property FeeSummaryList() As TransactionEntityFeeSummaryCollection
        Get
            Return _feeSummaryList
        End Get
        Set(ByVal value As TransactionEntityFeeSummaryCollection)
            _feeSummaryList = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property InvoiceList() As InvoiceList
        Get
            Return _invoiceList
        End Get
        Set(ByVal value As InvoiceList)
            _invoiceList = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PaymentSummaryList() As TransactionEntityPaymentSummaryCollection
        Get
            Return _paymentSummaryList
        End Get
        Set(ByVal value As TransactionEntityPaymentSummaryCollection)
            _paymentSummaryList = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Shared Property Definitions "

    ''' <summary>
    ''' Lazily creates one shared sentinel instance, filled through the setters with the same values
    ''' the reader and dictionary constructors use as fallbacks. The period constructor copies from
    ''' it. Callers comparing against these sentinels rely on them not being changed.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As EntityRemittance
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityRemittance
                With emptyInstance
                    .EntityID = Int64.MinValue
                    .Entity = String.Empty
                    .StartDate = DATETIME_NULL
                    .EndDate = DATETIME_NULL
                    .FeesAuthorised = False
                    .InvoicesAuthorised = False
                    .PaymentAuthorised = False
                    .FeeTotal = Decimal.MinValue
                    .InvoiceTotal = Decimal.MinValue
                    .TotalDue = Decimal.MinValue
                    .PaymentAmount = Decimal.MinValue
                    .FiscalYear = String.Empty
                    .PeriodNo = Int32.MinValue
                    .SalesSubmitted = False
                    .IsPolled = False
                    .PolledDays = Int32.MinValue
                    .DaysOpen = Int32.MinValue
                    ' Lists stay Nothing in the sentinel, so instances copied from Empty have no
                    ' attached lists until one is assigned.
                    .FeeSummaryList = Nothing
                    .InvoiceList = Nothing
                    .PaymentSummaryList = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Builds a new collection on each call by looking up each property by name through reflection,
    ''' in the same order as Items. Type.GetProperty returns Nothing for a name that does not exist,
    ''' so a renamed property would add Nothing rather than fail here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim infoList As New PropertyInfoCollection
        With GetType(EntityRemittance)
            infoList.Add(.GetProperty("EntityID"))
            infoList.Add(.GetProperty("Entity"))
            infoList.Add(.GetProperty("StartDate"))
            infoList.Add(.GetProperty("EndDate"))
            infoList.Add(.GetProperty("FeesAuthorised"))
            infoList.Add(.GetProperty("InvoicesAuthorised"))
            infoList.Add(.GetProperty("PaymentAuthorised"))
            infoList.Add(.GetProperty("FeeTotal"))
            infoList.Add(.GetProperty("InvoiceTotal"))
            infoList.Add(.GetProperty("TotalDue"))
            infoList.Add(.GetProperty("PaymentAmount"))
            infoList.Add(.GetProperty("FiscalYear"))
            infoList.Add(.GetProperty("PeriodNo"))
            infoList.Add(.GetProperty("SalesSubmitted"))
            infoList.Add(.GetProperty("IsPolled"))
            infoList.Add(.GetProperty("PolledDays"))
            infoList.Add(.GetProperty("DaysOpen"))
            infoList.Add(.GetProperty("FeeSummaryList"))
            infoList.Add(.GetProperty("InvoiceList"))
            infoList.Add(.GetProperty("PaymentSummaryList"))
        End With
        Return infoList
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Reader mapping uses exactly the same property list as PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

#Region " Public Interface "

    ''' <summary>
    ''' True only when both fees and payment are authorised. InvoicesAuthorised plays no part; for
    ''' example fees True, invoices False and payment True still gives True.
    ''' </summary>
    Public ReadOnly Property IsClosed() As Boolean
        Get
            Return FeesAuthorised AndAlso PaymentAuthorised
        End Get
    End Property

    ''' <summary>
    ''' Identity key is the entity id alone, so two instances for the same entity in different
    ''' periods share a key.
    ''' </summary>
    Public ReadOnly Property Key() As Int64
        Get
            Return EntityID
        End Get
    End Property

#End Region

End Class
