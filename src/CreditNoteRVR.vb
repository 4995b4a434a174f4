Imports System.Xml.Serialization
Imports System.ComponentModel

''' <summary>
''' CreditNoteRVR - Entity that covers CreditNoteRVR data returned from sps sup_CreditNoteRVR_. 
''' </summary>
<Serializable()> _
Public Class CreditNoteRVR
    Inherits Common.Domain.EntityBase
#Region "Fields"
#Region "Fields from sup_CreditNoteRVR_sel"
    ''' <summary>
    ''' Each field backs the property of the same name. The setters compare the value, store it,
    ''' raise PropertyChanged and clear the Items cache. The constructors write these fields
    ''' directly and skip all of that. The fields are hidden from the debugger so that only the
    ''' properties show.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shipmentNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sellUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTransaction_num As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceNum As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shippedQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiveQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _returnedQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _creditedQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _invoiceQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sellUnitPrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _unitPrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _costAmt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entryDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiveDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _creditDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overReceive As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _short As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _damaged As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lowQuality As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overShelf As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reason As String
#End Region
#End Region
#Region "Properties"
    ''' <summary>
    ''' A property for StoreNumber.
    ''' </summary>
    ''' <value>
    ''' Stores the StoreNumber.
    ''' </value>
    ''' <remarks>
    ''' Maps to the StoreNumber field - varchar(4)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_StoreNumber </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so this test reads as (old is set AndAlso old
            ' differs) OrElse (old is Nothing AndAlso new is set). Going from "A" to Nothing
            ' counts as a change, but Nothing to Nothing does not. String.Equals is ordinal and
            ' case-sensitive, so "ab" to "AB" raises the event.
            If Not _storeNumber Is Nothing AndAlso Not _storeNumber.Equals(value) OrElse (_storeNumber Is Nothing AndAlso Not value Is Nothing) Then
                _storeNumber = value
                ' The field is written before the event, so handlers that read the property see
                ' the new value.
                ' Dropping the cached snapshot makes the next read of Items rebuild it from the
                ' current fields. Every setter does this.
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for OrderNumber.
    ''' </summary>
    ''' <value>
    ''' Stores the OrderNumber.
    ''' </value>
    ''' <remarks>
    ''' Maps to the OrderNumber field - varchar(8)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_OrderNumber </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property OrderNumber() As String
        Get
            Return _orderNumber
        End Get
        Set(ByVal value As String)
            If Not _orderNumber Is Nothing AndAlso Not _orderNumber.Equals(value) OrElse (_orderNumber Is Nothing AndAlso Not value Is Nothing) Then
                _orderNumber = value
                _items = Nothing
                OnPropertyChanged("OrderNumber")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for ShipmentNumber.
    ''' </summary>
    ''' <value>
    ''' Stores the ShipmentNumber.
    ''' </value>
    ''' <remarks>
    ''' Maps to the ShipmentNumber field - varchar(9)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_ShipmentNumber </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property ShipmentNumber() As String
        Get
            Return _shipmentNumber
        End Get
        Set(ByVal value As String)
            If Not _shipmentNumber Is Nothing AndAlso Not _shipmentNumber.Equals(value) OrElse (_shipmentNumber Is Nothing AndAlso Not value Is Nothing) Then
                _shipmentNumber = value
                _items = Nothing
                OnPropertyChanged("ShipmentNumber")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for ItemCode.
    ''' </summary>
    ''' <value>
    ''' Stores the ItemCode.
    ''' </value>
    ''' <remarks>
    ''' Maps to the ItemCode field - varchar(9)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_ItemCode </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If Not _itemCode Is Nothing AndAlso Not _itemCode.Equals(value) OrElse (_itemCode Is Nothing AndAlso Not value Is Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for Description.
    ''' </summary>
    ''' <value>
    ''' Stores the Description.
    ''' </value>
    ''' <remarks>
    ''' Maps to the Description field - varchar(60)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_Description </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If Not _description Is Nothing AndAlso Not _description.Equals(value) OrElse (_description Is Nothing AndAlso Not value Is Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for SellUnit.
    ''' </summary>
    ''' <value>
    ''' Stores the SellUnit.
    ''' </value>
    ''' <remarks>
    ''' Maps to the SellUnit field - varchar(3)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_SellUnit </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property SellUnit() As String
        Get
            Return _sellUnit
        End Get
        Set(ByVal value As String)
            If Not _sellUnit Is Nothing AndAlso Not _sellUnit.Equals(value) OrElse (_sellUnit Is Nothing AndAlso Not value Is Nothing) Then
                _sellUnit = value
                _items = Nothing
                OnPropertyChanged("SellUnit")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for iTransaction_num.
    ''' </summary>
    ''' <value>
    ''' Stores the iTransaction_num.
    ''' </value>
    ''' <remarks>
    ''' Maps to the iTransaction_num field
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_iTransaction_num </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property iTransaction_num() As Long
        Get
            Return _iTransaction_num
        End Get
        Set(ByVal value As Long)
            ' For a value type, "= Nothing" compares with the type's default, which is 0 here. The
            ' event fires when the old value is nonzero and differs, or when it is 0 and the new
            ' one is not. Setting 0 over 0 does nothing, while setting Long.MinValue on a new
            ' instance stores it and raises the event.
            If Not _iTransaction_num = Nothing AndAlso Not _iTransaction_num.Equals(value) OrElse (_iTransaction_num = Nothing AndAlso Not value = Nothing) Then
                _iTransaction_num = value
                _items = Nothing
                OnPropertyChanged("iTransaction_num")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for InvoiceNum.
    ''' </summary>
    ''' <value>
    ''' Stores the InvoiceNum.
    ''' </value>
    ''' <remarks>
    ''' Maps to the InvoiceNum field - varchar(20)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_InvoiceNum </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property InvoiceNum() As String
        Get
            Return _invoiceNum
        End Get
        Set(ByVal value As String)
            If Not _invoiceNum Is Nothing AndAlso Not _invoiceNum.Equals(value) OrElse (_invoiceNum Is Nothing AndAlso Not value Is Nothing) Then
                _invoiceNum = value
                _items = Nothing
                OnPropertyChanged("InvoiceNum")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for VendorCode.
    ''' </summary>
    ''' <value>
    ''' Stores the VendorCode.
    ''' </value>
    ''' <remarks>
    ''' Maps to the VendorCode field - varchar(6)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_VendorCode </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal value As String)
            If Not _vendorCode Is Nothing AndAlso Not _vendorCode.Equals(value) OrElse (_vendorCode Is Nothing AndAlso Not value Is Nothing) Then
                _vendorCode = value
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for VendorName.
    ''' </summary>
    ''' <value>
    ''' Stores the VendorName.
    ''' </value>
    ''' <remarks>
    ''' Maps to the VendorName field - varchar(30)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_VendorName </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal value As String)
            If Not _vendorName Is Nothing AndAlso Not _vendorName.Equals(value) OrElse (_vendorName Is Nothing AndAlso Not value Is Nothing) Then
                _vendorName = value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for OrderQty.
    ''' </summary>
    ''' <value>
    ''' Stores the OrderQty.
    ''' </value>
    ''' <remarks>
    ''' Maps to the OrderQty field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_OrderQty </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property OrderQty() As Double
        Get
            Return _orderQty
        End Get
        Set(ByVal value As Double)
            ' This is the same test for Double, with Nothing meaning 0.0. Double.Equals treats NaN
            ' as equal to NaN, so storing NaN over NaN raises nothing.
            If Not _orderQty = Nothing AndAlso Not _orderQty.Equals(value) OrElse (_orderQty = Nothing AndAlso Not value = Nothing) Then
                _orderQty = value
                _items = Nothing
                OnPropertyChanged("OrderQty")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for ShippedQty.
    ''' </summary>
    ''' <value>
    ''' Stores the ShippedQty.
    ''' </value>
    ''' <remarks>
    ''' Maps to the ShippedQty field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_ShippedQty </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property ShippedQty() As Double
        Get
            Return _shippedQty
        End Get
        Set(ByVal value As Double)
            If Not _shippedQty = Nothing AndAlso Not _shippedQty.Equals(value) OrElse (_shippedQty = Nothing AndAlso Not value = Nothing) Then
                _shippedQty = value
                _items = Nothing
                OnPropertyChanged("ShippedQty")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for ReceiveQty.
    ''' </summary>
    ''' <value>
    ''' Stores the ReceiveQty.
    ''' </value>
    ''' <remarks>
    ''' Maps to the ReceiveQty field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_ReceiveQty </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property ReceiveQty() As Double
        Get
            Return _receiveQty
        End Get
        Set(ByVal value As Double)
            If Not _receiveQty = Nothing AndAlso Not _receiveQty.Equals(value) OrElse (_receiveQty = Nothing AndAlso Not value = Nothing) Then
                _receiveQty = value
                _items = Nothing
                OnPropertyChanged("ReceiveQty")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for ReturnedQty.
    ''' </summary>
    ''' <value>
    ''' Stores the ReturnedQty.
    ''' </value>
    ''' <remarks>
    ''' Maps to the ReturnedQty field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_ReturnedQty </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property ReturnedQty() As Double
        Get
            Return _returnedQty
        End Get
        Set(ByVal value As Double)
            If Not _returnedQty = Nothing AndAlso Not _returnedQty.Equals(value) OrElse (_returnedQty = Nothing AndAlso Not value = Nothing) Then
                _returnedQty = value
                _items = Nothing
                OnPropertyChanged("ReturnedQty")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for CreditedQty.
    ''' </summary>
    ''' <value>
    ''' Stores the CreditedQty.
    ''' </value>
    ''' <remarks>
    ''' Maps to the CreditedQty field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_CreditedQty </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property CreditedQty() As Double
        Get
            Return _creditedQty
        End Get
        Set(ByVal value As Double)
            If Not _creditedQty = Nothing AndAlso Not _creditedQty.Equals(value) OrElse (_creditedQty = Nothing AndAlso Not value = Nothing) Then
                _creditedQty = value
                _items = Nothing
                OnPropertyChanged("CreditedQty")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for InvoiceQty.
    ''' </summary>
    ''' <value>
    ''' Stores the InvoiceQty.
    ''' </value>
    ''' <remarks>
    ''' Maps to the InvoiceQty field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_InvoiceQty </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property InvoiceQty() As Double
        Get
            Return _invoiceQty
        End Get
        Set(ByVal value As Double)
            If Not _invoiceQty = Nothing AndAlso Not _invoiceQty.Equals(value) OrElse (_invoiceQty = Nothing AndAlso Not value = Nothing) Then
                _invoiceQty = value
                _items = Nothing
                OnPropertyChanged("InvoiceQty")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for SellUnitPrice.
    ''' </summary>
    ''' <value>
    ''' Stores the SellUnitPrice.
    ''' </value>
    ''' <remarks>
    ''' Maps to the SellUnitPrice field - decimal
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_SellUnitPrice </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property SellUnitPrice() As Decimal
        Get
            Return _sellUnitPrice
        End Get
        Set(ByVal value As Decimal)
            ' For Decimal, Nothing means 0D, and Equals compares the value and ignores the scale.
            ' Going from 1.0D to 1.00D is no change and raises nothing.
            If Not _sellUnitPrice = Nothing AndAlso Not _sellUnitPrice.Equals(value) OrElse (_sellUnitPrice = Nothing AndAlso Not value = Nothing) Then
                _sellUnitPrice = value
                _items = Nothing
                OnPropertyChanged("SellUnitPrice")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for UnitPrice.
    ''' </summary>
    ''' <value>
    ''' Stores the UnitPrice.
    ''' </value>
    ''' <remarks>
    ''' Maps to the UnitPrice field - decimal
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_UnitPrice </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property UnitPrice() As Decimal
        Get
            Return _unitPrice
        End Get
        Set(ByVal value As Decimal)
            If Not _unitPrice = Nothing AndAlso Not _unitPrice.Equals(value) OrElse (_unitPrice = Nothing AndAlso Not value = Nothing) Then
                _unitPrice = value
                _items = Nothing
                OnPropertyChanged("UnitPrice")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for CostAmt.
    ''' </summary>
    ''' <value>
    ''' Stores the CostAmt.
    ''' </value>
    ''' <remarks>
    ''' Maps to the CostAmt field - decimal
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_CostAmt </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property CostAmt() As Decimal
        Get
            Return _costAmt
        End Get
        Set(ByVal value As Decimal)
            If Not _costAmt = Nothing AndAlso Not _costAmt.Equals(value) OrElse (_costAmt = Nothing AndAlso Not value = Nothing) Then
                _costAmt = value
                _items = Nothing
                OnPropertyChanged("CostAmt")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for EntryDate.
    ''' </summary>
    ''' <value>
    ''' Stores the EntryDate.
    ''' </value>
    ''' <remarks>
    ''' Maps to the EntryDate field - datetime
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_EntryDate </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property EntryDate() As Date
        Get
            Return _entryDate
        End Get
        Set(ByVal value As Date)
            ' For Date, Nothing is Date.MinValue. A field holding Date.MinValue only changes when
            ' another date is set. Assigning Date.MinValue to a fresh instance leaves it as it is
            ' and raises no event.
            If Not _entryDate = Nothing AndAlso Not _entryDate.Equals(value) OrElse (_entryDate = Nothing AndAlso Not value = Nothing) Then
                _entryDate = value
                _items = Nothing
                OnPropertyChanged("EntryDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for ApplyDate.
    ''' </summary>
    ''' <value>
    ''' Stores the ApplyDate.
    ''' </value>
    ''' <remarks>
    ''' Maps to the ApplyDate field - datetime
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_ApplyDate </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property ApplyDate() As Date
        Get
            Return _applyDate
        End Get
        Set(ByVal value As Date)
            If Not _applyDate = Nothing AndAlso Not _applyDate.Equals(value) OrElse (_applyDate = Nothing AndAlso Not value = Nothing) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for ReceiveDate.
    ''' </summary>
    ''' <value>
    ''' Stores the ReceiveDate.
    ''' </value>
    ''' <remarks>
    ''' Maps to the ReceiveDate field - datetime
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_ReceiveDate </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property ReceiveDate() As Date
        Get
            Return _receiveDate
        End Get
        Set(ByVal value As Date)
            If Not _receiveDate = Nothing AndAlso Not _receiveDate.Equals(value) OrElse (_receiveDate = Nothing AndAlso Not value = Nothing) Then
                _receiveDate = value
                _items = Nothing
                OnPropertyChanged("ReceiveDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for CreditDate.
    ''' </summary>
    ''' <value>
    ''' Stores the CreditDate.
    ''' </value>
    ''' <remarks>
    ''' Maps to the CreditDate field - datetime
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_CreditDate </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property CreditDate() As Date
        Get
            Return _creditDate
        End Get
        Set(ByVal value As Date)
            If Not _creditDate = Nothing AndAlso Not _creditDate.Equals(value) OrElse (_creditDate = Nothing AndAlso Not value = Nothing) Then
                _creditDate = value
                _items = Nothing
                OnPropertyChanged("CreditDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for OverReceive.
    ''' </summary>
    ''' <value>
    ''' Stores the OverReceive.
    ''' </value>
    ''' <remarks>
    ''' Maps to the OverReceive field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_OverReceive </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property OverReceive() As Double
        Get
            Return _overReceive
        End Get
        Set(ByVal value As Double)
            If Not _overReceive = Nothing AndAlso Not _overReceive.Equals(value) OrElse (_overReceive = Nothing AndAlso Not value = Nothing) Then
                _overReceive = value
                _items = Nothing
                OnPropertyChanged("OverReceive")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for Short.
    ''' </summary>
    ''' <value>
    ''' Stores the Short.
    ''' </value>
    ''' <remarks>
    ''' Maps to the Short field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_Short </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property [Short]() As Double
        Get
            Return _short
        End Get
        Set(ByVal value As Double)
            If Not _short = Nothing AndAlso Not _short.Equals(value) OrElse (_short = Nothing AndAlso Not value = Nothing) Then
                _short = value
                ' The brackets on [Short] only escape the keyword. The property is named Short at
                ' runtime, which matches this string.
                _items = Nothing
                OnPropertyChanged("Short")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for Damaged.
    ''' </summary>
    ''' <value>
    ''' Stores the Damaged.
    ''' </value>
    ''' <remarks>
    ''' Maps to the Damaged field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_Damaged </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property Damaged() As Double
        Get
            Return _damaged
        End Get
        Set(ByVal value As Double)
            If Not _damaged = Nothing AndAlso Not _damaged.Equals(value) OrElse (_damaged = Nothing AndAlso Not value = Nothing) Then
                _damaged = value
                _items = Nothing
                OnPropertyChanged("Damaged")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for LowQuality.
    ''' </summary>
    ''' <value>
    ''' Stores the LowQuality.
    ''' </value>
    ''' <remarks>
    ''' Maps to the LowQuality field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_LowQuality </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property LowQuality() As Double
        Get
            Return _lowQuality
        End Get
        Set(ByVal value As Double)
            If Not _lowQuality = Nothing AndAlso Not _lowQuality.Equals(value) OrElse (_lowQuality = Nothing AndAlso Not value = Nothing) Then
                _lowQuality = value
                _items = Nothing
                OnPropertyChanged("LowQuality")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for OverShelf.
    ''' </summary>
    ''' <value>
    ''' Stores the OverShelf.
    ''' </value>
    ''' <remarks>
    ''' Maps to the OverShelf field - float
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_OverShelf </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property OverShelf() As Double
        Get
            Return _overShelf
        End Get
        Set(ByVal value As Double)
            If Not _overShelf = Nothing AndAlso Not _overShelf.Equals(value) OrElse (_overShelf = Nothing AndAlso Not value = Nothing) Then
                _overShelf = value
                _items = Nothing
                OnPropertyChanged("OverShelf")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A property for Reason.
    ''' </summary>
    ''' <value>
    ''' Stores the Reason.
    ''' </value>
    ''' <remarks>
    ''' Maps to the Reason field - varchar(60)
    ''' <list type="bullet">
    ''' <item>
    ''' <term>Parameters</term>
    ''' </item>
    ''' <item>
    ''' <description>@p_Reason </description>
    ''' </item>
    ''' </list>
    ''' </remarks>
    Public Overridable Property Reason() As String
        Get
            Return _reason
        End Get
        Set(ByVal value As String)
            If Not _reason Is Nothing AndAlso Not _reason.Equals(value) OrElse (_reason Is Nothing AndAlso Not value Is Nothing) Then
                _reason = value
                _items = Nothing
                OnPropertyChanged("Reason")
            End If
        End Set
    End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' The __New constructor.
    ''' </summary>
    ''' <remarks>
    ''' The object needs to be populated with values because it doesn't have any internal values. 
    ''' When the __New() constructor is used, the data needs to be set afterwards for the object.
    ''' </remarks>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The __New constructor with parameters.
    ''' </summary>
    ''' <param name="storeNumber"></param>
    ''' <param name="orderNumber"></param>
    ''' <param name="shipmentNumber"></param>
    ''' <param name="itemCode"></param>
    ''' <param name="description"></param>
    ''' <param name="sellUnit"></param>
    ''' <param name="iTransaction_num"></param>
    ''' <param name="invoiceNum"></param>
    ''' <param name="vendorCode"></param>
    ''' <param name="vendorName"></param>
    ''' <param name="orderQty"></param>
    ''' <param name="shippedQty"></param>
    ''' <param name="receiveQty"></param>
    ''' <param name="returnedQty"></param>
    ''' <param name="creditedQty"></param>
    ''' <param name="invoiceQty"></param>
    ''' <param name="sellUnitPrice"></param>
    ''' <param name="unitPrice"></param>
    ''' <param name="costAmt"></param>
    ''' <param name="entryDate"></param>
    ''' <param name="applyDate"></param>
    ''' <param name="receiveDate"></param>
    ''' <param name="creditDate"></param>
    ''' <param name="overReceive"></param>
    ''' <param name="short"></param>
    ''' <param name="damaged"></param>
    ''' <param name="lowQuality"></param>
    ''' <param name="overShelf"></param>
    ''' <param name="reason"></param>
    ''' <remarks>
    ''' This constuctor populates the entity with data passed in.
    ''' </remarks>
    Public Sub New(ByVal storeNumber As String, ByVal orderNumber As String, ByVal shipmentNumber As String, ByVal itemCode As String, ByVal description As String, ByVal sellUnit As String, ByVal iTransaction_num As Long, ByVal invoiceNum As String, ByVal vendorCode As String, ByVal vendorName As String, ByVal orderQty As Double, ByVal shippedQty As Double, ByVal receiveQty As Double, ByVal returnedQty As Double, ByVal creditedQty As Double, ByVal invoiceQty As Double, ByVal sellUnitPrice As Decimal, ByVal unitPrice As Decimal, ByVal costAmt As Decimal, ByVal entryDate As Date, ByVal applyDate As Date, ByVal receiveDate As Date, ByVal creditDate As Date, ByVal overReceive As Double, ByVal [short] As Double, ByVal damaged As Double, ByVal lowQuality As Double, ByVal overShelf As Double, ByVal reason As String)
        ' These fields are written directly and bypass the setters. No comparison is made, no
        ' PropertyChanged is raised, and Nothing strings are kept as given.
        Me._storeNumber = storeNumber
        Me._orderNumber = orderNumber
        Me._shipmentNumber = shipmentNumber
        Me._itemCode = itemCode
        Me._description = description
        Me._sellUnit = sellUnit
        Me._iTransaction_num = iTransaction_num
        Me._invoiceNum = invoiceNum
        Me._vendorCode = vendorCode
        Me._vendorName = vendorName
        Me._orderQty = orderQty
        Me._shippedQty = shippedQty
        Me._receiveQty = receiveQty
        Me._returnedQty = returnedQty
        Me._creditedQty = creditedQty
        Me._invoiceQty = invoiceQty
        Me._sellUnitPrice = sellUnitPrice
        Me._unitPrice = unitPrice
        Me._costAmt = costAmt
        Me._entryDate = entryDate
        Me._applyDate = applyDate
        Me._receiveDate = receiveDate
        Me._creditDate = creditDate
        Me._overReceive = overReceive
        Me._short = [short]
        Me._damaged = damaged
        Me._lowQuality = lowQuality
        Me._overShelf = overShelf
        Me._reason = reason
    End Sub
    ''' <summary>
    ''' The __New constructor with a datarow.
    ''' </summary>
    ''' <remarks>
    ''' This constuctor populates the entity with data from the row passed in.
    ''' </remarks>
    Public Sub New(ByVal row As DataRow)
        ' When the helper has no value, strings fall back to Nothing and numbers and dates to
        ' their MinValue. Using MinValue instead of 0 keeps a real zero quantity or price apart
        ' from a fallback. The cast gives the fallback the type String, so the call resolves for
        ' String rather than for an untyped Nothing.
        Me._storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "StoreNumber", CType(Nothing, String))
        Me._orderNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "OrderNumber", CType(Nothing, String))
        Me._shipmentNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ShipmentNumber", CType(Nothing, String))
        Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ItemCode", CType(Nothing, String))
        Me._description = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Description", CType(Nothing, String))
        Me._sellUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "SellUnit", CType(Nothing, String))
        ' If the helper supplies nothing, the field holds Long.MinValue, that is
        ' -9223372036854775808, not 0.
        Me._iTransaction_num = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "iTransaction_num", Long.MinValue)
        Me._invoiceNum = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "InvoiceNum", CType(Nothing, String))
        Me._vendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "VendorCode", CType(Nothing, String))
        Me._vendorName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "VendorName", CType(Nothing, String))
        Me._orderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "OrderQty", Double.MinValue)
        Me._shippedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ShippedQty", Double.MinValue)
        Me._receiveQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ReceiveQty", Double.MinValue)
        Me._returnedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ReturnedQty", Double.MinValue)
        Me._creditedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CreditedQty", Double.MinValue)
        Me._invoiceQty = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "InvoiceQty", Double.MinValue)
        Me._sellUnitPrice = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "SellUnitPrice", Decimal.MinValue)
        Me._unitPrice = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "UnitPrice", Decimal.MinValue)
        Me._costAmt = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CostAmt", Decimal.MinValue)
        ' Date.MinValue is also the default of an unset Date, so a fallback date looks the same as
        ' a Date field that was never set.
        Me._entryDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "EntryDate", Date.MinValue)
        Me._applyDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ApplyDate", Date.MinValue)
        Me._receiveDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ReceiveDate", Date.MinValue)
        Me._creditDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CreditDate", Date.MinValue)
        Me._overReceive = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "OverReceive", Double.MinValue)
        Me._short = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Short", Double.MinValue)
        Me._damaged = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Damaged", Double.MinValue)
        Me._lowQuality = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "LowQuality", Double.MinValue)
        Me._overShelf = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "OverShelf", Double.MinValue)
        Me._reason = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Reason", CType(Nothing, String))
    End Sub
    ''' <summary>
    ''' The __New constructor with a datareader.
    ''' </summary>
    ''' <remarks>
    ''' This constuctor populates the entity with data from a datareader that is passed in.
    ''' </remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' This overload passes True, so it always closes the reader after one row. To load several
        ' rows from one reader, use the overload with closeAfterRead False.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' The __New constructor given a datareader and the ability to close it after a single read.
    ''' </summary>
    ''' <remarks>
    ''' This constuctor populates the entity with data from a datareader that is passed in. 
    ''' Ability for the use to close after the read.
    ''' </remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' This reads whatever row the reader is on. Nothing here calls Read, so the caller must
        ' advance the reader first. Column names and fallbacks are the same as in the DataRow
        ' constructor.
        Me._storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "StoreNumber", CType(Nothing, String))
        Me._orderNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderNumber", CType(Nothing, String))
        Me._shipmentNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ShipmentNumber", CType(Nothing, String))
        Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        Me._description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        Me._sellUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "SellUnit", CType(Nothing, String))
        Me._iTransaction_num = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "iTransaction_num", Long.MinValue)
        Me._invoiceNum = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "InvoiceNum", CType(Nothing, String))
        Me._vendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorCode", CType(Nothing, String))
        Me._vendorName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "VendorName", CType(Nothing, String))
        Me._orderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OrderQty", Double.MinValue)
        Me._shippedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ShippedQty", Double.MinValue)
        Me._receiveQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ReceiveQty", Double.MinValue)
        Me._returnedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ReturnedQty", Double.MinValue)
        Me._creditedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CreditedQty", Double.MinValue)
        Me._invoiceQty = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "InvoiceQty", Double.MinValue)
        Me._sellUnitPrice = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "SellUnitPrice", Decimal.MinValue)
        Me._unitPrice = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "UnitPrice", Decimal.MinValue)
        Me._costAmt = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CostAmt", Decimal.MinValue)
        Me._entryDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EntryDate", Date.MinValue)
        Me._applyDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ApplyDate", Date.MinValue)
        Me._receiveDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ReceiveDate", Date.MinValue)
        Me._creditDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CreditDate", Date.MinValue)
        Me._overReceive = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OverReceive", Double.MinValue)
        Me._short = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Short", Double.MinValue)
        Me._damaged = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Damaged", Double.MinValue)
        Me._lowQuality = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "LowQuality", Double.MinValue)
        Me._overShelf = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OverShelf", Double.MinValue)
        Me._reason = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Reason", CType(Nothing, String))
        ' Close runs only after every field has been read. If a read throws, the reader is left
        ' open and closing it falls to the caller.
        If closeAfterRead = True Then reader.Close()
    End Sub

    ''' <summary>
    ''' The __New constructor given a dictionary.
    ''' </summary>
    ''' <remarks>
    ''' This constuctor populates the entity with data from a dictionary that is passed in.
    ''' </remarks>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Here missing strings fall back to String.Empty, not Nothing as in the row and reader
        ' constructors. Code that tests a string for Nothing therefore depends on which source
        ' built the instance. Numbers and dates use the same MinValue fallbacks as the other
        ' constructors.
        Me._storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
        Me._orderNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderNumber", String.Empty)
        Me._shipmentNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ShipmentNumber", String.Empty)
        Me._itemCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        Me._description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        Me._sellUnit = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SellUnit", String.Empty)
        Me._iTransaction_num = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "iTransaction_num", Long.MinValue)
        Me._invoiceNum = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "InvoiceNum", String.Empty)
        Me._vendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorCode", String.Empty)
        Me._vendorName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorName", String.Empty)
        Me._orderQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderQty", Double.MinValue)
        Me._shippedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ShippedQty", Double.MinValue)
        Me._receiveQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveQty", Double.MinValue)
        Me._returnedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReturnedQty", Double.MinValue)
        Me._creditedQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CreditedQty", Double.MinValue)
        Me._invoiceQty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "InvoiceQty", Double.MinValue)
        Me._sellUnitPrice = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SellUnitPrice", Decimal.MinValue)
        Me._unitPrice = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "UnitPrice", Decimal.MinValue)
        Me._costAmt = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CostAmt", Decimal.MinValue)
        Me._entryDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntryDate", Date.MinValue)
        Me._applyDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ApplyDate", Date.MinValue)
        Me._receiveDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveDate", Date.MinValue)
        Me._creditDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CreditDate", Date.MinValue)
        Me._overReceive = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OverReceive", Double.MinValue)
        Me._short = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Short", Double.MinValue)
        Me._damaged = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Damaged", Double.MinValue)
        Me._lowQuality = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LowQuality", Double.MinValue)
        Me._overShelf = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OverShelf", Double.MinValue)
        Me._reason = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Reason", String.Empty)
    End Sub

#End Region

    ''' <summary>
    ''' This caches Items. It is built on first read and set back to Nothing by every setter. It is
    ''' not marked NonSerialized, so binary serialization carries a built snapshot along with the
    ''' fields. Items itself is XmlIgnore because XmlSerializer cannot serialize a Dictionary.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Override the entitybase.items. 
    ''' A dictionary of all the Fields in the Entity, by name and value.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                ' The dictionary holds the field values as they were at build time: value types
                ' are boxed and strings cannot change. Editing an entry never writes back to a
                ' field, and the edit lasts only until a setter clears the cache.
                _items = New Dictionary(Of String, Object)
                ' Keys are the property names and must stay unique, because Add throws on a
                ' duplicate key. A new field needs an entry here, in PropertyInformation and in
                ' each constructor.
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("OrderNumber", _orderNumber)
                _items.Add("ShipmentNumber", _shipmentNumber)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("SellUnit", _sellUnit)
                _items.Add("iTransaction_num", _iTransaction_num)
                _items.Add("InvoiceNum", _invoiceNum)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("VendorName", _vendorName)
                _items.Add("OrderQty", _orderQty)
                _items.Add("ShippedQty", _shippedQty)
                _items.Add("ReceiveQty", _receiveQty)
                _items.Add("ReturnedQty", _returnedQty)
                _items.Add("CreditedQty", _creditedQty)
                _items.Add("InvoiceQty", _invoiceQty)
                _items.Add("SellUnitPrice", _sellUnitPrice)
                _items.Add("UnitPrice", _unitPrice)
                _items.Add("CostAmt", _costAmt)
                _items.Add("EntryDate", _entryDate)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("ReceiveDate", _receiveDate)
                _items.Add("CreditDate", _creditDate)
                _items.Add("OverReceive", _overReceive)
                _items.Add("Short", _short)
                _items.Add("Damaged", _damaged)
                _items.Add("LowQuality", _lowQuality)
                _items.Add("OverShelf", _overShelf)
                _items.Add("Reason", _reason)
            End If
            ' Every read returns the same dictionary instance until a setter clears it, so all
            ' callers share it.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' There is one shared instance for the whole process, created on the first read of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CreditNoteRVR
    Public Overloads Shared ReadOnly Property Empty() As CreditNoteRVR
        Get
            ' Because the instance is shared, setting any property on Empty changes it for every
            ' later caller.
            If _empty Is Nothing Then
                Dim emptyInstance As New CreditNoteRVR
                With emptyInstance
                    ' The values go through the setters rather than the fields, so each one meets
                    ' the change test. Strings and numbers differ from their defaults and are
                    ' stored. The dates already equal Date.MinValue and are left as they are. The
                    ' result matches the DataRow fallbacks, except that strings are String.Empty
                    ' instead of Nothing.
                    .StoreNumber = String.Empty
                    .OrderNumber = String.Empty
                    .ShipmentNumber = String.Empty
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .SellUnit = String.Empty
                    .iTransaction_num = Long.MinValue
                    .InvoiceNum = String.Empty
                    .VendorCode = String.Empty
                    .VendorName = String.Empty
                    .OrderQty = Double.MinValue
                    .ShippedQty = Double.MinValue
                    .ReceiveQty = Double.MinValue
                    .ReturnedQty = Double.MinValue
                    .CreditedQty = Double.MinValue
                    .InvoiceQty = Double.MinValue
                    .SellUnitPrice = Decimal.MinValue
                    .UnitPrice = Decimal.MinValue
                    .CostAmt = Decimal.MinValue
                    .EntryDate = Date.MinValue
                    .ApplyDate = Date.MinValue
                    .ReceiveDate = Date.MinValue
                    .CreditDate = Date.MinValue
                    .OverReceive = Double.MinValue
                    ' After a dot, Short needs no brackets.
                    .Short = Double.MinValue
                    .Damaged = Double.MinValue
                    .LowQuality = Double.MinValue
                    .OverShelf = Double.MinValue
                    .Reason = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns a property information collection for the properties.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection

        ' Each call builds a new collection through reflection.
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(CreditNoteRVR)
            ' Properties are looked up by name string, in field order. A renamed property makes
            ' GetProperty return Nothing for its entry; the lookup itself does not throw.
            pic.Add(.GetProperty("StoreNumber"))
            pic.Add(.GetProperty("OrderNumber"))
            pic.Add(.GetProperty("ShipmentNumber"))
            pic.Add(.GetProperty("ItemCode"))
            pic.Add(.GetProperty("Description"))
            pic.Add(.GetProperty("SellUnit"))
            pic.Add(.GetProperty("iTransaction_num"))
            pic.Add(.GetProperty("InvoiceNum"))
            pic.Add(.GetProperty("VendorCode"))
            pic.Add(.GetProperty("VendorName"))
            pic.Add(.GetProperty("OrderQty"))
            pic.Add(.GetProperty("ShippedQty"))
            pic.Add(.GetProperty("ReceiveQty"))
            pic.Add(.GetProperty("ReturnedQty"))
            pic.Add(.GetProperty("CreditedQty"))
            pic.Add(.GetProperty("InvoiceQty"))
            pic.Add(.GetProperty("SellUnitPrice"))
            pic.Add(.GetProperty("UnitPrice"))
            pic.Add(.GetProperty("CostAmt"))
            pic.Add(.GetProperty("EntryDate"))
            pic.Add(.GetProperty("ApplyDate"))
            pic.Add(.GetProperty("ReceiveDate"))
            pic.Add(.GetProperty("CreditDate"))
            pic.Add(.GetProperty("OverReceive"))
            pic.Add(.GetProperty("Short"))
            pic.Add(.GetProperty("Damaged"))
            pic.Add(.GetProperty("LowQuality"))
            pic.Add(.GetProperty("OverShelf"))
            pic.Add(.GetProperty("Reason"))
        End With

        Return pic

    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' The reader constructor uses the property names as column names, so the same collection
        ' serves for readers.
        Return PropertyInformation()
    End Function

End Class
