' Holds one fulfillment detail row: ordered, picked, packed, dispatched and returned quantities,
' links to generated supply and production orders, required dates, order and current item fields,
' and stock figures. An instance is filled in one of four ways: from positional arguments, from an
' IDataReader row, from an IDictionary, or by copying another instance. The reader and dictionary
' constructors pass type MinValue, Nothing, String.Empty or MxConstants.DATETIME_NULL as the
' default for each column. Every property setter clears the cached Items dictionary, so the next
' read of Items rebuilds it from the fields. State and GeneratedSupplyOrderStatus derive typed
' states from the stored numeric and text statuses, and Empty lazily publishes one shared sentinel
' instance.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

#End Region

''' <summary>
''' Represents a Fulfillment Detail datarow.
''' </summary>
<Serializable()> _
Public Class FulfillmentOrderDetail
    Inherits MxBusinessObject
    Implements IStateEngineObject

#Region " Properties "
    ''' <summary>
    ''' Exposes FulfillmentDetailStatus to the state engine. The getter resolves the stored Int16
    ''' through FulfillmentStateHelper.StateDictionary, and the setter keeps only the State's Id, so
    ''' a round trip relies on the dictionary holding an entry keyed by that Id. FulfillmentStatus,
    ''' the separate order-level status field, plays no part here.
    ''' </summary>
    Public Property State() As State Implements IStateEngineObject.State
        <System.Diagnostics.DebuggerStepThrough()> _
        Get
            ' Looks up the numeric detail status on every read and caches no State object, so the
            ' result follows any later change to FulfillmentDetailStatus.
            Return FulfillmentStateHelper.StateDictionary(Me.FulfillmentDetailStatus)
        End Get
        <System.Diagnostics.DebuggerStepThrough()> _
        Set(ByVal value As State)
            ' Writing through the property rather than the field also clears the cached Items
            ' snapshot.
            Me.FulfillmentDetailStatus = value.Id
        End Set
    End Property

    ''' <summary>
    ''' VB's IsNot Nothing on a Nullable(Of Int64) tests HasValue, so an ID of 0 still counts as a
    ''' generated supply order; only an empty nullable gives False.
    ''' </summary>
    Public ReadOnly Property HasGeneratedSupplyOrder() As Boolean
        Get
            Return GeneratedSupplyOrderID IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same HasValue test as HasGeneratedSupplyOrder, applied to the Int32 production order ID.
    ''' </summary>
    Public ReadOnly Property HasGeneratedProductionOrder() As Boolean
        Get
            Return GeneratedProductionOrderID IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Translates the generated supply order's raw status text into a FulfillmentState. It returns
    ''' an empty nullable when the text is missing or not recognised, so callers must handle Nothing
    ''' even when HasGeneratedSupplyOrder is True, because the ID and the text are stored
    ''' independently.
    ''' </summary>
    Public ReadOnly Property GeneratedSupplyOrderStatus() As FulfillmentStateHelper.FulfillmentState?
        Get
            ' Null and empty text both short-circuit to Nothing. The reader constructor leaves
            ' this field Nothing by default, while the dictionary constructor and Empty use
            ' String.Empty, and this check treats both alike.
            If Not String.IsNullOrEmpty(GeneratedSupplyOrderStatusString) Then
                ' Lower-casing makes the match case-insensitive: "Invoiced", "INVOICED" and
                ' "invoiced" all reach the same branch. Text with surrounding spaces, such as "
                ' open", matches no case and falls to Case Else.
                Select Case GeneratedSupplyOrderStatusString.ToLower()
                    ' Hold and Void map directly, without consulting the distribution
                    ' authorisation flag.
                    Case "hold" : Return FulfillmentStateHelper.FulfillmentState.Hold
                    Case "void" : Return FulfillmentStateHelper.FulfillmentState.Void
                    ' An open supply order is split by its distribution authorisation flag.
                    ' Authorised gives Authorised; otherwise the order is still Submitted.
                    Case "open" : If Me.GeneratedSupplyOrderDistribAuthorised Then Return FulfillmentStateHelper.FulfillmentState.Authorised Else Return FulfillmentStateHelper.FulfillmentState.Submitted
                    Case "cancelled" : Return FulfillmentStateHelper.FulfillmentState.Cancelled
                    Case "invoiced" : Return FulfillmentStateHelper.FulfillmentState.Invoiced
                    ' Any other text, for example "closed", yields an empty result rather than an
                    ' exception.
                    Case Else : Return Nothing
                End Select
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " Fields "
    ''' <summary>
    ''' Backing fields for the row's columns, each hidden from debugger variable windows, so inspect
    ''' the public properties or Items instead. The reader and dictionary constructors and Empty use
    ''' type MinValue for numbers and MxConstants.DATETIME_NULL for dates as their defaults, so a
    ''' stored zero is a real value, not a placeholder.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionFulfillmentOrderDetailID As Integer
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _fulfillmentDetailStatus As Int16
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orderQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orderInvQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _backorderQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _commitedQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pickQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _packQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _dispatchQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _returnQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _generatedSupplyOrderID As System.Nullable(Of Int64)
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _generatedSupplyOrderStatusString As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _generatedSupplyOrderDistribAuthorised As Boolean
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _generatedProductionOrderID As System.Nullable(Of Int32)
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _generatedProductionOrderStatus As System.Nullable(Of Int16)
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionFulfillmentOrderID As Integer
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _fulfillmentStatus As Int16
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _requiredDate As DateTime
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _requiredPickDate As DateTime
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _requiredDispatchDate As DateTime
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderID As Int64
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderDetailID As Int64
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemID As Int64
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orderItemCode As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orderItemDesc As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orderInvUnitCode As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orderPurchaseUnitCode As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orderItemConvRate As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _orderSaleUnitPrice As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _currentItemCode As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _currentItemDesc As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _currentInvUnitCode As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _onHandQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _availableQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _onOrderQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _allocateQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _confirmedQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalBackorderQty As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalAvailableQty As Double
#End Region

#Region " Properties "

    ''' <summary>
    ''' Every setter in this region follows one pattern: store the value, then drop the cached Items
    ''' dictionary so the next read of Items rebuilds it from the fields. A new property must clear
    ''' _items in its setter and be added to the Items getter, or Items will omit it or report it
    ''' stale.
    ''' </summary>
    Public Property TransactionFulfillmentOrderDetailID() As Integer
        Get
            Return _transactionFulfillmentOrderDetailID
        End Get
        Set(ByVal value As Integer)
            _transactionFulfillmentOrderDetailID = value
            ' Without this reset, an Items snapshot taken earlier would keep the old boxed value.
            ' For example, reading Items and then changing the ID from 10 to 11 would still report
            ' 10.
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Numeric key that State resolves; setting State writes here too, so both paths invalidate
    ''' Items the same way.
    ''' </summary>
    Public Property FulfillmentDetailStatus() As Int16
        Get
            Return _fulfillmentDetailStatus
        End Get
        Set(ByVal value As Int16)
            _fulfillmentDetailStatus = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Setting OrderQty does not recalculate BackorderQty or any other quantity; each is stored
    ''' independently.
    ''' </summary>
    Public Property OrderQty() As Double
        Get
            Return _orderQty
        End Get
        Set(ByVal value As Double)
            _orderQty = value
            Me._items = Nothing
        End Set
    End Property

	Public Property OrderInvQty() As Double
		Get
			Return _orderInvQty
		End Get
		Set(ByVal value As Double)
			_orderInvQty = value
            Me._items = Nothing
		End Set
	End Property

    Public Property BackorderQty() As Double
        Get
            Return _backorderQty
        End Get
        Set(ByVal value As Double)
            _backorderQty = value
            Me._items = Nothing
        End Set
    End Property

	''' <summary>
	''' Spelled "Commited" consistently in the field, property, constructor argument and column key.
	''' Renaming any one of them breaks the string-keyed reader, dictionary and Items mappings that
	''' use it.
	''' </summary>
	Public Property CommitedQty() As Double
		Get
			Return _commitedQty
		End Get
		Set(ByVal value As Double)
			_commitedQty = value
            Me._items = Nothing
		End Set
	End Property

    Public Property PickQty() As Double
        Get
            Return _pickQty
        End Get
        Set(ByVal value As Double)
            _pickQty = value
            Me._items = Nothing
        End Set
    End Property

    Public Property PackQty() As Double
        Get
            Return _packQty
        End Get
        Set(ByVal value As Double)
            _packQty = value
            Me._items = Nothing
        End Set
    End Property

    Public Property DispatchQty() As Double
        Get
            Return _dispatchQty
        End Get
        Set(ByVal value As Double)
            _dispatchQty = value
            Me._items = Nothing
        End Set
    End Property

    Public Property ReturnQty() As Double
        Get
            Return _returnQty
        End Get
        Set(ByVal value As Double)
            _returnQty = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing makes HasGeneratedSupplyOrder False. GeneratedSupplyOrderStatus does not
    ''' consult this ID, only the status text and the authorisation flag.
    ''' </summary>
    Public Property GeneratedSupplyOrderID() As System.Nullable(Of Int64)
        Get
            Return _generatedSupplyOrderID
        End Get
        Set(ByVal value As System.Nullable(Of Int64))
            _generatedSupplyOrderID = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Only hold, void, open, cancelled and invoiced, in any letter case, are recognised by
    ''' GeneratedSupplyOrderStatus.
    ''' </summary>
    Public Property GeneratedSupplyOrderStatusString() As String
        Get
            Return _generatedSupplyOrderStatusString
        End Get
        Set(ByVal value As String)
            _generatedSupplyOrderStatusString = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Has an effect on GeneratedSupplyOrderStatus only while the status text is "open".
    ''' </summary>
    Public Property GeneratedSupplyOrderDistribAuthorised() As Boolean
        Get
            Return _generatedSupplyOrderDistribAuthorised
        End Get
        Set(ByVal value As Boolean)
            _generatedSupplyOrderDistribAuthorised = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing makes HasGeneratedProductionOrder False.
    ''' </summary>
    Public Property GeneratedProductionOrderID() As System.Nullable(Of Int32)
        Get
            Return _generatedProductionOrderID
        End Get
        Set(ByVal value As System.Nullable(Of Int32))
            _generatedProductionOrderID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property GeneratedProductionOrderStatus() As System.Nullable(Of Int16)
        Get
            Return _generatedProductionOrderStatus
        End Get
        Set(ByVal value As System.Nullable(Of Int16))
            _generatedProductionOrderStatus = value
            Me._items = Nothing
        End Set
    End Property

    Public Property TransactionFulfillmentOrderID() As Integer
        Get
            Return _transactionFulfillmentOrderID
        End Get
        Set(ByVal value As Integer)
            _transactionFulfillmentOrderID = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Order-level status; changing it leaves State unaffected.
    ''' </summary>
    Public Property FulfillmentStatus() As Int16
        Get
            Return _fulfillmentStatus
        End Get
        Set(ByVal value As Int16)
            _fulfillmentStatus = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Compare dates against MxConstants.DATETIME_NULL to detect "no date" values produced by the
    ''' loading constructors and Empty.
    ''' </summary>
    Public Property RequiredDate() As DateTime
        Get
            Return _requiredDate
        End Get
        Set(ByVal value As DateTime)
            _requiredDate = value
            Me._items = Nothing
        End Set
    End Property

    Public Property RequiredPickDate() As DateTime
        Get
            Return _requiredPickDate
        End Get
        Set(ByVal value As DateTime)
            _requiredPickDate = value
            Me._items = Nothing
        End Set
    End Property

    Public Property RequiredDispatchDate() As DateTime
        Get
            Return _requiredDispatchDate
        End Get
        Set(ByVal value As DateTime)
            _requiredDispatchDate = value
            Me._items = Nothing
        End Set
    End Property

    Public Property TransactionSupplyOrderID() As Int64
        Get
            Return _transactionSupplyOrderID
        End Get
        Set(ByVal value As Int64)
            _transactionSupplyOrderID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property TransactionSupplyOrderDetailID() As Int64
        Get
            Return _transactionSupplyOrderDetailID
        End Get
        Set(ByVal value As Int64)
            _transactionSupplyOrderDetailID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property ItemID() As Int64
        Get
            Return _itemID
        End Get
        Set(ByVal value As Int64)
            _itemID = value
            Me._items = Nothing
        End Set
    End Property

    Public Property OrderItemCode() As String
        Get
            Return _orderItemCode
        End Get
        Set(ByVal value As String)
            _orderItemCode = value
            Me._items = Nothing
        End Set
    End Property

    Public Property OrderItemDesc() As String
        Get
            Return _orderItemDesc
        End Get
        Set(ByVal value As String)
            _orderItemDesc = value
            Me._items = Nothing
        End Set
    End Property

	Public Property OrderInvUnitCode() As String
		Get
			Return _orderInvUnitCode
		End Get
		Set(ByVal value As String)
			_orderInvUnitCode = value
            Me._items = Nothing
		End Set
	End Property

    Public Property OrderPurchaseUnitCode() As String
        Get
            Return _orderPurchaseUnitCode
        End Get
        Set(ByVal value As String)
            _orderPurchaseUnitCode = value
            Me._items = Nothing
        End Set
    End Property

	Public Property OrderItemConvRate() As Double
		Get
			Return _orderItemConvRate
		End Get
		Set(ByVal value As Double)
			_orderItemConvRate = value
            Me._items = Nothing
		End Set
	End Property

    ''' <summary>
    ''' Stored only; no line total is computed here from this price and OrderQty.
    ''' </summary>
    Public Property OrderSaleUnitPrice() As Double
        Get
            Return _orderSaleUnitPrice
        End Get
        Set(ByVal value As Double)
            _orderSaleUnitPrice = value
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Current* code, description and unit are set independently of their Order* counterparts.
    ''' </summary>
    Public Property CurrentItemCode() As String
        Get
            Return _currentItemCode
        End Get
        Set(ByVal value As String)
            _currentItemCode = value
            Me._items = Nothing
        End Set
    End Property

    Public Property CurrentItemDesc() As String
        Get
            Return _currentItemDesc
        End Get
        Set(ByVal value As String)
            _currentItemDesc = value
            Me._items = Nothing
        End Set
    End Property

	Public Property CurrentInvUnitCode() As String
		Get
			Return _currentInvUnitCode
		End Get
		Set(ByVal value As String)
			_currentInvUnitCode = value
            Me._items = Nothing
		End Set
	End Property

    Public Property OnHandQty() As Double
        Get
            Return _onHandQty
        End Get
        Set(ByVal value As Double)
            _onHandQty = value
            Me._items = Nothing
        End Set
    End Property

    Public Property AvailableQty() As Double
        Get
            Return _availableQty
        End Get
        Set(ByVal value As Double)
            _availableQty = value
            Me._items = Nothing
        End Set
    End Property

	Public Property OnOrderQty() As Double
		Get
			Return _onOrderQty
		End Get
		Set(ByVal value As Double)
			_onOrderQty = value
            Me._items = Nothing
		End Set
	End Property

    Public Property AllocateQty() As Double
        Get
            Return _allocateQty
        End Get
        Set(ByVal value As Double)
            _allocateQty = value
            Me._items = Nothing
        End Set
    End Property

    Public Property ConfirmedQty() As Double
        Get
            Return _confirmedQty
        End Get
        Set(ByVal value As Double)
            _confirmedQty = value
            Me._items = Nothing
        End Set
    End Property

    Public Property TotalBackorderQty() As Double
        Get
            Return _totalBackorderQty
        End Get
        Set(ByVal value As Double)
            _totalBackorderQty = value
            Me._items = Nothing
        End Set
    End Property

    Public Property TotalAvailableQty() As Double
        Get
            Return _totalAvailableQty
        End Get
        Set(ByVal value As Double)
            _totalAvailableQty = value
            Me._items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its .NET default (0, False, Nothing, and the default DateTime). These
    ''' are not the MinValue and DATETIME_NULL sentinels that Empty and the loading constructors
    ''' use, so a zero quantity from this constructor is indistinguishable from a real zero.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Positional constructor: arguments follow the order of the field declarations and are written
    ''' straight to the fields, bypassing the setters. That is fine because _items starts as Nothing
    ''' on a new instance. Swapping two adjacent Double arguments still compiles, so callers must
    ''' match the order exactly.
    ''' </summary>
    Public Sub New(ByVal transactionFulfillmentOrderDetailID As Integer, ByVal fulfillmentDetailStatus As Int16, ByVal orderQty As Double, ByVal orderInvQty As Double, ByVal backorderQty As Double, _
        ByVal commitedQty As Double, ByVal pickQty As Double, ByVal packQty As Double, ByVal dispatchQty As Double, ByVal returnQty As Double, _
        ByVal generatedSupplyOrderID As System.Nullable(Of Int64), ByVal generatedSupplyOrderStatusString As String, ByVal generatedSupplyOrderDistribAuthorised As Boolean, ByVal generatedProductionOrderID As System.Nullable(Of Int32), ByVal generatedProductionOrderStatus As System.Nullable(Of Int16), _
        ByVal transactionFulfillmentOrderID As Integer, ByVal fulfillmentStatus As Int16, ByVal requiredDate As DateTime, ByVal requiredPickDate As DateTime, ByVal requiredDispatchDate As DateTime, _
        ByVal transactionSupplyOrderID As Int64, ByVal transactionSupplyOrderDetailID As Int64, ByVal itemID As Int64, ByVal orderItemCode As String, ByVal orderItemDesc As String, _
        ByVal orderInvUnitCode As String, ByVal orderPurchaseUnitCode As String, ByVal orderItemConvRate As Double, ByVal orderSaleUnitPrice As Double, ByVal currentItemCode As String, _
        ByVal currentItemDesc As String, ByVal currentInvUnitCode As String, ByVal onHandQty As Double, ByVal availableQty As Double, ByVal onOrderQty As Double, _
        ByVal allocateQty As Double, ByVal confirmedQty As Double, ByVal totalBackorderQty As Double, ByVal totalAvailableQty As Double)

        Me._transactionFulfillmentOrderDetailID = transactionFulfillmentOrderDetailID
        Me._fulfillmentDetailStatus = fulfillmentDetailStatus
        Me._orderQty = orderQty
        Me._orderInvQty = orderInvQty
        Me._backorderQty = backorderQty
        Me._commitedQty = commitedQty
        Me._pickQty = pickQty
        Me._packQty = packQty
        Me._dispatchQty = dispatchQty
        Me._returnQty = returnQty
        ' Nullable IDs pass through as given; Nothing means no generated order, and the Has*
        ' properties report False.
        Me._generatedSupplyOrderID = generatedSupplyOrderID
        Me._generatedSupplyOrderStatusString = generatedSupplyOrderStatusString
        Me._generatedSupplyOrderDistribAuthorised = generatedSupplyOrderDistribAuthorised
        Me._generatedProductionOrderID = generatedProductionOrderID
        Me._generatedProductionOrderStatus = generatedProductionOrderStatus
        Me._transactionFulfillmentOrderID = transactionFulfillmentOrderID
        Me._fulfillmentStatus = fulfillmentStatus
        Me._requiredDate = requiredDate
        Me._requiredPickDate = requiredPickDate
        Me._requiredDispatchDate = requiredDispatchDate
        Me._transactionSupplyOrderID = transactionSupplyOrderID
        Me._transactionSupplyOrderDetailID = transactionSupplyOrderDetailID
        Me._itemID = itemID
        Me._orderItemCode = orderItemCode
        Me._orderItemDesc = orderItemDesc
        Me._orderInvUnitCode = orderInvUnitCode
        Me._orderPurchaseUnitCode = orderPurchaseUnitCode
        Me._orderItemConvRate = orderItemConvRate
        Me._orderSaleUnitPrice = orderSaleUnitPrice
        Me._currentItemCode = currentItemCode
        Me._currentItemDesc = currentItemDesc
        Me._currentInvUnitCode = currentInvUnitCode
        Me._onHandQty = onHandQty
        Me._availableQty = availableQty
		Me._onOrderQty = onOrderQty
        Me._allocateQty = allocateQty
        Me._confirmedQty = confirmedQty
        Me._totalBackorderQty = totalBackorderQty
        Me._totalAvailableQty = totalAvailableQty

    End Sub

    ''' <summary>
    ''' Fills the fields from the reader's current row by column name, passing the third argument of
    ''' each call as the default, and makes no Read call of its own. Fields are assigned directly,
    ''' so Items is built lazily on first access.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        Me._transactionFulfillmentOrderDetailID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TransactionFulfillmentOrderDetailID", Integer.MinValue)
        ' A default of Int16.MinValue becomes the key that State later looks up in
        ' FulfillmentStateHelper.StateDictionary.
        Me._fulfillmentDetailStatus = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "FulfillmentDetailStatus", Int16.MinValue)
        Me._orderQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OrderQty", Double.MinValue)
        Me._orderInvQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OrderInvQty", Double.MinValue)
        Me._backorderQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "BackorderQty", Double.MinValue)
        Me._commitedQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "CommitedQty", Double.MinValue)
        Me._pickQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "PickQty", Double.MinValue)
        Me._packQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "PackQty", Double.MinValue)
        Me._dispatchQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "DispatchQty", Double.MinValue)
        Me._returnQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ReturnQty", Double.MinValue)
        ' Generated order columns default to Nothing, so the Has* properties report False unless
        ' the row supplies an ID.
        Me._generatedSupplyOrderID = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int64))(reader, "GeneratedSupplyOrderID", Nothing)
        ' String defaults here are Nothing, whereas the dictionary constructor and Empty use
        ' String.Empty. Code reading OrderItemCode and the other string properties must allow for
        ' both.
        Me._generatedSupplyOrderStatusString = MxDataUtility.TryGetValueFromReader(Of String)(reader, "GeneratedSupplyOrderStatusString", Nothing)
        Me._generatedSupplyOrderDistribAuthorised = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "GeneratedSupplyOrderDistribAuthorised", False)
        Me._generatedProductionOrderID = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int32))(reader, "GeneratedProductionOrderID", Nothing)
        Me._generatedProductionOrderStatus = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Int16))(reader, "GeneratedProductionOrderStatus", Nothing)
        Me._transactionFulfillmentOrderID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TransactionFulfillmentOrderID", Integer.MinValue)
        Me._fulfillmentStatus = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "FulfillmentStatus", Int16.MinValue)
        ' Dates default to MxConstants.DATETIME_NULL, the same marker Empty uses.
        Me._requiredDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RequiredDate", MxConstants.DATETIME_NULL)
        Me._requiredPickDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RequiredPickDate", MxConstants.DATETIME_NULL)
        Me._requiredDispatchDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RequiredDispatchDate", MxConstants.DATETIME_NULL)
        ' Int64 columns default to Long.MinValue, which is the same value as Int64.MinValue.
        Me._transactionSupplyOrderID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "TransactionSupplyOrderID", Long.MinValue)
        Me._transactionSupplyOrderDetailID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "TransactionSupplyOrderDetailID", Long.MinValue)
        Me._itemID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ItemID", Long.MinValue)
        Me._orderItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderItemCode", Nothing)
        Me._orderItemDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderItemDesc", Nothing)
        Me._orderInvUnitCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderInvUnitCode", Nothing)
        Me._orderPurchaseUnitCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OrderPurchaseUnitCode", Nothing)
        Me._orderItemConvRate = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OrderItemConvRate", Double.MinValue)
        Me._orderSaleUnitPrice = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OrderSaleUnitPrice", Double.MinValue)
        Me._currentItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CurrentItemCode", Nothing)
        Me._currentItemDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CurrentItemDesc", Nothing)
        Me._currentInvUnitCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "CurrentInvUnitCode", Nothing)
        Me._onHandQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OnHandQty", Double.MinValue)
        Me._availableQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AvailableQty", Double.MinValue)
        Me._onOrderQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OnOrderQty", Double.MinValue)
        Me._allocateQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AllocateQty", Double.MinValue)
        Me._confirmedQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ConfirmedQty", Double.MinValue)
        Me._totalBackorderQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TotalBackorderQty", Double.MinValue)
        Me._totalAvailableQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "TotalAvailableQty", Double.MinValue)

        ' With the default True, the reader is closed after one row. Building several rows from
        ' one reader needs False on every call, with the caller closing the reader afterwards.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Same field mapping as the reader constructor, using the key names that Items writes. Items
    ''' can be passed here directly, since Dictionary(Of String, Object) implements IDictionary.
    ''' Strings default to String.Empty rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        Me._transactionFulfillmentOrderDetailID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionFulfillmentOrderDetailID", Integer.MinValue)
        Me._fulfillmentDetailStatus = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "FulfillmentDetailStatus", Int16.MinValue)
        Me._orderQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OrderQty", Double.MinValue)
		Me._orderInvQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OrderInvQty", Double.MinValue)
        Me._backorderQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "BackorderQty", Double.MinValue)
		Me._commitedQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "CommitedQty", Double.MinValue)
        Me._pickQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "PickQty", Double.MinValue)
        Me._packQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "PackQty", Double.MinValue)
        Me._dispatchQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "DispatchQty", Double.MinValue)
        Me._returnQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ReturnQty", Double.MinValue)
        Me._generatedSupplyOrderID = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int64))(dictionary, "GeneratedSupplyOrderID", Nothing)
        ' Defaults to String.Empty, which GeneratedSupplyOrderStatus treats the same as Nothing.
        Me._generatedSupplyOrderStatusString = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "GeneratedSupplyOrderStatusString", String.Empty)
        Me._generatedSupplyOrderDistribAuthorised = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "GeneratedSupplyOrderDistribAuthorised", False)
        Me._generatedProductionOrderID = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int32))(dictionary, "GeneratedProductionOrderID", Nothing)
        Me._generatedProductionOrderStatus = MxDataUtility.TryGetValueFromDictionary(Of System.Nullable(Of Int16))(dictionary, "GeneratedProductionOrderStatus", Nothing)
        Me._transactionFulfillmentOrderID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionFulfillmentOrderID", Integer.MinValue)
        Me._fulfillmentStatus = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "FulfillmentStatus", Int16.MinValue)
        Me._requiredDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredDate", MxConstants.DATETIME_NULL)
        Me._requiredPickDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredPickDate", MxConstants.DATETIME_NULL)
        Me._requiredDispatchDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredDispatchDate", MxConstants.DATETIME_NULL)
        Me._transactionSupplyOrderID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionSupplyOrderID", Long.MinValue)
        Me._transactionSupplyOrderDetailID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionSupplyOrderDetailID", Long.MinValue)
        Me._itemID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Long.MinValue)
        Me._orderItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderItemCode", String.Empty)
        Me._orderItemDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderItemDesc", String.Empty)
        Me._orderInvUnitCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderInvUnitCode", String.Empty)
        Me._orderPurchaseUnitCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OrderPurchaseUnitCode", String.Empty)
        Me._orderItemConvRate = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OrderItemConvRate", Double.MinValue)
        Me._orderSaleUnitPrice = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OrderSaleUnitPrice", Double.MinValue)
        Me._currentItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CurrentItemCode", String.Empty)
        Me._currentItemDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CurrentItemDesc", String.Empty)
        Me._currentInvUnitCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CurrentInvUnitCode", String.Empty)
        Me._onHandQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OnHandQty", Double.MinValue)
        Me._availableQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AvailableQty", Double.MinValue)
		Me._onOrderQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OnOrderQty", Double.MinValue)
        Me._allocateQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AllocateQty", Double.MinValue)
        Me._confirmedQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ConfirmedQty", Double.MinValue)
        Me._totalBackorderQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TotalBackorderQty", Double.MinValue)
        Me._totalAvailableQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "TotalAvailableQty", Double.MinValue)

    End Sub

    ''' <summary>
    ''' Copy constructor: it goes through the public setters, so each assignment also clears _items,
    ''' which is already Nothing on the new instance. Every field is a value type, a nullable or a
    ''' string, so the copy shares no mutable field state with the source. A Nothing source throws
    ''' NullReferenceException on the first assignment.
    ''' </summary>
    Public Sub New(ByVal source As FulfillmentOrderDetail)

        Me.TransactionFulfillmentOrderDetailID = source.TransactionFulfillmentOrderDetailID
        Me.FulfillmentDetailStatus = source.FulfillmentDetailStatus
        Me.OrderQty = source.OrderQty
		Me.OrderInvQty = source.OrderInvQty
        Me.BackorderQty = source.BackorderQty
		Me.CommitedQty = source.CommitedQty
        Me.PickQty = source.PickQty
        Me.PackQty = source.PackQty
        Me.DispatchQty = source.DispatchQty
        Me.ReturnQty = source.ReturnQty
        Me.GeneratedSupplyOrderID = source.GeneratedSupplyOrderID
        Me.GeneratedSupplyOrderStatusString = source.GeneratedSupplyOrderStatusString
        Me.GeneratedSupplyOrderDistribAuthorised = source.GeneratedSupplyOrderDistribAuthorised
        Me.GeneratedProductionOrderID = source.GeneratedProductionOrderID
        Me.GeneratedProductionOrderStatus = source.GeneratedProductionOrderStatus
        Me.TransactionFulfillmentOrderID = source.TransactionFulfillmentOrderID
        Me.FulfillmentStatus = source.FulfillmentStatus
        Me.RequiredDate = source.RequiredDate
        Me.RequiredPickDate = source.RequiredPickDate
        Me.RequiredDispatchDate = source.RequiredDispatchDate
        Me.TransactionSupplyOrderID = source.TransactionSupplyOrderID
        Me.TransactionSupplyOrderDetailID = source.TransactionSupplyOrderDetailID
        Me.ItemID = source.ItemID
        Me.OrderItemCode = source.OrderItemCode
        Me.OrderItemDesc = source.OrderItemDesc
		Me.OrderInvUnitCode = source.OrderInvUnitCode
        Me.OrderPurchaseUnitCode = source.OrderPurchaseUnitCode
		Me.OrderItemConvRate = source.OrderItemConvRate
        Me.OrderSaleUnitPrice = source.OrderSaleUnitPrice
        Me.CurrentItemCode = source.CurrentItemCode
        Me.CurrentItemDesc = source.CurrentItemDesc
		Me.CurrentInvUnitCode = source.CurrentInvUnitCode
        Me.OnHandQty = source.OnHandQty
        Me.AvailableQty = source.AvailableQty
		Me.OnOrderQty = source.OnOrderQty
        Me.AllocateQty = source.AllocateQty
        Me.ConfirmedQty = source.ConfirmedQty
        Me.TotalBackorderQty = source.TotalBackorderQty
        Me.TotalAvailableQty = source.TotalAvailableQty

    End Sub

#End Region

#Region " Custom Code "

    ''' <summary>
    ''' Lazily built snapshot of all field values keyed by property name. Nothing means the snapshot
    ''' is not built yet or is out of date, and every setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Collection of the current object properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilds only after construction or after a setter has cleared the cache; otherwise
            ' the same dictionary instance is returned on each call.
            If Me._items Is Nothing Then
                ' Values are boxed copies of the fields at this moment. Writing into the returned
                ' dictionary changes neither the fields nor the properties, and such an edit lasts
                ' only until the next setter clears the cache.
                Me._items = New Dictionary(Of String, Object)
                ' Keys are the property names and match the column keys read by the reader and
                ' dictionary constructors. Add is used, so each key must appear once, or the build
                ' throws ArgumentException.
                Me._items.Add("TransactionFulfillmentOrderDetailID", Me._transactionFulfillmentOrderDetailID)
                Me._items.Add("FulfillmentDetailStatus", Me._fulfillmentDetailStatus)
                Me._items.Add("OrderQty", Me._orderQty)
				Me._items.Add("OrderInvQty", Me._orderInvQty)
                Me._items.Add("BackorderQty", Me._backorderQty)
				Me._items.Add("CommitedQty", Me._commitedQty)
                Me._items.Add("PickQty", Me._pickQty)
                Me._items.Add("PackQty", Me._packQty)
                Me._items.Add("DispatchQty", Me._dispatchQty)
                Me._items.Add("ReturnQty", Me._returnQty)
                ' Nullable fields are boxed: an empty Nullable is stored as Nothing, and one with
                ' a value is stored as the boxed Int64, Int32 or Int16.
                Me._items.Add("GeneratedSupplyOrderID", Me._generatedSupplyOrderID)
                Me._items.Add("GeneratedSupplyOrderStatusString", Me._generatedSupplyOrderStatusString)
                Me._items.Add("GeneratedSupplyOrderDistribAuthorised", Me._generatedSupplyOrderDistribAuthorised)
                Me._items.Add("GeneratedProductionOrderID", Me._generatedProductionOrderID)
                Me._items.Add("GeneratedProductionOrderStatus", Me._generatedProductionOrderStatus)
                Me._items.Add("TransactionFulfillmentOrderID", Me._transactionFulfillmentOrderID)
                Me._items.Add("FulfillmentStatus", Me._fulfillmentStatus)
                Me._items.Add("RequiredDate", Me._requiredDate)
                Me._items.Add("RequiredPickDate", Me._requiredPickDate)
                Me._items.Add("RequiredDispatchDate", Me._requiredDispatchDate)
                Me._items.Add("TransactionSupplyOrderID", Me._transactionSupplyOrderID)
                Me._items.Add("TransactionSupplyOrderDetailID", Me._transactionSupplyOrderDetailID)
                Me._items.Add("ItemID", Me._itemID)
                Me._items.Add("OrderItemCode", Me._orderItemCode)
                Me._items.Add("OrderItemDesc", Me._orderItemDesc)
				Me._items.Add("OrderInvUnitCode", Me._orderInvUnitCode)
                Me._items.Add("OrderPurchaseUnitCode", Me._orderPurchaseUnitCode)
				Me._items.Add("OrderItemConvRate", Me._orderItemConvRate)
                Me._items.Add("OrderSaleUnitPrice", Me._orderSaleUnitPrice)
                Me._items.Add("CurrentItemCode", Me._currentItemCode)
                Me._items.Add("CurrentItemDesc", Me._currentItemDesc)
				Me._items.Add("CurrentInvUnitCode", Me._currentInvUnitCode)
                Me._items.Add("OnHandQty", Me._onHandQty)
                Me._items.Add("AvailableQty", Me._availableQty)
				Me._items.Add("OnOrderQty", Me._onOrderQty)
                Me._items.Add("AllocateQty", Me._allocateQty)
                Me._items.Add("ConfirmedQty", Me._confirmedQty)
                Me._items.Add("TotalBackorderQty", Me._totalBackorderQty)
                Me._items.Add("TotalAvailableQty", Me._totalAvailableQty)
            End If
            ' Returns the live cached instance, not a copy; two reads with no setter call in
            ' between give the same object.
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Shared sentinel behind Empty; it is set once through CompareExchange and never cleared by
    ''' this class.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As FulfillmentOrderDetail

    ''' <summary>
    ''' Gets the shared empty fulfillment order detail.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As FulfillmentOrderDetail
        Get
            ' Lazy creation without a lock: several threads may each build a candidate instance on
            ' first access.
            If _empty Is Nothing Then
                ' Built through the setters with MinValue numbers, Nothing IDs, empty strings and
                ' DATETIME_NULL dates, matching the defaults of the dictionary constructor.
                Dim newEmpty As New FulfillmentOrderDetail()
                With newEmpty
                    .TransactionFulfillmentOrderDetailID = Integer.MinValue
                    .FulfillmentDetailStatus = Int16.MinValue
                    ' Double.MinValue is a very large negative number, so arithmetic on Empty's
                    ' quantities without first testing for the sentinel gives meaningless totals.
                    .OrderQty = Double.MinValue
                    .OrderInvQty = Double.MinValue
                    .BackorderQty = Double.MinValue
                    .CommitedQty = Double.MinValue
                    .PickQty = Double.MinValue
                    .PackQty = Double.MinValue
                    .DispatchQty = Double.MinValue
                    .ReturnQty = Double.MinValue
                    .GeneratedSupplyOrderID = Nothing
                    .GeneratedSupplyOrderStatusString = String.Empty
                    .GeneratedSupplyOrderDistribAuthorised = False
                    .GeneratedProductionOrderID = Nothing
                    .GeneratedProductionOrderStatus = Nothing
                    .TransactionFulfillmentOrderID = Integer.MinValue
                    .FulfillmentStatus = Int16.MinValue
                    .RequiredDate = MxConstants.DATETIME_NULL
                    .RequiredPickDate = MxConstants.DATETIME_NULL
                    .RequiredDispatchDate = MxConstants.DATETIME_NULL
                    .TransactionSupplyOrderID = Long.MinValue
                    .TransactionSupplyOrderDetailID = Long.MinValue
                    .ItemID = Long.MinValue
                    .OrderItemCode = String.Empty
                    .OrderItemDesc = String.Empty
					.OrderInvUnitCode = String.Empty
                    .OrderPurchaseUnitCode = String.Empty
					.OrderItemConvRate = Double.MinValue
                    .OrderSaleUnitPrice = Double.MinValue
                    .CurrentItemCode = String.Empty
                    .CurrentItemDesc = String.Empty
                    .CurrentInvUnitCode = String.Empty
                    .OnHandQty = Double.MinValue
                    .AvailableQty = Double.MinValue
                    .OnOrderQty = Double.MinValue
                    .AllocateQty = Double.MinValue
                    .ConfirmedQty = Double.MinValue
                    .TotalBackorderQty = Double.MinValue
                    .TotalAvailableQty = Double.MinValue
                End With
                ' Publishes the candidate only if _empty is still Nothing. A losing thread's
                ' candidate is discarded, so every caller ends up with whichever instance was
                ' stored first.
                System.Threading.Interlocked.CompareExchange(_empty, newEmpty, Nothing)
            End If
            ' Reads the field after the exchange, so a thread whose own candidate lost still
            ' receives the winning instance.
            Return _empty
        End Get
    End Property

#End Region

End Class
