' Stores ten values about a supply order: ship-to entity, source sales order, placed supply order,
' user name and ID, vendor, two notification flags, a failure message and an auto-receive flag. It
' is an EntityBase that raises property-changed events. Instances come from explicit arguments,
' which set fields without events, or from a dictionary whose keys match those Items produces.
' Setters raise OnPropertyChanged only on a real change and first clear the cached Items map.
' Empty supplies a shared placeholder, and PropertyInformation lists the properties by reflection.
Option Explicit On
Option Strict On

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Inventory.Ordering
    ''' <summary>
    ''' Serializable applies to instance fields, so the shared _empty placeholder is not stored with
    ''' an instance.
    ''' </summary>
    <Serializable()> _
    Public Class SupplyOrderResult
        Inherits EntityBase

#Region "Private Member Variables"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesOrderId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _supplyOrderId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _userName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _userId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorId As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sendOrderFailureNotification As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sendOrderAsEmailAttachment As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _failureNotificationMessage As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _autoReceive As Boolean

        ''' <summary>
        ''' Holds the placeholder that Empty fills on its first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As SupplyOrderResult

        ''' <summary>
        ''' Appears as _Items in the setters and Items; Visual Basic ignores case in identifiers, so
        ''' it is this same field. A value of Nothing tells Items to rebuild.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)
#End Region


#Region "Public Properties"
        ''' <summary>
        ''' Database ID of the Entity used as the ship to location.
        ''' </summary>
        Public Overridable Property EntityId() As Long
            Get
                Return _entityId
            End Get
            Set(ByVal value As Long)
                ' Boxing a Long with CObj never yields Nothing, so this test comes down to
                ' comparing the old and new values. Writing the current ID again raises no event.
                If CObj(_entityId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _entityId.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_entityId) Is Nothing) Then
                    _entityId = value
                    ' The cache is cleared before OnPropertyChanged is called, so a handler that
                    ' reads Items during the event sees the new value.
                    _Items = Nothing
                    OnPropertyChanged("EntityId")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Database ID of the Sales Order that is being used as the source for composing this Supply Order.
        ''' </summary>
        Public Overridable Property SalesOrderId() As Long
            Get
                Return _salesOrderId
            End Get
            Set(ByVal value As Long)
                ' Example: changing SalesOrderId from Long.MinValue to 1001 passes the Equals
                ' test, stores 1001, clears the map and raises "SalesOrderId".
                If CObj(_salesOrderId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _salesOrderId.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_salesOrderId) Is Nothing) Then
                    _salesOrderId = value
                    _Items = Nothing
                    OnPropertyChanged("SalesOrderId")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Database ID of the Supply Order once it has been placed.
        ''' </summary>
        Public Overridable Property SupplyOrderId() As Long
            Get
                Return _supplyOrderId
            End Get
            Set(ByVal value As Long)
                If CObj(_supplyOrderId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _supplyOrderId.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_supplyOrderId) Is Nothing) Then
                    _supplyOrderId = value
                    _Items = Nothing
                    OnPropertyChanged("SupplyOrderId")
                End If
            End Set
        End Property
        ''' <summary>
        ''' The name of the user who placed the supply order in the system.
        ''' </summary>
        Public Overridable Property UserName() As String
            Get
                Return _userName
            End Get
            Set(ByVal value As String)
                ' OrElse short-circuits, so _userName.Equals runs only when both strings are
                ' non-null; a Nothing field meeting a non-null value is caught by the first
                ' clause. The comparison is ordinal and case-sensitive, so "abc" to "ABC" counts
                ' as a change.
                If _userName Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing) AndAlso (Not _userName.Equals(value))) OrElse _
                    ((value Is Nothing) AndAlso Not _userName Is Nothing) Then
                    _userName = value
                    _Items = Nothing
                    OnPropertyChanged("UserName")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Database ID of the user who placed the order.
        ''' </summary>
        Public Overridable Property UserId() As Long
            Get
                Return _userId
            End Get
            Set(ByVal value As Long)
                If CObj(_userId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _userId.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_userId) Is Nothing) Then
                    _userId = value
                    _Items = Nothing
                    OnPropertyChanged("UserId")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Database ID of the vendor the order was placed with.
        ''' </summary>
        Public Overridable Property VendorId() As Long
            Get
                Return _vendorId
            End Get
            Set(ByVal value As Long)
                ' The spelling VendorId must match the Items key, the dictionary constructor's key
                ' and the name in PropertyInformation exactly.
                If CObj(_vendorId) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _vendorId.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_vendorId) Is Nothing) Then
                    _vendorId = value
                    _Items = Nothing
                    OnPropertyChanged("VendorId")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Indicates either if a failure notification was sent by email, or by job queue, to the specified user. 
        ''' </summary>
        Public Overridable Property SendOrderFailureNotification() As Boolean
            Get
                Return _sendOrderFailureNotification
            End Get
            Set(ByVal value As Boolean)
                ' For a Boolean the test is a plain True/False comparison. False is the default,
                ' so setting False on a new instance raises nothing.
                If CObj(_sendOrderFailureNotification) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _sendOrderFailureNotification.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_sendOrderFailureNotification) Is Nothing) Then
                    _sendOrderFailureNotification = value
                    _Items = Nothing
                    OnPropertyChanged("SendOrderFailureNotification")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Indicates either if an email with the selected supply order as an xml attachment was sent to the specified user.
        ''' </summary>
        Public Overridable Property SendOrderAsEmailAttachment() As Boolean
            Get
                Return _sendOrderAsEmailAttachment
            End Get
            Set(ByVal value As Boolean)
                If CObj(_sendOrderAsEmailAttachment) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _sendOrderAsEmailAttachment.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_sendOrderAsEmailAttachment) Is Nothing) Then
                    _sendOrderAsEmailAttachment = value
                    _Items = Nothing
                    OnPropertyChanged("SendOrderAsEmailAttachment")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Failure notification message that is sent to the specified user.
        ''' </summary>
        Public Overridable Property FailureNotificationMessage() As String
            Get
                Return _failureNotificationMessage
            End Get
            Set(ByVal value As String)
                ' Assigning Nothing over an existing message raises a change through the third
                ' clause. Assigning Nothing when the field is already Nothing does not.
                If _failureNotificationMessage Is Nothing AndAlso Not value Is Nothing OrElse _
                    ((Not value Is Nothing) AndAlso (Not _failureNotificationMessage.Equals(value))) OrElse _
                    ((value Is Nothing) AndAlso Not _failureNotificationMessage Is Nothing) Then
                    _failureNotificationMessage = value
                    _Items = Nothing
                    OnPropertyChanged("FailureNotificationMessage")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Indicates whether or not a transfer order will be created to reserve inventory in addition to placing the supply order.
        ''' </summary>
        Public Overridable Property AutoReceive() As Boolean
            Get
                Return _autoReceive
            End Get
            Set(ByVal value As Boolean)
                ' As with the other flags, only a switch between True and False clears the map and
                ' raises "AutoReceive".
                If CObj(_autoReceive) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                    ((Not CObj(value) Is Nothing) AndAlso (Not _autoReceive.Equals(value))) OrElse _
                    ((CObj(value) Is Nothing) AndAlso Not CObj(_autoReceive) Is Nothing) Then
                    _autoReceive = value
                    _Items = Nothing
                    OnPropertyChanged("AutoReceive")
                End If
            End Set
        End Property
#End Region


#Region "Constructors"
        ''' <summary>
        ''' Leaves the IDs at 0, the strings at Nothing and the flags at False. These differ from
        ''' the Long.MinValue and String.Empty values that Empty and the dictionary constructor use.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Sets the fields directly, so no change events fire and Items builds its map from these
        ''' values on the first read.
        ''' </summary>
        Public Sub New(ByVal entityId As Long, ByVal salesOrderId As Long, ByVal supplyOrderId As Long, _
            ByVal userName As String, ByVal userId As Long, ByVal vendorId As Long, _
            ByVal sendOrderFailureNotification As Boolean, ByVal sendOrderAsEmailAttachment As Boolean, _
            ByVal failureNotificationMessage As String, ByVal autoReceive As Boolean)
            Me._entityId = entityId
            Me._salesOrderId = salesOrderId
            Me._supplyOrderId = supplyOrderId
            Me._userName = userName
            Me._userId = userId
            Me._vendorId = vendorId
            Me._sendOrderFailureNotification = sendOrderFailureNotification
            Me._sendOrderAsEmailAttachment = sendOrderAsEmailAttachment
            Me._failureNotificationMessage = failureNotificationMessage
            Me._autoReceive = autoReceive
        End Sub
        ''' <summary>
        ''' Each lookup's third argument is its fallback: Long.MinValue for IDs, String.Empty for
        ''' text and False for flags. The keys match Items, so New SupplyOrderResult(other.Items)
        ''' reproduces other's values.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._entityId = DataHelper.TryGetValueFromDictionary(dictionary, "EntityId", Long.MinValue)
            Me._salesOrderId = DataHelper.TryGetValueFromDictionary(dictionary, "SalesOrderId", Long.MinValue)
            Me._supplyOrderId = DataHelper.TryGetValueFromDictionary(dictionary, "SupplyOrderId", Long.MinValue)
            Me._userName = DataHelper.TryGetValueFromDictionary(dictionary, "UserName", String.Empty)
            Me._userId = DataHelper.TryGetValueFromDictionary(dictionary, "UserId", Long.MinValue)
            Me._vendorId = DataHelper.TryGetValueFromDictionary(dictionary, "VendorId", Long.MinValue)
            Me._sendOrderFailureNotification = DataHelper.TryGetValueFromDictionary(dictionary, "SendOrderFailureNotification", False)
            Me._sendOrderAsEmailAttachment = DataHelper.TryGetValueFromDictionary(dictionary, "SendOrderAsEmailAttachment", False)
            Me._failureNotificationMessage = DataHelper.TryGetValueFromDictionary(dictionary, "FailureNotificationMessage", String.Empty)
            Me._autoReceive = DataHelper.TryGetValueFromDictionary(dictionary, "AutoReceive", False)
        End Sub
#End Region


#Region "Methods"
        ''' <summary>
        ''' XmlIgnore keeps this derived map out of XML serialization; it is recomputed from the
        ''' fields when needed.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
            Get
                ' Example: after UserId = 12, the setter cleared the map, so this read rebuilds it
                ' with "UserId" → 12. Later reads return the same dictionary until another setter
                ' changes a value. Edits to the returned dictionary do not reach the fields.
                If _Items Is Nothing Then
                    _Items = New Generic.Dictionary(Of String, Object)
                    _Items.Add("EntityId", _entityId)
                    _Items.Add("SalesOrderId", _salesOrderId)
                    _Items.Add("SupplyOrderId", _supplyOrderId)
                    _Items.Add("UserName", _userName)
                    _Items.Add("UserId", _userId)
                    _Items.Add("VendorId", _vendorId)
                    _Items.Add("SendOrderFailureNotification", _sendOrderFailureNotification)
                    _Items.Add("SendOrderAsEmailAttachment", _sendOrderAsEmailAttachment)
                    _Items.Add("FailureNotificationMessage", _failureNotificationMessage)
                    _Items.Add("AutoReceive", _autoReceive)
                End If
                Return _Items
            End Get
        End Property
        ''' <summary>
        ''' Built once and then returned on every call, so each caller shares one object. Its IDs
        ''' are Long.MinValue, its text is String.Empty and its flags are False.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As SupplyOrderResult
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New SupplyOrderResult()
                    ' The False assignments raise no events because False is already the flags'
                    ' default. The ID and text setters do raise events, on this instance before it
                    ' is stored in _empty.
                    With emptyInstance
                        .EntityId = Long.MinValue
                        .SalesOrderId = Long.MinValue
                        .SupplyOrderId = Long.MinValue
                        .UserName = String.Empty
                        .UserId = Long.MinValue
                        .VendorId = Long.MinValue
                        .SendOrderFailureNotification = False
                        .SendOrderAsEmailAttachment = False
                        .FailureNotificationMessage = String.Empty
                        .AutoReceive = False
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' Returns a new collection on each call, holding the properties in declaration order by
        ''' exact name. A misspelled name makes GetProperty return Nothing, and that Nothing would
        ''' be added to the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim results As New PropertyInfoCollection()
            Dim t As Type = GetType(SupplyOrderResult)
            results.Add(t.GetProperty("EntityId"))
            results.Add(t.GetProperty("SalesOrderId"))
            results.Add(t.GetProperty("SupplyOrderId"))
            results.Add(t.GetProperty("UserName"))
            results.Add(t.GetProperty("UserId"))
            results.Add(t.GetProperty("VendorId"))
            results.Add(t.GetProperty("SendOrderFailureNotification"))
            results.Add(t.GetProperty("SendOrderAsEmailAttachment"))
            results.Add(t.GetProperty("FailureNotificationMessage"))
            results.Add(t.GetProperty("AutoReceive"))
            Return results
        End Function
        ''' <summary>
        ''' Delegates to PropertyInformation, so both return the same properties in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
