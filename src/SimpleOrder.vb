' Represents a supply order row as a change-tracked entity whose fourteen stored values can be
' filled from a data reader, a dictionary, explicit arguments or another instance. Each setter of
' those fourteen values compares the old and new value, stores a change, clears the cached Items
' dictionary and raises OnPropertyChanged, so Items is rebuilt from the fields on its next read.
' ScheduledStatus derives a workflow state from BlanketOrderNo, Status and DistributionAuthorised,
' and AddDetails attaches child rows by matching TransactionSupplyOrderId. Shared members expose a
' lazily created Empty instance and a reflection list of the stored properties in a fixed order.
Imports System.Data
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Imports Brinofen.Common.Domain

''' <summary>
''' Marked Serializable, so the private backing fields, including the cached _items dictionary and
''' the Details list, take part in binary serialization of an order.
''' </summary>
<Serializable()> _
Public Class SimpleOrder
    Inherits EntityBase

    ''' <summary>
    ''' Serves both as the stored BlanketOrderNo marker and as the description text of NotNeeded, so
    ''' the marker and the displayed label stay the same string.
    ''' </summary>
    Public Const OrderNotRequiredKey As String = "Not Required"

    ''' <summary>
    ''' Unprocessed is 0, so it is also the value a variable of this type holds before anything is
    ''' assigned, and the value ScheduledStatus yields when none of its branches match.
    ''' </summary>
    Public Enum ScheduledOrderStatus
        <EnumDescription("Unprocessed")> Unprocessed = 0
        <EnumDescription("Unapproved")> Unapproved = 1
        <EnumDescription("Approved")> Approved = 2
        <EnumDescription(OrderNotRequiredKey)> NotNeeded = 3
        <EnumDescription("Hold")> Hold = 4
    End Enum

    ''' <summary>
    ''' True only when BlanketOrderNo equals the marker string exactly; an order with a Nothing or
    ''' empty blanket number counts as needed.
    ''' </summary>
    Public ReadOnly Property IsNotNeeded() As Boolean
        Get
            Return BlanketOrderNo = OrderNotRequiredKey
        End Get
    End Property

    ''' <summary>
    ''' The branches are checked in order, so the blanket order marker wins over any Status. For
    ''' example, BlanketOrderNo "Not Required" with Status "Open" gives NotNeeded, not Approved.
    ''' </summary>
    Public ReadOnly Property ScheduledStatus() As ScheduledOrderStatus
        Get
            If BlanketOrderNo = OrderNotRequiredKey Then
                Return ScheduledOrderStatus.NotNeeded
            ElseIf (Status = "Open" OrElse Status = "Invoiced") Then
                ' Only the value 1 means authorised. A row read without the column gets
                ' Int32.MinValue and so reports Unapproved, as does any other number such as 2.
                If DistributionAuthorised = 1 Then
                    Return ScheduledOrderStatus.Approved
                Else
                    Return ScheduledOrderStatus.Unapproved
                End If
            ElseIf Status = "Hold" Then
                ' Any Status other than Open, Invoiced or Hold, including Nothing, reaches the end
                ' of the getter without a Return, and Visual Basic then returns the enum's
                ' default, Unprocessed (0).
                Return ScheduledOrderStatus.Hold
            End If
        End Get
    End Property

#Region "added for CR 26764"
    ''' <summary>
    ''' Added for backorder crossdocking issue
    ''' When this is true and lotdetail is empty, 
    ''' backorderqty should be populated as orderQty - shippQty
    ''' </summary>
    Public Property KeepBackOrderQtyForZeroShippedQty() As Boolean = False

#End Region

#Region "Detail - Search for Orders Child Object"
    ''' <summary>
    ''' Holds the child rows assigned by AddDetails or set directly; it is not part of Items,
    ''' PropertyInformation or any constructor, and its setter raises no change notification.
    ''' </summary>
    Private _details As SimpleOrderDetailList

    Public Property Details() As SimpleOrderDetailList
        Get
            Return _details
        End Get
        Set(ByVal value As SimpleOrderDetailList)
            _details = value
        End Set
    End Property
#End Region

#Region " Navigate relationship code "

    ''' <summary>
    ''' Replaces any existing Details with a new list, so calling it twice keeps only the second
    ''' call's matches. A caller can pass one combined list of child rows for many orders and each
    ''' order keeps only the rows whose TransactionSupplyOrderId equals its own; passing Nothing
    ''' raises a NullReferenceException at FindAll.
    ''' </summary>
    Public Sub AddDetails(ByVal candidateDetails As SimpleOrderDetailList)
        Details = New SimpleOrderDetailList
        Details.AddRange(candidateDetails.FindAll(AddressOf BelongsToMe))
    End Sub

    ''' <summary>
    ''' Predicate for FindAll; it reads the current TransactionSupplyOrderId at call time, so that
    ''' id must be set before AddDetails runs or no rows will match.
    ''' </summary>
    Private Function BelongsToMe(ByVal val As SimpleOrderReceive) As Boolean
        Return val.TransactionSupplyOrderId = TransactionSupplyOrderId
    End Function

#End Region

#Region "Properties"
    ''' <summary>
    ''' The backing fields are hidden from the debugger so only the public properties appear when an
    ''' order is inspected.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderId As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _distributionAuthorised As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lastUser As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _blanketOrderNo As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _customerReference As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityId As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comments As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _distributionGoodsReceived As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shipmentNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _deliveryDate As Nullable(Of DateTime)
    ''' <summary>
    ''' Starts False explicitly; the other fields rely on their type defaults (0, Nothing, False)
    ''' until a constructor fills them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isMultipleShip As Boolean = False

    Public Overridable Property TransactionSupplyOrderId() As Int64
        Get
            Return _transactionSupplyOrderId
        End Get
        Set(ByVal value As Int64)
            ' For a value type, CObj boxes the value and a boxed value is never Nothing, so only
            ' the Equals comparison decides; assigning the current id again changes nothing and
            ' raises no event.
            If (CObj(_transactionSupplyOrderId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionSupplyOrderId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionSupplyOrderId) IsNot Nothing)) Then
                _transactionSupplyOrderId = value
                ' Clearing the cache after the new value is stored makes the next read of Items
                ' rebuild the dictionary with it.
                _items = Nothing
                OnPropertyChanged("TransactionSupplyOrderId")
            End If
        End Set
    End Property

    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            ' The null checks come first so _status.Equals is only called when _status is not
            ' Nothing. Nothing to "Open" and "Open" to Nothing both count as changes; Nothing to
            ' Nothing does not. Equals is an ordinal, case-sensitive comparison, so "open" to
            ' "Open" is a change.
            If (_status Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (value Is Nothing AndAlso _status IsNot Nothing)) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property DistributionAuthorised() As Int32
        Get
            Return _distributionAuthorised
        End Get
        Set(ByVal value As Int32)
            If (CObj(_distributionAuthorised) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _distributionAuthorised.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_distributionAuthorised) IsNot Nothing)) Then
                _distributionAuthorised = value
                _items = Nothing
                OnPropertyChanged("DistributionAuthorised")
            End If
        End Set
    End Property

    Public Overridable Property LastUser() As String
        Get
            Return _lastUser
        End Get
        Set(ByVal value As String)
            If (_lastUser Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _lastUser.Equals(value)) OrElse (value Is Nothing AndAlso _lastUser IsNot Nothing)) Then
                _lastUser = value
                _items = Nothing
                OnPropertyChanged("LastUser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this value also changes IsNotNeeded and ScheduledStatus, but only a BlanketOrderNo
    ''' change notification is raised for it.
    ''' </summary>
    Public Overridable Property BlanketOrderNo() As String
        Get
            Return _blanketOrderNo
        End Get
        Set(ByVal value As String)
            If (_blanketOrderNo Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _blanketOrderNo.Equals(value)) OrElse (value Is Nothing AndAlso _blanketOrderNo IsNot Nothing)) Then
                _blanketOrderNo = value
                _items = Nothing
                OnPropertyChanged("BlanketOrderNo")
            End If
        End Set
    End Property

    Public Overridable Property CustomerReference() As String
        Get
            Return _customerReference
        End Get
        Set(ByVal value As String)
            If (_customerReference Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _customerReference.Equals(value)) OrElse (value Is Nothing AndAlso _customerReference IsNot Nothing)) Then
                _customerReference = value
                _items = Nothing
                OnPropertyChanged("CustomerReference")
            End If
        End Set
    End Property

    Public Overridable Property EntityId() As Int64
        Get
            Return _entityId
        End Get
        Set(ByVal value As Int64)
            If (CObj(_entityId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityId) IsNot Nothing)) Then
                _entityId = value
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            If (_storeNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _storeNumber IsNot Nothing)) Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property OrderDate() As DateTime
        Get
            Return _orderDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_orderDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _orderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderDate) IsNot Nothing)) Then
                _orderDate = value
                _items = Nothing
                OnPropertyChanged("OrderDate")
            End If
        End Set
    End Property

    Public Overridable Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            If (_comments Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _comments.Equals(value)) OrElse (value Is Nothing AndAlso _comments IsNot Nothing)) Then
                _comments = value
                _items = Nothing
                OnPropertyChanged("Comments")
            End If
        End Set
    End Property

    Public Overridable Property DistributionGoodsReceived() As Boolean
        Get
            Return _distributionGoodsReceived
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_distributionGoodsReceived) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _distributionGoodsReceived.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_distributionGoodsReceived) IsNot Nothing)) Then
                _distributionGoodsReceived = value
                _items = Nothing
                OnPropertyChanged("DistributionGoodsReceived")
            End If
        End Set
    End Property

    Public Overridable Property ShipmentNumber() As String
        Get
            Return _shipmentNumber
        End Get
        Set(ByVal value As String)
            If (_shipmentNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _shipmentNumber.Equals(value)) OrElse (value Is Nothing AndAlso _shipmentNumber IsNot Nothing)) Then
                _shipmentNumber = value
                _items = Nothing
                OnPropertyChanged("ShipmentNumber")
            End If
        End Set
    End Property

    Public Overridable Property DeliveryDate() As Nullable(Of DateTime)
        Get
            Return _deliveryDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' The lifted <> yields Nothing when either side has no value, and If treats that as
            ' False, so the outer HasValue clauses are what detect a change to or from Nothing.
            ' Two dates with values compare directly; two Nothing values compare as unchanged.
            If (Not _deliveryDate.HasValue AndAlso value.HasValue) OrElse (_deliveryDate <> value) OrElse (_deliveryDate.HasValue AndAlso Not value.HasValue) Then
                _deliveryDate = value
                _items = Nothing
                OnPropertyChanged("DeliveryDate")
            End If
        End Set
    End Property

    Public Overridable Property IsMultipleShip() As Boolean
        Get
            Return _isMultipleShip
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_isMultipleShip) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _isMultipleShip.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isMultipleShip) IsNot Nothing)) Then
                _isMultipleShip = value
                _items = Nothing
                OnPropertyChanged("IsMultipleShip")
            End If
        End Set
    End Property
#End Region

#Region "Domain Object Constructor and Fields"
    ''' <summary>
    ''' Backs the shared Empty property; it is created on first use and then kept for the life of
    ''' the application domain.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SimpleOrder
    ''' <summary>
    ''' Leaves every field at its type default, for example Status Nothing and
    ''' TransactionSupplyOrderId 0, which differs from the MinValue and String.Empty values used by
    ''' Empty and the reader and dictionary constructors.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(
          ByVal transactionSupplyOrderId As Int64, 
          ByVal status As String, 
          ByVal distributionAuthorised As Int32, 
          ByVal lastUser As String, 
          ByVal blanketOrderNo As String, 
          ByVal customerReference As String, 
          ByVal entityId As Int64, 
          ByVal storeNumber As String, 
          ByVal orderDate As DateTime, 
          ByVal comments As String, 
          ByVal distributionGoodsReceived As Boolean, 
          ByVal shipmentNumber As String, 
          ByVal deliveryDate As Nullable(Of DateTime), 
          ByVal isMultipleShip As Boolean)
        
        ' Fields are assigned directly, bypassing the setters, so no change events fire while the
        ' object is being built and _items stays Nothing until first read.
        _transactionSupplyOrderId = transactionSupplyOrderId
        _status = status
        _distributionAuthorised = distributionAuthorised
        _lastUser = lastUser
        _blanketOrderNo = blanketOrderNo
        _customerReference = customerReference
        _entityId = entityId
        _storeNumber = storeNumber
        _orderDate = orderDate
        _comments = comments
        _distributionGoodsReceived = distributionGoodsReceived
        _shipmentNumber = shipmentNumber
        _deliveryDate = deliveryDate
        _isMultipleShip = isMultipleShip
        
    End Sub

    ''' <summary>
    ''' Each column falls back to its default when TryGetValueFromReader cannot supply a value:
    ''' MinValue for ids and the authorisation flag, Nothing for strings, DATETIME_NULL for
    ''' OrderDate and Nothing for DeliveryDate.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _transactionSupplyOrderId = MxDataUtility.TryGetValueFromReader(reader, "TransactionSupplyOrderId", Int64.MinValue)
        _status = MxDataUtility.TryGetValueFromReader(reader, "Status", DirectCast(Nothing, String))
        _distributionAuthorised = MxDataUtility.TryGetValueFromReader(reader, "DistributionAuthorised", Int32.MinValue)
        _lastUser = MxDataUtility.TryGetValueFromReader(reader, "LastUser", DirectCast(Nothing, String))
        _blanketOrderNo = MxDataUtility.TryGetValueFromReader(reader, "BlanketOrderNo", DirectCast(Nothing, String))
        _customerReference = MxDataUtility.TryGetValueFromReader(reader, "CustomerReference", DirectCast(Nothing, String))
        _entityId = MxDataUtility.TryGetValueFromReader(reader, "EntityId", Int64.MinValue)
        _storeNumber = MxDataUtility.TryGetValueFromReader(reader, "StoreNumber", DirectCast(Nothing, String))
        _orderDate = MxDataUtility.TryGetValueFromReader(reader, "OrderDate", MxConstants.DATETIME_NULL)
        _comments = MxDataUtility.TryGetValueFromReader(reader, "Comments", DirectCast(Nothing, String))
        _distributionGoodsReceived = MxDataUtility.TryGetValueFromReader(reader, "DistributionGoodsReceived", False)
        _shipmentNumber = MxDataUtility.TryGetValueFromReader(reader, "ShipmentNumber", DirectCast(Nothing, String))
        ' The nullable default keeps a missing delivery date as no value rather than a sentinel
        ' date, unlike OrderDate.
        _deliveryDate = MxDataUtility.TryGetValueFromReader(reader, "DeliveryDate", DirectCast(Nothing, Nullable(Of DateTime)))
        _isMultipleShip = MxDataUtility.TryGetValueFromReader(reader, "IsMultipleShip", False)
        ' The reader is closed by default; pass False when the same reader must stay open to build
        ' more orders from later rows.
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the reader constructor, missing string keys default to String.Empty rather than
    ''' Nothing, so an order built from a dictionary has empty, not Nothing, text values.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _transactionSupplyOrderId = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionSupplyOrderId", Int64.MinValue)
        _status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", String.Empty)
        _distributionAuthorised = MxDataUtility.TryGetValueFromDictionary(dictionary, "DistributionAuthorised", Int32.MinValue)
        _lastUser = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastUser", String.Empty)
        _blanketOrderNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "BlanketOrderNo", String.Empty)
        _customerReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerReference", String.Empty)
        _entityId = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityId", Int64.MinValue)
        _storeNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
        _orderDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
        _comments = MxDataUtility.TryGetValueFromDictionary(dictionary, "Comments", String.Empty)
        _distributionGoodsReceived = MxDataUtility.TryGetValueFromDictionary(dictionary, "DistributionGoodsReceived", False)
        _shipmentNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "ShipmentNumber", String.Empty)
        _deliveryDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "DeliveryDate", DirectCast(Nothing, Nullable(Of DateTime)))
        _isMultipleShip = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsMultipleShip", False)
    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each value that differs from the new instance's
    ''' defaults raises OnPropertyChanged; Details and KeepBackOrderQtyForZeroShippedQty are not
    ''' copied.
    ''' </summary>
    Public Sub New(ByVal source as SimpleOrder)
        
        TransactionSupplyOrderId = source.TransactionSupplyOrderId
        Status = source.Status
        DistributionAuthorised = source.DistributionAuthorised
        LastUser = source.LastUser
        BlanketOrderNo = source.BlanketOrderNo
        CustomerReference = source.CustomerReference
        EntityId = source.EntityId
        StoreNumber = source.StoreNumber
        OrderDate = source.OrderDate
        Comments = source.Comments
        DistributionGoodsReceived = source.DistributionGoodsReceived
        ShipmentNumber = source.ShipmentNumber
        DeliveryDate = source.DeliveryDate
        IsMultipleShip = source.IsMultipleShip
        
    End Sub

    ''' <summary>
    ''' Excluded from XML serialization; the dictionary is built on first read from the current
    ''' fields, keyed by property name, and every setter clears it so the next read reflects the
    ''' latest values.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The cache is filled only when Nothing, so the same dictionary instance is returned
            ' until a setter clears it; entries added to it by a caller stay until then.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionSupplyOrderId", _transactionSupplyOrderId)
                _items.Add("Status", _status)
                _items.Add("DistributionAuthorised", _distributionAuthorised)
                _items.Add("LastUser", _lastUser)
                _items.Add("BlanketOrderNo", _blanketOrderNo)
                _items.Add("CustomerReference", _customerReference)
                _items.Add("EntityId", _entityId)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("OrderDate", _orderDate)
                _items.Add("Comments", _comments)
                _items.Add("DistributionGoodsReceived", _distributionGoodsReceived)
                _items.Add("ShipmentNumber", _shipmentNumber)
                _items.Add("DeliveryDate", _deliveryDate)
                _items.Add("IsMultipleShip", _isMultipleShip)
            End If
            Return _items
        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Returns one shared instance to every caller, so a change made to its properties is seen by
    ''' every later caller of Empty. Creation is not locked, so two threads reading it first at the
    ''' same time can each build an instance, and the last assignment wins.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SimpleOrder
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New SimpleOrder()
                With emptyInstance
                    ' Going through the setters means each assignment that differs from the
                    ' default, such as Int64.MinValue instead of 0, raises a change notification
                    ' on the new instance before it is shared.
                    emptyInstance.TransactionSupplyOrderId = Int64.MinValue
                    emptyInstance.Status = String.Empty
                    emptyInstance.DistributionAuthorised = Int32.MinValue
                    emptyInstance.LastUser = String.Empty
                    emptyInstance.BlanketOrderNo = String.Empty
                    emptyInstance.CustomerReference = String.Empty
                    emptyInstance.EntityId = Int64.MinValue
                    emptyInstance.StoreNumber = String.Empty
                    emptyInstance.OrderDate = MxConstants.DATETIME_NULL
                    emptyInstance.Comments = String.Empty
                    emptyInstance.DistributionGoodsReceived = False
                    emptyInstance.ShipmentNumber = String.Empty
                    emptyInstance.DeliveryDate = Nothing
                    emptyInstance.IsMultipleShip = False
                    
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks each property up by name; GetProperty returns Nothing for a name that no longer
    ''' matches a public property, and that Nothing is added to the collection. The order of the
    ''' calls sets the order of the fourteen entries.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection()
        Dim myType As Type = GetType(SimpleOrder)
        pic.Add(myType.GetProperty("TransactionSupplyOrderId"))
        pic.Add(myType.GetProperty("Status"))
        pic.Add(myType.GetProperty("DistributionAuthorised"))
        pic.Add(myType.GetProperty("LastUser"))
        pic.Add(myType.GetProperty("BlanketOrderNo"))
        pic.Add(myType.GetProperty("CustomerReference"))
        pic.Add(myType.GetProperty("EntityId"))
        pic.Add(myType.GetProperty("StoreNumber"))
        pic.Add(myType.GetProperty("OrderDate"))
        pic.Add(myType.GetProperty("Comments"))
        pic.Add(myType.GetProperty("DistributionGoodsReceived"))
        pic.Add(myType.GetProperty("ShipmentNumber"))
        pic.Add(myType.GetProperty("DeliveryDate"))
        pic.Add(myType.GetProperty("IsMultipleShip"))
        
        Return pic
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation; no reader-specific properties are added or
    ''' removed.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
