' Holds one fulfillment order as a serializable business object: identifiers, a status code, a
' date and user for each workflow step, required dates, amounts, a note and an optional detail
' collection. Instances are filled from a data reader, a dictionary, another order or explicit
' arguments. Values missing from a source are left at sentinels such as MinValue,
' MxConstants.DATETIME_NULL, Nothing or String.Empty. Every property setter clears a cached
' name-to-value dictionary that Items rebuilds from the fields on its next read. State turns the
' stored status code into a State object for the state engine and back, while Empty and
' PropertyInformation supply a shared sentinel instance and ordered reflection metadata.
Option Explicit On

Imports System
Imports RENVATEC.Utilities

''' <summary>
''' The Serializable attribute lets formatters that honour it persist the private fields. The Items
''' property is marked XmlIgnore, so the XML serializer skips that cache.
''' </summary>
<Serializable()> _
Public Class FulfillmentOrder
    Inherits MxBusinessObject
    Implements IStateEngineObject

    ''' <summary>
    ''' DebuggerBrowsable Never on each backing field hides it from debugger variable windows, so
    ''' only the public properties appear there. The constructors write these fields directly or
    ''' through the matching property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionFulfillmentOrderID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fulfillmentCentreID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _createDate As DateTime
    ''' <summary>
    ''' The raw status code. State reads and writes it as the key into
    ''' FulfillmentStateHelper.StateDictionary, so it and State can never disagree.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fulfillmentStatus As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rejectDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rejectBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _approveDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _approveBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _releaseDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _releaseBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pickDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pickBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _packDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _packBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dispatchDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _dispatchBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _requiredPickDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _requiredPackDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _requiredDispatchDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityDesc As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _requiredDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _nonTaxableAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxableAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taxAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _totalAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderNote As String
    ''' <summary>
    ''' Only the full constructor, the dictionary constructor, the copy constructor and the property
    ''' setter assign this reference. An order built from a data reader keeps it as Nothing until a
    ''' caller sets it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fulfillmentOrderDetailCollection As FulfillmentOrderDetailCollection
    ''' <summary>
    ''' Starts at 0. The reader constructor never reads it, so reader-built orders keep 0, and the
    ''' dictionary constructor also falls back to 0 when the key is absent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentFulfillmentOrderDetailID As Integer = 0

    ''' <summary>
    ''' Backing store for the shared Empty instance. It is built on the first read of Empty and then
    ''' returned to every later caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As FulfillmentOrder

    ''' <summary>
    ''' Bridges the state engine to the stored code without a field of its own. State is derived
    ''' entirely from FulfillmentStatus, so copying or loading FulfillmentStatus is enough to carry
    ''' the state.
    ''' </summary>
    Property State() As State Implements IStateEngineObject.State
        Get
            ' Looks up the current code as a key in FulfillmentStateHelper.StateDictionary. For
            ' example, an order whose FulfillmentStatus is 4 returns whatever that dictionary
            ' holds under key 4. A reader-loaded order with no status column passes Int16.MinValue
            ' as the key.
            Return FulfillmentStateHelper.StateDictionary(Me.FulfillmentStatus)
        End Get
        Set(ByVal value As State)
            ' Stores only value.Id and discards the rest of the State object. Going through the
            ' FulfillmentStatus setter rather than the field means assigning State also clears the
            ' Items cache.
            Me.FulfillmentStatus = value.Id
        End Set
    End Property


    ''' <summary>
    ''' Every property below follows one pattern: the getter returns the backing field, and the
    ''' setter stores the value and sets _items to Nothing. That forces the next read of Items to
    ''' rebuild from current fields instead of returning stale values. A new property needs the same
    ''' reset, plus entries in Items, Empty, PropertyInformation and the constructors, to keep those
    ''' members in step.
    ''' </summary>
    Public Property TransactionFulfillmentOrderID() As Int32
        Get
            Return _TransactionFulfillmentOrderID
        End Get
        Set(ByVal Value As Int32)
            _TransactionFulfillmentOrderID = Value
            _items = Nothing
        End Set
    End Property

    Public Property FulfillmentCentreID() As Int32
        Get
            Return _FulfillmentCentreID
        End Get
        Set(ByVal Value As Int32)
            _FulfillmentCentreID = Value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionSupplyOrderID() As Int64
        Get
            Return _TransactionSupplyOrderID
        End Get
        Set(ByVal Value As Int64)
            _TransactionSupplyOrderID = Value
            _items = Nothing
        End Set
    End Property

    Public Property CreateDate() As DateTime
        Get
            Return _CreateDate
        End Get
        Set(ByVal Value As DateTime)
            _CreateDate = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The State property reads and writes through this property. Changing the code here therefore
    ''' also changes what State returns on its next read.
    ''' </summary>
    Public Property FulfillmentStatus() As Int16
        Get
            Return _FulfillmentStatus
        End Get
        Set(ByVal Value As Int16)
            _FulfillmentStatus = Value
            _items = Nothing
        End Set
    End Property

    Public Property RejectDate() As DateTime
        Get
            Return _RejectDate
        End Get
        Set(ByVal Value As DateTime)
            _RejectDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property RejectBy() As String
        Get
            Return _RejectBy
        End Get
        Set(ByVal Value As String)
            _RejectBy = Value
            _items = Nothing
        End Set
    End Property

    Public Property ApproveDate() As DateTime
        Get
            Return _ApproveDate
        End Get
        Set(ByVal Value As DateTime)
            _ApproveDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property ApproveBy() As String
        Get
            Return _ApproveBy
        End Get
        Set(ByVal Value As String)
            _ApproveBy = Value
            _items = Nothing
        End Set
    End Property

    Public Property ReleaseDate() As DateTime
        Get
            Return _ReleaseDate
        End Get
        Set(ByVal Value As DateTime)
            _ReleaseDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property ReleaseBy() As String
        Get
            Return _ReleaseBy
        End Get
        Set(ByVal Value As String)
            _ReleaseBy = Value
            _items = Nothing
        End Set
    End Property

    Public Property PickDate() As DateTime
        Get
            Return _PickDate
        End Get
        Set(ByVal Value As DateTime)
            _PickDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property PickBy() As String
        Get
            Return _PickBy
        End Get
        Set(ByVal Value As String)
            _PickBy = Value
            _items = Nothing
        End Set
    End Property

    Public Property PackDate() As DateTime
        Get
            Return _PackDate
        End Get
        Set(ByVal Value As DateTime)
            _PackDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property PackBy() As String
        Get
            Return _PackBy
        End Get
        Set(ByVal Value As String)
            _PackBy = Value
            _items = Nothing
        End Set
    End Property

    Public Property DispatchDate() As DateTime
        Get
            Return _DispatchDate
        End Get
        Set(ByVal Value As DateTime)
            _DispatchDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property DispatchBy() As String
        Get
            Return _DispatchBy
        End Get
        Set(ByVal Value As String)
            _DispatchBy = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The three required step dates are stored independently of RequiredDate and of the actual
    ''' step dates. No member here orders, compares or derives them.
    ''' </summary>
    Public Property RequiredPickDate() As DateTime
        Get
            Return _RequiredPickDate
        End Get
        Set(ByVal Value As DateTime)
            _RequiredPickDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property RequiredPackDate() As DateTime
        Get
            Return _RequiredPackDate
        End Get
        Set(ByVal Value As DateTime)
            _RequiredPackDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property RequiredDispatchDate() As DateTime
        Get
            Return _RequiredDispatchDate
        End Get
        Set(ByVal Value As DateTime)
            _RequiredDispatchDate = Value
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Int64
        Get
            Return _EntityID
        End Get
        Set(ByVal Value As Int64)
            _EntityID = Value
            _items = Nothing
        End Set
    End Property

    Public Property EntityDesc() As String
        Get
            Return _EntityDesc
        End Get
        Set(ByVal Value As String)
            _EntityDesc = Value
            _items = Nothing
        End Set
    End Property

    Public Property RequiredDate() As DateTime
        Get
            Return _RequiredDate
        End Get
        Set(ByVal Value As DateTime)
            _RequiredDate = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The four amounts are stored as given. Nothing in this class computes TotalAmount from the
    ''' others or checks that TaxableAmount, NonTaxableAmount and TaxAmount add up to it.
    ''' </summary>
    Public Property NonTaxableAmount() As Decimal
        Get
            Return _NonTaxableAmount
        End Get
        Set(ByVal Value As Decimal)
            _NonTaxableAmount = Value
            _items = Nothing
        End Set
    End Property

    Public Property TaxableAmount() As Decimal
        Get
            Return _TaxableAmount
        End Get
        Set(ByVal Value As Decimal)
            _TaxableAmount = Value
            _items = Nothing
        End Set
    End Property

    Public Property TaxAmount() As Decimal
        Get
            Return _TaxAmount
        End Get
        Set(ByVal Value As Decimal)
            _TaxAmount = Value
            _items = Nothing
        End Set
    End Property

    Public Property TotalAmount() As Decimal
        Get
            Return _TotalAmount
        End Get
        Set(ByVal Value As Decimal)
            _TotalAmount = Value
            _items = Nothing
        End Set
    End Property

    Public Property OrderNote() As String
        Get
            Return _OrderNote
        End Get
        Set(ByVal Value As String)
            _OrderNote = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Setting the collection replaces the reference the order holds and clears Items. The order
    ''' does no per-detail work of its own.
    ''' </summary>
    Public Property FulfillmentOrderDetailCollection() As FulfillmentOrderDetailCollection
        Get
            Return _FulfillmentOrderDetailCollection
        End Get
        Set(ByVal Value As FulfillmentOrderDetailCollection)
            _FulfillmentOrderDetailCollection = Value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Holds a detail ID chosen by callers. No member here checks that it matches an entry in
    ''' FulfillmentOrderDetailCollection.
    ''' </summary>
    Public Property CurrentFulfillmentOrderDetailID() As Integer
        Get
            Return _CurrentFulfillmentOrderDetailID
        End Get
        Set(ByVal Value As Integer)
            _CurrentFulfillmentOrderDetailID = Value
            _items = Nothing
        End Set
    End Property


    ''' <summary>
    ''' Leaves each field at its .NET default: zero for numbers, Nothing for strings and the
    ''' collection, and the default DateTime for dates. These are not the MinValue sentinels that
    ''' Empty and the loading constructors use, so code testing for those sentinels treats a
    ''' default-built order's zeros as real values.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns every field straight from its argument, bypassing the setters. _items is still
    ''' Nothing here, so the first read of Items builds from these values. No argument is validated,
    ''' and the collection argument is stored as the reference passed in.
    ''' </summary>
    Public Sub New(ByVal transactionFulfillmentOrderID As Int32 _
                   , ByVal fulfillmentCentreID As Int32 _
                   , ByVal transactionSupplyOrderID As Int64 _
                   , ByVal createDate As DateTime _
                   , ByVal fulfillmentStatus As Int16 _
                   , ByVal rejectDate As DateTime _
                   , ByVal rejectBy As String _
                   , ByVal approveDate As DateTime _
                   , ByVal approveBy As String _
                   , ByVal releaseDate As DateTime _
                   , ByVal releaseBy As String _
                   , ByVal pickDate As DateTime _
                   , ByVal pickBy As String _
                   , ByVal packDate As DateTime _
                   , ByVal packBy As String _
                   , ByVal dispatchDate As DateTime _
                   , ByVal dispatchBy As String _
                   , ByVal requiredPickDate As DateTime _
                   , ByVal requiredPackDate As DateTime _
                   , ByVal requiredDispatchDate As DateTime _
                   , ByVal entityID As Int64 _
                   , ByVal entityDesc As String _
                   , ByVal requiredDate As DateTime _
                   , ByVal nonTaxableAmount As Decimal _
                   , ByVal taxableAmount As Decimal _
                   , ByVal taxAmount As Decimal _
                   , ByVal totalAmount As Decimal _
                   , ByVal orderNote As String _
                   , ByVal fulfillmentOrderDetailCollection As FulfillmentOrderDetailCollection _
                   , ByVal currentFulfillmentOrderDetailID As Integer _
        )
        MyBase.New()

        _transactionFulfillmentOrderID = transactionFulfillmentOrderID
        _fulfillmentCentreID = fulfillmentCentreID
        _transactionSupplyOrderID = transactionSupplyOrderID
        _createDate = createDate
        _fulfillmentStatus = fulfillmentStatus
        _rejectDate = rejectDate
        _rejectBy = rejectBy
        _approveDate = approveDate
        _approveBy = approveBy
        _releaseDate = releaseDate
        _releaseBy = releaseBy
        _pickDate = pickDate
        _pickBy = pickBy
        _packDate = packDate
        _packBy = packBy
        _dispatchDate = dispatchDate
        _dispatchBy = dispatchBy
        _requiredPickDate = requiredPickDate
        _requiredPackDate = requiredPackDate
        _requiredDispatchDate = requiredDispatchDate
        _entityID = entityID
        _entityDesc = entityDesc
        _requiredDate = requiredDate
        _nonTaxableAmount = nonTaxableAmount
        _taxableAmount = taxableAmount
        _taxAmount = taxAmount
        _totalAmount = totalAmount
        _orderNote = orderNote
        _fulfillmentOrderDetailCollection = fulfillmentOrderDetailCollection
        _currentFulfillmentOrderDetailID = currentFulfillmentOrderDetailID

    End Sub

    ''' <summary>
    ''' Loads one record from whatever row the reader is on; the caller is responsible for advancing
    ''' it. Each column is read by name through MxDataUtility.TryGetValueFromReader, with a per-type
    ''' fallback as the third argument. FulfillmentOrderDetailCollection and
    ''' CurrentFulfillmentOrderDetailID are never read, so they stay Nothing and 0.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        ' Numeric identifiers fall back to their type's MinValue, the same sentinel Empty uses. A
        ' TransactionFulfillmentOrderID of Int32.MinValue therefore marks an order with no loaded
        ' key rather than a real ID.
        _transactionFulfillmentOrderID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "TransactionFulfillmentOrderID", Int32.MinValue)
        _fulfillmentCentreID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "FulfillmentCentreID", Int32.MinValue)
        _transactionSupplyOrderID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "TransactionSupplyOrderID", Int64.MinValue)
        ' Dates fall back to MxConstants.DATETIME_NULL, matching Empty. A date with no loaded
        ' value can be detected by comparing with that constant.
        _createDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CreateDate", MxConstants.DATETIME_NULL)
        _fulfillmentStatus = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "FulfillmentStatus", Int16.MinValue)
        _rejectDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RejectDate", MxConstants.DATETIME_NULL)
        ' Text columns fall back to Nothing here, whereas the dictionary constructor and Empty use
        ' String.Empty. Code checking for absent text should handle both.
        _rejectBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "RejectBy", Nothing)
        _approveDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ApproveDate", MxConstants.DATETIME_NULL)
        _approveBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ApproveBy", Nothing)
        _releaseDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ReleaseDate", MxConstants.DATETIME_NULL)
        _releaseBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ReleaseBy", Nothing)
        _pickDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "PickDate", MxConstants.DATETIME_NULL)
        _pickBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PickBy", Nothing)
        _packDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "PackDate", MxConstants.DATETIME_NULL)
        _packBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PackBy", Nothing)
        _dispatchDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "DispatchDate", MxConstants.DATETIME_NULL)
        _dispatchBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DispatchBy", Nothing)
        _requiredPickDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RequiredPickDate", MxConstants.DATETIME_NULL)
        _requiredPackDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RequiredPackDate", MxConstants.DATETIME_NULL)
        _requiredDispatchDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RequiredDispatchDate", MxConstants.DATETIME_NULL)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _entityDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EntityDesc", Nothing)
        _requiredDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RequiredDate", MxConstants.DATETIME_NULL)
        ' Amounts fall back to Decimal.MinValue. When adding or displaying amounts, that value
        ' means no value was loaded, not a large negative figure.
        _nonTaxableAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NonTaxableAmount", Decimal.MinValue)
        _taxableAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxableAmount", Decimal.MinValue)
        _taxAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TaxAmount", Decimal.MinValue)
        _totalAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TotalAmount", Decimal.MinValue)
        _orderNote = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderNote", Nothing)

        ' Closing is the default. Pass closeAfterRead as False when building several orders from
        ' one reader in a loop, because a closed reader cannot advance to its next row.
        If (closeAfterRead) Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the same keys that Items writes. Since Dictionary(Of String, Object) implements
    ''' IDictionary, one order's Items can seed a new order through this constructor. String
    ''' fallbacks here are String.Empty rather than the Nothing used by the reader constructor, so a
    ''' missing RejectBy gives String.Empty from a dictionary but Nothing from a reader.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        _transactionFulfillmentOrderID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "TransactionFulfillmentOrderID", Int32.MinValue)
        _fulfillmentCentreID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "FulfillmentCentreID", Int32.MinValue)
        _transactionSupplyOrderID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionSupplyOrderID", Int64.MinValue)
        _createDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CreateDate", MxConstants.DATETIME_NULL)
        _fulfillmentStatus = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "FulfillmentStatus", Int16.MinValue)
        _rejectDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RejectDate", MxConstants.DATETIME_NULL)
        _rejectBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "RejectBy", String.Empty)
        _approveDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ApproveDate", MxConstants.DATETIME_NULL)
        _approveBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ApproveBy", String.Empty)
        _releaseDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ReleaseDate", MxConstants.DATETIME_NULL)
        _releaseBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ReleaseBy", String.Empty)
        _pickDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "PickDate", MxConstants.DATETIME_NULL)
        _pickBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PickBy", String.Empty)
        _packDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "PackDate", MxConstants.DATETIME_NULL)
        _packBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PackBy", String.Empty)
        _dispatchDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "DispatchDate", MxConstants.DATETIME_NULL)
        _dispatchBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DispatchBy", String.Empty)
        _requiredPickDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredPickDate", MxConstants.DATETIME_NULL)
        _requiredPackDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredPackDate", MxConstants.DATETIME_NULL)
        _requiredDispatchDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredDispatchDate", MxConstants.DATETIME_NULL)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _entityDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "EntityDesc", String.Empty)
        _requiredDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredDate", MxConstants.DATETIME_NULL)
        _nonTaxableAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NonTaxableAmount", Decimal.MinValue)
        _taxableAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxableAmount", Decimal.MinValue)
        _taxAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TaxAmount", Decimal.MinValue)
        _totalAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalAmount", Decimal.MinValue)
        _orderNote = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderNote", String.Empty)
        ' Unlike the reader constructor, this one also restores the detail collection, which is
        ' Nothing when the key is absent, and CurrentFulfillmentOrderDetailID, which falls back to
        ' 0.
        _fulfillmentOrderDetailCollection = MxDataUtility.TryGetValueFromDictionary(Of FulfillmentOrderDetailCollection)(dictionary, "FulfillmentOrderDetailCollection", Nothing)
        _currentFulfillmentOrderDetailID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "CurrentFulfillmentOrderDetailID", 0)
    End Sub

    ''' <summary>
    ''' Copies through the public setters rather than the fields, so each assignment clears _items
    ''' and the new order's Items is built fresh on first read. The collection is assigned as
    ''' returned by source's property. source must not be Nothing, or the first property read throws
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As FulfillmentOrder)
        MyBase.New()

        TransactionFulfillmentOrderID = source.TransactionFulfillmentOrderID
        FulfillmentCentreID = source.FulfillmentCentreID
        TransactionSupplyOrderID = source.TransactionSupplyOrderID
        CreateDate = source.CreateDate
        FulfillmentStatus = source.FulfillmentStatus
        RejectDate = source.RejectDate
        RejectBy = source.RejectBy
        ApproveDate = source.ApproveDate
        ApproveBy = source.ApproveBy
        ReleaseDate = source.ReleaseDate
        ReleaseBy = source.ReleaseBy
        PickDate = source.PickDate
        PickBy = source.PickBy
        PackDate = source.PackDate
        PackBy = source.PackBy
        DispatchDate = source.DispatchDate
        DispatchBy = source.DispatchBy
        RequiredPickDate = source.RequiredPickDate
        RequiredPackDate = source.RequiredPackDate
        RequiredDispatchDate = source.RequiredDispatchDate
        EntityID = source.EntityID
        EntityDesc = source.EntityDesc
        RequiredDate = source.RequiredDate
        NonTaxableAmount = source.NonTaxableAmount
        TaxableAmount = source.TaxableAmount
        TaxAmount = source.TaxAmount
        TotalAmount = source.TotalAmount
        OrderNote = source.OrderNote
        FulfillmentOrderDetailCollection = source.FulfillmentOrderDetailCollection
        CurrentFulfillmentOrderDetailID = source.CurrentFulfillmentOrderDetailID
    End Sub

    ''' <summary>
    ''' Cache behind Items; Nothing means it is not built or is stale. The constructors leave it
    ''' Nothing, and every property setter resets it.
    ''' </summary>
    Dim _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Builds the name-to-value dictionary lazily from the backing fields and keeps it until a
    ''' setter clears it. Keys are the property names in declaration order, matching the list in
    ''' PropertyInformation and the keys the dictionary constructor reads. The same Dictionary
    ''' instance is returned on each read until the next reset, so a caller that edits it changes
    ''' what later readers of Items see without changing the fields.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                ' Value-type fields are boxed into the dictionary when it is built. Later field
                ' changes reach Items only through the rebuild that a setter triggers by clearing
                ' _items.
                _items.Add("TransactionFulfillmentOrderID", _transactionFulfillmentOrderID)
                _items.Add("FulfillmentCentreID", _fulfillmentCentreID)
                _items.Add("TransactionSupplyOrderID", _transactionSupplyOrderID)
                _items.Add("CreateDate", _createDate)
                _items.Add("FulfillmentStatus", _fulfillmentStatus)
                _items.Add("RejectDate", _rejectDate)
                _items.Add("RejectBy", _rejectBy)
                _items.Add("ApproveDate", _approveDate)
                _items.Add("ApproveBy", _approveBy)
                _items.Add("ReleaseDate", _releaseDate)
                _items.Add("ReleaseBy", _releaseBy)
                _items.Add("PickDate", _pickDate)
                _items.Add("PickBy", _pickBy)
                _items.Add("PackDate", _packDate)
                _items.Add("PackBy", _packBy)
                _items.Add("DispatchDate", _dispatchDate)
                _items.Add("DispatchBy", _dispatchBy)
                _items.Add("RequiredPickDate", _requiredPickDate)
                _items.Add("RequiredPackDate", _requiredPackDate)
                _items.Add("RequiredDispatchDate", _requiredDispatchDate)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityDesc", _entityDesc)
                _items.Add("RequiredDate", _requiredDate)
                _items.Add("NonTaxableAmount", _nonTaxableAmount)
                _items.Add("TaxableAmount", _taxableAmount)
                _items.Add("TaxAmount", _taxAmount)
                _items.Add("TotalAmount", _totalAmount)
                _items.Add("OrderNote", _orderNote)
                _items.Add("FulfillmentOrderDetailCollection", _fulfillmentOrderDetailCollection)
                _items.Add("CurrentFulfillmentOrderDetailID", _currentFulfillmentOrderDetailID)
            End If
            Return _items
        End Get
    End Property 'Items

    ''' <summary>
    ''' Returns one shared instance with every property at its sentinel: MinValue for identifiers,
    ''' status and amounts, MxConstants.DATETIME_NULL for dates, String.Empty for text, and Nothing
    ''' for the collection. The instance is built on first access and then reused, so setting a
    ''' property on the result changes the sentinel for every later caller. To get an editable copy,
    ''' pass it to New(FulfillmentOrder).
    ''' </summary>
    Public Shared ReadOnly Property Empty() As FulfillmentOrder
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New FulfillmentOrder
                With emptyInstance
                    .TransactionFulfillmentOrderID = Int32.MinValue
                    .FulfillmentCentreID = Int32.MinValue
                    .TransactionSupplyOrderID = Int64.MinValue
                    .CreateDate = MxConstants.DATETIME_NULL
                    .FulfillmentStatus = Int16.MinValue
                    .RejectDate = MxConstants.DATETIME_NULL
                    .RejectBy = String.Empty
                    .ApproveDate = MxConstants.DATETIME_NULL
                    .ApproveBy = String.Empty
                    .ReleaseDate = MxConstants.DATETIME_NULL
                    .ReleaseBy = String.Empty
                    .PickDate = MxConstants.DATETIME_NULL
                    .PickBy = String.Empty
                    .PackDate = MxConstants.DATETIME_NULL
                    .PackBy = String.Empty
                    .DispatchDate = MxConstants.DATETIME_NULL
                    .DispatchBy = String.Empty
                    .RequiredPickDate = MxConstants.DATETIME_NULL
                    .RequiredPackDate = MxConstants.DATETIME_NULL
                    .RequiredDispatchDate = MxConstants.DATETIME_NULL
                    .EntityID = Int64.MinValue
                    .EntityDesc = String.Empty
                    .RequiredDate = MxConstants.DATETIME_NULL
                    .NonTaxableAmount = Decimal.MinValue
                    .TaxableAmount = Decimal.MinValue
                    .TaxAmount = Decimal.MinValue
                    .TotalAmount = Decimal.MinValue
                    .OrderNote = String.Empty
                    .FulfillmentOrderDetailCollection = Nothing
                    ' Assigning Nothing to an Integer property stores 0, the same value the field
                    ' starts with.
                    .CurrentFulfillmentOrderDetailID = Nothing
                End With
                ' The instance is stored in _empty only after the With block has set every
                ' property, so _empty never refers to a partly filled object.
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property 'Empty

    ''' <summary>
    ''' Builds a new PropertyInfoCollection on every call by looking up each public property by name
    ''' through reflection, in the same order as Items. State and Items are not listed, so the
    ''' result covers only the stored values. Type.GetProperty returns Nothing for a name that
    ''' matches no public property, so renaming a property without updating its string here passes
    ''' Nothing to Add instead of failing at compile time.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim infoCollection As New PropertyInfoCollection

        With GetType(FulfillmentOrder)
            infoCollection.Add(.GetProperty("TransactionFulfillmentOrderID"))
            infoCollection.Add(.GetProperty("FulfillmentCentreID"))
            infoCollection.Add(.GetProperty("TransactionSupplyOrderID"))
            infoCollection.Add(.GetProperty("CreateDate"))
            infoCollection.Add(.GetProperty("FulfillmentStatus"))
            infoCollection.Add(.GetProperty("RejectDate"))
            infoCollection.Add(.GetProperty("RejectBy"))
            infoCollection.Add(.GetProperty("ApproveDate"))
            infoCollection.Add(.GetProperty("ApproveBy"))
            infoCollection.Add(.GetProperty("ReleaseDate"))
            infoCollection.Add(.GetProperty("ReleaseBy"))
            infoCollection.Add(.GetProperty("PickDate"))
            infoCollection.Add(.GetProperty("PickBy"))
            infoCollection.Add(.GetProperty("PackDate"))
            infoCollection.Add(.GetProperty("PackBy"))
            infoCollection.Add(.GetProperty("DispatchDate"))
            infoCollection.Add(.GetProperty("DispatchBy"))
            infoCollection.Add(.GetProperty("RequiredPickDate"))
            infoCollection.Add(.GetProperty("RequiredPackDate"))
            infoCollection.Add(.GetProperty("RequiredDispatchDate"))
            infoCollection.Add(.GetProperty("EntityID"))
            infoCollection.Add(.GetProperty("EntityDesc"))
            infoCollection.Add(.GetProperty("RequiredDate"))
            infoCollection.Add(.GetProperty("NonTaxableAmount"))
            infoCollection.Add(.GetProperty("TaxableAmount"))
            infoCollection.Add(.GetProperty("TaxAmount"))
            infoCollection.Add(.GetProperty("TotalAmount"))
            infoCollection.Add(.GetProperty("OrderNote"))
            infoCollection.Add(.GetProperty("FulfillmentOrderDetailCollection"))
            infoCollection.Add(.GetProperty("CurrentFulfillmentOrderDetailID"))
        End With

        Return infoCollection
    End Function 'PropertyInformation

End Class 'FulfillmentOrder 
