' Carries one production order record: order and entity IDs, the create, required and produce
' dates, a numeric production status, item ID, code, description, quantity and unit, and who
' produced it. It implements IStateEngineObject by translating ProductionStatus to and from a
' State through FulfillmentStateHelper.StateDictionary, so the state engine and the stored status
' share one field. Objects come from a data reader, a dictionary, explicit arguments or a copy of
' another order. Every setter clears the cached Items dictionary so it is rebuilt from the current
' fields. A shared Empty instance marks the absent order with MinValue numbers,
' MxConstants.DATETIME_NULL dates and empty strings.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <summary>
''' Business object representing a ProductionOrder
''' </summary>
<Serializable()>
Public Class ProductionOrder
    Inherits MxBusinessObject
    Implements IStateEngineObject

#Region "Public Properties"
    ''' <summary>
    ''' No separate state field exists. The getter looks up the current ProductionStatus in
    ''' FulfillmentStateHelper.StateDictionary, so what a status with no entry there returns (for
    ''' example Short.MinValue from Empty) depends on that lookup.
    ''' </summary>
    Public Property State() As State Implements IStateEngineObject.State
        Get
            Return FulfillmentStateHelper.StateDictionary(ProductionStatus)
        End Get
        Set(ByVal value As State)
            ' Stores only the State's Id, going through the ProductionStatus setter, so Items is
            ' cleared as with any other change. For example, setting a State whose Id is 3 makes
            ' ProductionStatus 3, and the next State read looks up key 3.
            ProductionStatus = value.Id
        End Set
    End Property

    ''' <summary>
    ''' Each setter in this region stores the value and sets _items to Nothing so Items is rebuilt;
    ''' none of them validates input or raises a change event.
    ''' </summary>
    Public Property TransactionProductionOrderID() As Integer
        Get
            Return _transactionProductionOrderID
        End Get
        Set(ByVal value As Integer)
            _transactionProductionOrderID = value
            _items = Nothing
        End Set
    End Property

    Public Property CreateDate() As DateTime
        Get
            Return _createDate
        End Get
        Set(ByVal value As DateTime)
            _createDate = value
            _items = Nothing
        End Set
    End Property

    Public Property ProductionStatus() As Short
        Get
            Return _productionStatus
        End Get
        Set(ByVal value As Short)
            _productionStatus = value
            _items = Nothing
        End Set
    End Property

    Public Property ProductionEntityID() As Long
        Get
            Return _productionEntityID
        End Get
        Set(ByVal value As Long)
            _productionEntityID = value
            _items = Nothing
        End Set
    End Property

    Public Property RequiredDate() As DateTime
        Get
            Return _requiredDate
        End Get
        Set(ByVal value As DateTime)
            _requiredDate = value
            _items = Nothing
        End Set
    End Property

    Public Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            _itemID = value
            _items = Nothing
        End Set
    End Property

    Public Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            _itemCode = value
            _items = Nothing
        End Set
    End Property

    Public Property ItemDesc() As String
        Get
            Return _itemDesc
        End Get
        Set(ByVal value As String)
            _itemDesc = value
            _items = Nothing
        End Set
    End Property

    Public Property ItemQty() As Double
        Get
            Return _itemQty
        End Get
        Set(ByVal value As Double)
            _itemQty = value
            _items = Nothing
        End Set
    End Property

    Public Property ItemUnit() As String
        Get
            Return _itemUnit
        End Get
        Set(ByVal value As String)
            _itemUnit = value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionFulfillmentOrderDetailID() As Integer
        Get
            Return _transactionFulfillmentOrderDetailID
        End Get
        Set(ByVal value As Integer)
            _transactionFulfillmentOrderDetailID = value
            _items = Nothing
        End Set
    End Property

    Public Property ProduceDate() As DateTime
        Get
            Return _produceDate
        End Get
        Set(ByVal value As DateTime)
            _produceDate = value
            _items = Nothing
        End Set
    End Property

    Public Property ProduceBy() As String
        Get
            Return _produceBy
        End Get
        Set(ByVal value As String)
            _produceBy = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Hides each backing field from the debugger's variable windows so only the public properties
    ''' appear there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _transactionProductionOrderID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _createDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _productionStatus As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _productionEntityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _requiredDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemDesc As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _transactionFulfillmentOrderDetailID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _produceDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _produceBy As String
    ''' <summary>
    ''' Cached column-name dictionary for Items; Nothing means it is stale or not yet built.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves numbers at 0, dates at the DateTime default and strings at Nothing. These differ from
    ''' the sentinels that Empty and the reader constructor use.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters. _items is still Nothing at this point,
    ''' so nothing needs clearing.
    ''' </summary>
    Public Sub New(ByVal transactionProductionOrderID As Integer, ByVal createDate As DateTime, ByVal productionStatus As Short, ByVal productionEntityID As Long, ByVal requiredDate As DateTime, ByVal itemID As Long, ByVal itemCode As String, ByVal itemDesc As String, ByVal itemQty As Double, ByVal itemUnit As String, ByVal transactionFulfillmentOrderDetailID As Integer, ByVal produceDate As DateTime, ByVal produceBy As String)
        _transactionProductionOrderID = transactionProductionOrderID
        _createDate = createDate
        _productionStatus = productionStatus
        _productionEntityID = productionEntityID
        _requiredDate = requiredDate
        _itemID = itemID
        _itemCode = itemCode
        _itemDesc = itemDesc
        _itemQty = itemQty
        _itemUnit = itemUnit
        _transactionFulfillmentOrderDetailID = transactionFulfillmentOrderDetailID
        _produceDate = produceDate
        _produceBy = produceBy
    End Sub

    ''' <summary>
    ''' Populates a ProductionOrder from a Data Reader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each read passes a typed fallback: MinValue for the integer types and for Double,
        ' MxConstants.DATETIME_NULL for dates, and Nothing for strings.
        _transactionProductionOrderID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TransactionProductionOrderID", Integer.MinValue)
        _createDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "CreateDate", MxConstants.DATETIME_NULL)
        _productionStatus = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "ProductionStatus", Short.MinValue)
        _productionEntityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ProductionEntityID", Long.MinValue)
        _requiredDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "RequiredDate", MxConstants.DATETIME_NULL)
        _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _itemDesc = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemDesc", Nothing)
        _itemQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ItemQty", Double.MinValue)
        _itemUnit = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemUnit", Nothing)
        _transactionFulfillmentOrderDetailID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "TransactionFulfillmentOrderDetailID", Integer.MinValue)
        _produceDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "ProduceDate", MxConstants.DATETIME_NULL)
        _produceBy = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ProduceBy", Nothing)

        ' Closes the reader unless the caller passes False, which a loader reading several rows
        ' must do to keep reading.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Populates a ProductionOrder from an IDictionary object
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same keys and numeric and date fallbacks as the reader constructor, but strings
        ' fall back to String.Empty instead of Nothing.
        _transactionProductionOrderID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionProductionOrderID", Integer.MinValue)
        _createDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "CreateDate", MxConstants.DATETIME_NULL)
        _productionStatus = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "ProductionStatus", Short.MinValue)
        _productionEntityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ProductionEntityID", Long.MinValue)
        _requiredDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "RequiredDate", MxConstants.DATETIME_NULL)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _itemDesc = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemDesc", String.Empty)
        _itemQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ItemQty", Double.MinValue)
        _itemUnit = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemUnit", String.Empty)
        _transactionFulfillmentOrderDetailID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "TransactionFulfillmentOrderDetailID", Integer.MinValue)
        _produceDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "ProduceDate", MxConstants.DATETIME_NULL)
        _produceBy = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ProduceBy", String.Empty)
    End Sub
    ''' <summary>
    ''' Copies each field through the public setters, so every assignment clears _items on the new
    ''' object. Strings are shared references, which cannot be changed in place because .NET strings
    ''' are immutable. State needs no copy because it is derived from ProductionStatus, and a
    ''' Nothing source fails on the first property read.
    ''' </summary>
    Public Sub New(source As ProductionOrder)
        TransactionProductionOrderID = source.TransactionProductionOrderID
        CreateDate = source.CreateDate
        ProductionStatus = source.ProductionStatus
        ProductionEntityID = source.ProductionEntityID
        RequiredDate = source.RequiredDate
        ItemID = source.ItemID
        ItemCode = source.ItemCode
        ItemDesc = source.ItemDesc
        ItemQty = source.ItemQty
        ItemUnit = source.ItemUnit
        TransactionFulfillmentOrderDetailID = source.TransactionFulfillmentOrderDetailID
        ProduceDate = source.ProduceDate
        ProduceBy = source.ProduceBy
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Item dictionary
    ''' </summary>
    <XmlIgnore()>
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any setter, then returned
            ' unchanged. A dictionary obtained earlier keeps the old values after a later change,
            ' because the setter replaces the cache rather than updating it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys are the column names the reader and dictionary constructors use. State is
                ' not included because it is derived from ProductionStatus.
                _items.Add("TransactionProductionOrderID", _transactionProductionOrderID)
                _items.Add("CreateDate", _createDate)
                _items.Add("ProductionStatus", _productionStatus)
                _items.Add("ProductionEntityID", _productionEntityID)
                _items.Add("RequiredDate", _requiredDate)
                _items.Add("ItemID", _itemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("ItemDesc", _itemDesc)
                _items.Add("ItemQty", _itemQty)
                _items.Add("ItemUnit", _itemUnit)
                _items.Add("TransactionFulfillmentOrderDetailID", _transactionFulfillmentOrderDetailID)
                _items.Add("ProduceDate", _produceDate)
                _items.Add("ProduceBy", _produceBy)
            End If

            Return _items
        End Get
    End Property
#End Region

#Region "Empty Instance"
    ''' <summary>
    ''' Shared by all callers once Empty has been read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ProductionOrder
    Public Shared ReadOnly Property Empty() As ProductionOrder
        Get
            ' Created once through the setters, and every later call returns that same object, so
            ' modifying its properties changes what every later caller receives as Empty. ItemQty
            ' uses Double.MinValue as its sentinel, alongside MinValue for each integer field.
            If _empty Is Nothing Then
                Dim emptyInstance As New ProductionOrder()
                With emptyInstance
                    .TransactionProductionOrderID = Integer.MinValue
                    .CreateDate = MxConstants.DATETIME_NULL
                    .ProductionStatus = Short.MinValue
                    .ProductionEntityID = Long.MinValue
                    .RequiredDate = MxConstants.DATETIME_NULL
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .ItemDesc = String.Empty
                    .ItemQty = Double.MinValue
                    .ItemUnit = String.Empty
                    .TransactionFulfillmentOrderDetailID = Integer.MinValue
                    .ProduceDate = MxConstants.DATETIME_NULL
                    .ProduceBy = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region

End Class
