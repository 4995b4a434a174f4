' Pairs an ActionItemInstance with a tracking status of not placed, placed or not required. The
' entity, order class, vendor and cutoff-minute properties read straight through the held instance
' and its ActionItem instead of storing copies, so they need OrderItemInstance to be set first.
' Both setters drop the cached Items snapshot, which is then rebuilt lazily with only the two
' stored values.
Imports RENVATEC.Utilities
<Serializable()> _
Public Class ScheduledOrderTracker
    Inherits MxBusinessObject

    ''' <summary>
    ''' The tracked order item; the four read-only ID properties below dereference it on every read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderItemInstance As ActionItemInstance
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As ScheduledOrderTrackingStatus

#Region "Properties"
    ''' <summary>
    ''' Reads through OrderItemInstance, so it fails if no instance has been assigned, which is the
    ''' case for Empty and for a parameterless construction.
    ''' </summary>
    Public ReadOnly Property EntityID() As Long
        Get
            Return OrderItemInstance.EntityID
        End Get
    End Property
    ''' <summary>
    ''' Goes one level deeper, through OrderItemInstance.ActionItem, so both objects must be
    ''' present.
    ''' </summary>
    Public ReadOnly Property OrderClassID() As Integer
        Get
            Return OrderItemInstance.ActionItem.OrderClassID
        End Get
    End Property
    Public ReadOnly Property VendorID() As Long
        Get
            Return OrderItemInstance.ActionItem.VendorID
        End Get
    End Property
    Public ReadOnly Property OrderCutoffMinutes() As Short
        Get
            Return OrderItemInstance.ActionItem.OrderCutoffMinutes
        End Get
    End Property
    ''' <summary>
    ''' Unlike ScheduledOrderImport, this setter always clears the cache and raises no change
    ''' notification, even when the same instance is assigned again.
    ''' </summary>
    Public Overridable Property OrderItemInstance() As ActionItemInstance
        Get
            Return _orderItemInstance
        End Get
        Set(ByVal value As ActionItemInstance)
            _orderItemInstance = value
            _items = Nothing
        End Set
    End Property
    Public Overridable Property Status() As ScheduledOrderTrackingStatus
        Get
            Return _status
        End Get
        Set(ByVal value As ScheduledOrderTrackingStatus)
            _status = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region " Constructors "

    ''' <summary>
    ''' NotPlaced is the first member and so the default value; the parameterless constructor
    ''' therefore starts with NotPlaced as well.
    ''' </summary>
    Public Enum ScheduledOrderTrackingStatus
        NotPlaced
        Placed
        NotRequired
    End Enum
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal orderItemInstance As ActionItemInstance, ByVal status As ScheduledOrderTrackingStatus)
        MyBase.New()
        _orderItemInstance = orderItemInstance
        _status = status
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Reads the keys "OrderItemInstance" and "Status", falling back to Nothing and NotPlaced
        ' when they are absent.
        _orderItemInstance = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of ActionItemInstance)(dictionary, "OrderItemInstance", Nothing)
        _status = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of ScheduledOrderTrackingStatus)(dictionary, "Status", ScheduledOrderTrackingStatus.NotPlaced)
    End Sub
#End Region

#Region " Overrides "

#Region "Overridables"

#Region "Items Property Values"

    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Dictionary of property Keys and Values
    ''' </summary>
    ''' <value></value>
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Holds only the two stored fields; the derived ID properties are not included because
            ' they come from OrderItemInstance.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("OrderItemInstance", _orderItemInstance)
                _items.Add("Status", _status)
            End If
            Return _items
        End Get
    End Property
#End Region

#End Region

#End Region

#Region " Properties "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ScheduledOrderTracker
    ''' <summary>
    ''' Returns a an instance of the ScheduledOrderTracker initialized with notional or default values
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Shared ReadOnly Property [Empty]() As ScheduledOrderTracker
        Get
            ' Shared lazily created instance; its OrderItemInstance is Nothing, so the derived ID
            ' properties cannot be read on it.
            If _empty Is Nothing Then
                Dim emptyInstance As New ScheduledOrderTracker
                With emptyInstance
                    ' Initialize the factory or empty singleton with notional values if necessary 
                    .OrderItemInstance = Nothing
                    .Status = ScheduledOrderTrackingStatus.NotPlaced

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " Property Definitions "

    ''' <summary>
    ''' Retrieve this object's list of property metadata for an instance of this class.
    ''' </summary>
    ''' <returns>PropertyInfoCollection of PropertyInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' Only the two stored properties are listed, matching the keys in Items and in the
        ' dictionary constructor.
        Dim properties As New PropertyInfoCollection
        Dim objectType As Type = GetType(ScheduledOrderTracker)
        properties.Add(objectType.GetProperty("OrderItemInstance"))
        properties.Add(objectType.GetProperty("Status"))
        Return properties

    End Function
    ''' <summary>
    ''' Retrieve this object's list of database field metadata for an instance of this class.
    ''' </summary>
    ''' <returns>PropertyInfoCollection of PropertyInfo objects</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns the same list as PropertyInformation.
        Return PropertyInformation()
    End Function
#End Region
End Class
