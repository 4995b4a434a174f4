' Holds one row of a monthly supply-order report: order, vendor, receipt and on-time values, with
' each enum code field paired with a text field. Instances are filled from explicit values, from
' the current row of a data reader, from a dictionary, or by copying another instance.
' PopulateSupplyOrderInternals can then rewrite the text fields from the code fields. Every
' property setter acts only on a real change: it drops the cached Items dictionary and raises the
' inherited change notice, and Items rebuilds the cache from the fields on its next read. Rows
' sort by order date, then by vendor name, and the shared Empty instance and PropertyInformation
' give callers a blank row and the ordered property set.
Option Explicit On
Option Strict On

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection

Imports RENVATEC.Utilities

#Region "SupplyOrderMonthlyReport"

''' <summary>
''' Sorting comes from the IComparable implementation below, and change notices go through
''' OnPropertyChanged, which is inherited from EntityBase.
''' </summary>
<Serializable()>
Public Class SupplyOrderMonthlyReport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IComparable(Of SupplyOrderMonthlyReport)

    ''' <summary>
    ''' Long.MinValue is the no-value marker for this field in the reader, dictionary and Empty
    ''' paths.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityName As String
    ''' <summary>
    ''' _orderDate and _receiptDate both use MxConstants.DATETIME_NULL as their no-value marker in
    ''' the loading constructors and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderNum As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
    ''' <summary>
    ''' Each enum code field has a text twin, here _orderType. The two are stored independently and
    ''' can disagree until PopulateSupplyOrderInternals copies the enum description into the text
    ''' field.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderTypeID As SupplyOrderType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderStatusID As SupplyOrderStatus
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiptDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shipmentNum As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiptTypeID As SupplyOrderReceiptType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiptType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiptStatusID As SupplyOrderReceiptStatus
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receiptStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rVRID As SupplyOrderRVR
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rVR As String
    ''' <summary>
    ''' Integer.MinValue is the no-value marker for this count in the reader, dictionary and Empty
    ''' paths, so a real count of zero stays distinct from a missing one.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _received As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _receivedOnTime As Boolean
    ''' <summary>
    ''' Shared backing field for the lazily built Empty property. It stays Nothing until Empty is
    ''' first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SupplyOrderMonthlyReport
    ''' <summary>
    ''' Name-to-value snapshot built on demand by Items. Every setter sets it back to Nothing, so
    ''' the next read of Items reflects the change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' The values are stored as Short and start at 1, so 0 has no member here. The loaders still
    ''' default a missing OrderStatusID to CType(0, SupplyOrderStatus), which leaves an unnamed
    ''' value 0.
    ''' </summary>
    Public Enum SupplyOrderStatus As Short
        <EnumDescription("Ordered")> Ordered = 1
        <EnumDescription("Ordered and Received")> OrderedAndReceived = 2
        <EnumDescription("Received")> Received = 3
        <EnumDescription("Declined")> Declined = 4
        <EnumDescription("Past Cutoff")> PastCutoff = 5
        <EnumDescription("Auto Submitted")> AutoSubmitted = 6
    End Enum

    ''' <summary>
    ''' No = 0 equals the default that the loaders cast from 0, so a missing RVRID reads as No.
    ''' </summary>
    Public Enum SupplyOrderRVR As Short
        <EnumDescription("No")> No = 0
        <EnumDescription("Yes")> Yes = 1
    End Enum

    ''' <summary>
    ''' None is 3, not 0. A row without an OrderTypeID therefore holds the unnamed value 0 rather
    ''' than None.
    ''' </summary>
    Public Enum SupplyOrderType As Short
        <EnumDescription("AutoShipped")> AutoShipped = 1
        <EnumDescription("Store")> Store = 2
        <EnumDescription("None")> None = 3
    End Enum

    ''' <summary>
    ''' The member Pushed carries the description "AutoShipped", so that is the text
    ''' PopulateSupplyOrderInternals writes into ReceiptType for it. As in the other enums that
    ''' start at 1, the loaders' default of 0 has no member.
    ''' </summary>
    Public Enum SupplyOrderReceiptType As Short
        <EnumDescription("AutoShipped")> Pushed = 1
        <EnumDescription("Store")> Store = 2
    End Enum

    ''' <summary>
    ''' Here 0 is defined as NotReceived, so the loaders' default of 0 and the NotReceived that
    ''' Empty assigns are the same value.
    ''' </summary>
    Public Enum SupplyOrderReceiptStatus As Short
        <EnumDescription("Not Received")> NotReceived = 0
        <EnumDescription("Received")> Received = 1
        <EnumDescription("Auto Received")> AutoReceived = 2
    End Enum

    ''' <summary>
    ''' Derives each text property from its code property through the EnumUtils description lookup.
    ''' It overwrites whatever text was loaded. Each assignment goes through a setter, so a changed
    ''' text raises its change notice and clears the Items cache.
    ''' </summary>
    Public Sub PopulateSupplyOrderInternals()
        Me.OrderStatus = EnumUtils(Of SupplyOrderStatus).GetDescription(Me.OrderStatusID)
        Me.OrderType = EnumUtils(Of SupplyOrderType).GetDescription(Me.OrderTypeID)
        Me.ReceiptType = EnumUtils(Of SupplyOrderReceiptType).GetDescription(Me.ReceiptTypeID)
        Me.ReceiptStatus = EnumUtils(Of SupplyOrderReceiptStatus).GetDescription(Me.ReceiptStatusID)
        Me.RVR = EnumUtils(Of SupplyOrderRVR).GetDescription(Me.RVRID)
    End Sub

#Region "IComparable(Of SupplyOrder) Implementation"

    ''' <summary>
    ''' Orders rows by OrderDate first and uses VendorName only to break ties. For example, two rows
    ''' dated on the same day with vendors "Beta" and "Acme" compare by name, so "Acme" sorts first.
    ''' A row with an earlier date sorts first whatever its vendor.
    ''' </summary>
    Public Function CompareTo(ByVal other As SupplyOrderMonthlyReport) As Integer Implements System.IComparable(Of SupplyOrderMonthlyReport).CompareTo
        Dim result As Integer = OrderDate.CompareTo(other.OrderDate)
        If Not result = 0 Then Return result
        ' A Nothing vendor is compared as an empty string, so it sorts before any named vendor on
        ' the same date. String.CompareTo uses the current culture's comparison rules.
        Return If(VendorName Is Nothing, String.Empty, VendorName).CompareTo(If(other.VendorName Is Nothing, String.Empty, other.VendorName))
    End Function

#End Region

#Region "Properties"

    ''' <summary>
    ''' The value-type setters all follow one pattern. Assign, clear _items and raise the notice
    ''' only when the new value differs from the stored one.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Boxing a value type with CObj never gives Nothing, so the first and third clauses
            ' are always false. The test therefore reduces to Not _entityID.Equals(value). Setting
            ' the same value again does nothing and raises no notice.
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The string setters treat Nothing and a string as different, but two Nothings as equal.
    ''' Nothing and String.Empty also count as different, so changing one to the other raises a
    ''' notice.
    ''' </summary>
    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            ' The clause order matters. OrElse stops at the first clause when _entityName is
            ' Nothing, so _entityName.Equals is reached only when _entityName is known to be
            ' non-Nothing. Without that ordering, calling Equals on Nothing would throw.
            If (_entityName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso _entityName IsNot Nothing) Then
                _entityName = value
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property

    Public Overridable Property OrderDate() As DateTime
        Get
            Return _orderDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_orderDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderDate) IsNot Nothing) Then
                _orderDate = value
                _items = Nothing
                OnPropertyChanged("OrderDate")
            End If
        End Set
    End Property

    Public Overridable Property OrderNum() As String
        Get
            Return _orderNum
        End Get
        Set(ByVal value As String)
            If (_orderNum Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _orderNum.Equals(value)) OrElse (value Is Nothing AndAlso _orderNum IsNot Nothing) Then
                _orderNum = value
                _items = Nothing
                OnPropertyChanged("OrderNum")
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

    Public Overridable Property OrderTypeID() As SupplyOrderType
        Get
            Return _orderTypeID
        End Get
        Set(ByVal value As SupplyOrderType)
            If (CObj(_orderTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderTypeID) IsNot Nothing) Then
                _orderTypeID = value
                _items = Nothing
                OnPropertyChanged("OrderTypeID")
            End If
        End Set
    End Property

    Public Overridable Property OrderType() As String
        Get
            Return _orderType
        End Get
        Set(ByVal value As String)
            If (_orderType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _orderType.Equals(value)) OrElse (value Is Nothing AndAlso _orderType IsNot Nothing) Then
                _orderType = value
                _items = Nothing
                OnPropertyChanged("OrderType")
            End If
        End Set
    End Property

    Public Overridable Property OrderStatusID() As SupplyOrderStatus
        Get
            Return _orderStatusID
        End Get
        Set(ByVal value As SupplyOrderStatus)
            If (CObj(_orderStatusID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _orderStatusID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_orderStatusID) IsNot Nothing) Then
                _orderStatusID = value
                _items = Nothing
                OnPropertyChanged("OrderStatusID")
            End If
        End Set
    End Property

    Public Overridable Property OrderStatus() As String
        Get
            Return _orderStatus
        End Get
        Set(ByVal value As String)
            If (_orderStatus Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _orderStatus.Equals(value)) OrElse (value Is Nothing AndAlso _orderStatus IsNot Nothing) Then
                _orderStatus = value
                _items = Nothing
                OnPropertyChanged("OrderStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same DateTime comparison as OrderDate. Equals on DateTime compares ticks, so two
    ''' times that differ only in Kind count as equal and raise no notice.
    ''' </summary>
    Public Overridable Property ReceiptDate() As DateTime
        Get
            Return _receiptDate
        End Get
        Set(ByVal value As DateTime)
            If (CObj(_receiptDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _receiptDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_receiptDate) IsNot Nothing) Then
                _receiptDate = value
                _items = Nothing
                OnPropertyChanged("ReceiptDate")
            End If
        End Set
    End Property

    Public Overridable Property ShipmentNum() As String
        Get
            Return _shipmentNum
        End Get
        Set(ByVal value As String)
            If (_shipmentNum Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _shipmentNum.Equals(value)) OrElse (value Is Nothing AndAlso _shipmentNum IsNot Nothing) Then
                _shipmentNum = value
                _items = Nothing
                OnPropertyChanged("ShipmentNum")
            End If
        End Set
    End Property

    Public Overridable Property ReceiptTypeID() As SupplyOrderReceiptType
        Get
            Return _receiptTypeID
        End Get
        Set(ByVal value As SupplyOrderReceiptType)
            If (CObj(_receiptTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _receiptTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_receiptTypeID) IsNot Nothing) Then
                _receiptTypeID = value
                _items = Nothing
                OnPropertyChanged("ReceiptTypeID")
            End If
        End Set
    End Property

    Public Overridable Property ReceiptType() As String
        Get
            Return _receiptType
        End Get
        Set(ByVal value As String)
            If (_receiptType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _receiptType.Equals(value)) OrElse (value Is Nothing AndAlso _receiptType IsNot Nothing) Then
                _receiptType = value
                _items = Nothing
                OnPropertyChanged("ReceiptType")
            End If
        End Set
    End Property

    Public Overridable Property ReceiptStatusID() As SupplyOrderReceiptStatus
        Get
            Return _receiptStatusID
        End Get
        Set(ByVal value As SupplyOrderReceiptStatus)
            If (CObj(_receiptStatusID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _receiptStatusID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_receiptStatusID) IsNot Nothing) Then
                _receiptStatusID = value
                _items = Nothing
                OnPropertyChanged("ReceiptStatusID")
            End If
        End Set
    End Property

    Public Overridable Property ReceiptStatus() As String
        Get
            Return _receiptStatus
        End Get
        Set(ByVal value As String)
            If (_receiptStatus Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _receiptStatus.Equals(value)) OrElse (value Is Nothing AndAlso _receiptStatus IsNot Nothing) Then
                _receiptStatus = value
                _items = Nothing
                OnPropertyChanged("ReceiptStatus")
            End If
        End Set
    End Property

    Public Overridable Property RVRID() As SupplyOrderRVR
        Get
            Return _rVRID
        End Get
        Set(ByVal value As SupplyOrderRVR)
            If (CObj(_rVRID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _rVRID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_rVRID) IsNot Nothing) Then
                _rVRID = value
                _items = Nothing
                OnPropertyChanged("RVRID")
            End If
        End Set
    End Property

    Public Overridable Property RVR() As String
        Get
            Return _rVR
        End Get
        Set(ByVal value As String)
            If (_rVR Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _rVR.Equals(value)) OrElse (value Is Nothing AndAlso _rVR IsNot Nothing) Then
                _rVR = value
                _items = Nothing
                OnPropertyChanged("RVR")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds a count in which Integer.MinValue means no value was loaded. Callers summing this
    ''' field must skip that marker.
    ''' </summary>
    Public Overridable Property Received() As Integer
        Get
            Return _received
        End Get
        Set(ByVal value As Integer)
            If (CObj(_received) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _received.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_received) IsNot Nothing) Then
                _received = value
                _items = Nothing
                OnPropertyChanged("Received")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean Equals compares the values, so the same pattern applies. Only a flip between True
    ''' and False raises the notice.
    ''' </summary>
    Public Overridable Property ReceivedOnTime() As Boolean
        Get
            Return _receivedOnTime
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_receivedOnTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _receivedOnTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_receivedOnTime) IsNot Nothing) Then
                _receivedOnTime = value
                _items = Nothing
                OnPropertyChanged("ReceivedOnTime")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves every field at its type default: Nothing strings, 0 numbers and enums,
    ''' DateTime.MinValue dates and False. It does not use the no-value markers that the loaders
    ''' use.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly, bypassing the setters. No change notices are raised and nothing
    ''' is checked. The text fields are stored as given rather than derived from their enum codes.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal entityName As String, ByVal orderDate As DateTime, ByVal orderNum As String, ByVal vendorName As String, ByVal orderTypeID As SupplyOrderType, ByVal orderType As String, ByVal orderStatusID As SupplyOrderStatus, ByVal orderStatus As String, ByVal receiptDate As DateTime, ByVal shipmentNum As String, ByVal receiptTypeID As SupplyOrderReceiptType, ByVal receiptType As String, ByVal receiptStatusID As SupplyOrderReceiptStatus, ByVal receiptStatus As String, ByVal rVRID As SupplyOrderRVR, ByVal rVR As String, ByVal received As Integer, ByVal receivedOnTime As Boolean)
        _entityID = entityID
        _entityName = entityName
        _orderDate = orderDate
        _orderNum = orderNum
        _vendorName = vendorName
        _orderTypeID = orderTypeID
        _orderType = orderType
        _orderStatusID = orderStatusID
        _orderStatus = orderStatus
        _receiptDate = receiptDate
        _shipmentNum = shipmentNum
        _receiptTypeID = receiptTypeID
        _receiptType = receiptType
        _receiptStatusID = receiptStatusID
        _receiptStatus = receiptStatus
        _rVRID = rVRID
        _rVR = rVR
        _received = received
        _receivedOnTime = receivedOnTime
    End Sub

    ''' <summary>
    ''' Convenience overload that reads the current row and then closes the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Passing True means the reader is closed after one row. Code that loops over several rows
        ' must use the two-argument overload with False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already positioned on and never calls Read. The caller must
    ''' advance the reader first. Each column is looked up by its property name, and a typed default
    ''' is passed for it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' A missing or unreadable EntityID falls back to Long.MinValue, the same marker that Empty
        ' uses.
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        ' In this path, missing strings default to Nothing. The dictionary constructor defaults
        ' them to String.Empty instead.
        _entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing)
        _orderDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "OrderDate", MxConstants.DATETIME_NULL)
        _orderNum = DataHelper.TryGetValueFromReader(Of String)(reader, "OrderNum", Nothing)
        _vendorName = DataHelper.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        ' The enum columns are read straight into the enum type, with CType(0, ...) as the
        ' fallback value.
        _orderTypeID = DataHelper.TryGetValueFromReader(Of SupplyOrderType)(reader, "OrderTypeID", CType(0, SupplyOrderType))
        _orderType = DataHelper.TryGetValueFromReader(Of String)(reader, "OrderType", Nothing)
        _orderStatusID = DataHelper.TryGetValueFromReader(Of SupplyOrderStatus)(reader, "OrderStatusID", CType(0, SupplyOrderStatus))
        _orderStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "OrderStatus", Nothing)
        _receiptDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ReceiptDate", MxConstants.DATETIME_NULL)
        _shipmentNum = DataHelper.TryGetValueFromReader(Of String)(reader, "ShipmentNum", Nothing)
        _receiptTypeID = DataHelper.TryGetValueFromReader(Of SupplyOrderReceiptType)(reader, "ReceiptTypeID", CType(0, SupplyOrderReceiptType))
        _receiptType = DataHelper.TryGetValueFromReader(Of String)(reader, "ReceiptType", Nothing)
        _receiptStatusID = DataHelper.TryGetValueFromReader(Of SupplyOrderReceiptStatus)(reader, "ReceiptStatusID", CType(0, SupplyOrderReceiptStatus))
        _receiptStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "ReceiptStatus", Nothing)
        _rVRID = DataHelper.TryGetValueFromReader(Of SupplyOrderRVR)(reader, "RVRID", CType(0, SupplyOrderRVR))
        _rVR = DataHelper.TryGetValueFromReader(Of String)(reader, "RVR", Nothing)
        _received = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Received", Integer.MinValue)
        _receivedOnTime = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ReceivedOnTime", False)
        ' Closing here ends the caller's use of the reader, so the closeAfterRead flag must be
        ' False whenever more rows are still to be read.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the reader constructor, but takes its values from a non-generic IDictionary keyed by
    ''' property name and leaves the source untouched.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        ' Missing strings default to String.Empty here but to Nothing in the reader path. Because
        ' the string setters treat those two values as different, rows loaded the two ways are not
        ' equal field for field.
        _entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty)
        _orderDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "OrderDate", MxConstants.DATETIME_NULL)
        _orderNum = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OrderNum", String.Empty)
        _vendorName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        _orderTypeID = DataHelper.TryGetValueFromDictionary(Of SupplyOrderType)(dictionary, "OrderTypeID", CType(0, SupplyOrderType))
        _orderType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OrderType", String.Empty)
        _orderStatusID = DataHelper.TryGetValueFromDictionary(Of SupplyOrderStatus)(dictionary, "OrderStatusID", CType(0, SupplyOrderStatus))
        _orderStatus = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OrderStatus", String.Empty)
        _receiptDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ReceiptDate", MxConstants.DATETIME_NULL)
        _shipmentNum = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ShipmentNum", String.Empty)
        _receiptTypeID = DataHelper.TryGetValueFromDictionary(Of SupplyOrderReceiptType)(dictionary, "ReceiptTypeID", CType(0, SupplyOrderReceiptType))
        _receiptType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReceiptType", String.Empty)
        _receiptStatusID = DataHelper.TryGetValueFromDictionary(Of SupplyOrderReceiptStatus)(dictionary, "ReceiptStatusID", CType(0, SupplyOrderReceiptStatus))
        _receiptStatus = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReceiptStatus", String.Empty)
        _rVRID = DataHelper.TryGetValueFromDictionary(Of SupplyOrderRVR)(dictionary, "RVRID", CType(0, SupplyOrderRVR))
        _rVR = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RVR", String.Empty)
        _received = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Received", Integer.MinValue)
        _receivedOnTime = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReceivedOnTime", False)
    End Sub

    ''' <summary>
    ''' Copies through the public setters, so each copied value that differs from the new instance's
    ''' type default raises a change notice. For example, a source with Received = 0 raises nothing
    ''' for Received, while Received = 5 raises one notice. The Items cache is left Nothing either
    ''' way.
    ''' </summary>
    Public Sub New(ByVal source As SupplyOrderMonthlyReport)
        ' A source of Nothing throws at its first property read.
        EntityID = source.EntityID
        EntityName = source.EntityName
        OrderDate = source.OrderDate
        OrderNum = source.OrderNum
        VendorName = source.VendorName
        OrderTypeID = source.OrderTypeID
        ' The Me. prefix changes nothing here. Like every other line, this assignment goes through
        ' the OrderType setter.
        Me.OrderType = source.OrderType
        OrderStatusID = source.OrderStatusID
        OrderStatus = source.OrderStatus
        ReceiptDate = source.ReceiptDate
        ShipmentNum = source.ShipmentNum
        ReceiptTypeID = source.ReceiptTypeID
        ReceiptType = source.ReceiptType
        ReceiptStatusID = source.ReceiptStatusID
        ReceiptStatus = source.ReceiptStatus
        RVRID = source.RVRID
        RVR = source.RVR
        Received = source.Received
        ReceivedOnTime = source.ReceivedOnTime
    End Sub

#End Region

    ''' <summary>
    ''' XmlIgnore keeps this derived snapshot out of XML serialization. Its content is rebuilt from
    ''' the fields whenever it is needed.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilds only when a setter has cleared the cache or the cache was never built.
            ' Otherwise the same dictionary object is returned on every read.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                ' The keys match the property names and the reader and dictionary column names.
                ' The values are boxed copies of the fields taken at build time, so editing the
                ' dictionary does not change the object.
                _items.Add("EntityID", _entityID)
                _items.Add("EntityName", _entityName)
                _items.Add("OrderDate", _orderDate)
                _items.Add("OrderNum", _orderNum)
                _items.Add("VendorName", _vendorName)
                _items.Add("OrderTypeID", _orderTypeID)
                _items.Add("OrderType", _orderType)
                _items.Add("OrderStatusID", _orderStatusID)
                _items.Add("OrderStatus", _orderStatus)
                _items.Add("ReceiptDate", _receiptDate)
                _items.Add("ShipmentNum", _shipmentNum)
                _items.Add("ReceiptTypeID", _receiptTypeID)
                _items.Add("ReceiptType", _receiptType)
                _items.Add("ReceiptStatusID", _receiptStatusID)
                _items.Add("ReceiptStatus", _receiptStatus)
                _items.Add("RVRID", _rVRID)
                _items.Add("RVR", _rVR)
                _items.Add("Received", _received)
                _items.Add("ReceivedOnTime", _receivedOnTime)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates one shared blank row and returns that same instance on every later call. A
    ''' change to its properties is therefore seen by every caller that reads Empty afterwards.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SupplyOrderMonthlyReport
        Get
            ' The check and the assignment are not guarded by a lock.
            If _empty Is Nothing Then
                ' The instance is filled through the setters. Values that equal the field
                ' defaults, such as the enum zeros and False, raise no notice. EntityID, the
                ' dates, Received and the strings change from their defaults and do raise one.
                Dim emptyInstance As New SupplyOrderMonthlyReport()
                With emptyInstance
                    ' Uses the same no-value markers as the loading constructors, so the reader
                    ' path and Empty agree on EntityID, the dates and Received.
                    .EntityID = Long.MinValue
                    ' Blank strings are String.Empty, which matches the dictionary path but not
                    ' the Nothing used by the reader path.
                    .EntityName = String.Empty
                    .OrderDate = MxConstants.DATETIME_NULL
                    .OrderNum = String.Empty
                    .VendorName = String.Empty
                    .OrderTypeID = CType(0, SupplyOrderType)
                    .OrderType = String.Empty
                    .OrderStatusID = CType(0, SupplyOrderStatus)
                    .OrderStatus = String.Empty
                    .ReceiptDate = MxConstants.DATETIME_NULL
                    .ShipmentNum = String.Empty
                    .ReceiptTypeID = CType(0, SupplyOrderReceiptType)
                    .ReceiptType = String.Empty
                    ' NotReceived and No are both 0, the same values the loaders default to, even
                    ' though they are written as named members here.
                    .ReceiptStatusID = SupplyOrderReceiptStatus.NotReceived
                    .ReceiptStatus = String.Empty
                    .RVRID = SupplyOrderRVR.No
                    .RVR = String.Empty
                    .Received = Integer.MinValue
                    .ReceivedOnTime = False
                End With
                ' Publishing the instance only after it is fully filled means a reader of _empty
                ' never sees a partly filled row.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh collection on each call, listing the properties in the same order as Items
    ''' and the constructors. Type.GetProperty returns Nothing for a name that does not match, so
    ''' renaming a property means updating its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As New PropertyInfoCollection()
        Dim t As Type = GetType(SupplyOrderMonthlyReport)
        ' The lookup is by name with the default public instance binding, so each name must stay a
        ' public property.
        props.Add(t.GetProperty("EntityID"))
        props.Add(t.GetProperty("EntityName"))
        props.Add(t.GetProperty("OrderDate"))
        props.Add(t.GetProperty("OrderNum"))
        props.Add(t.GetProperty("VendorName"))
        props.Add(t.GetProperty("OrderTypeID"))
        props.Add(t.GetProperty("OrderType"))
        props.Add(t.GetProperty("OrderStatusID"))
        props.Add(t.GetProperty("OrderStatus"))
        props.Add(t.GetProperty("ReceiptDate"))
        props.Add(t.GetProperty("ShipmentNum"))
        props.Add(t.GetProperty("ReceiptTypeID"))
        props.Add(t.GetProperty("ReceiptType"))
        props.Add(t.GetProperty("ReceiptStatusID"))
        props.Add(t.GetProperty("ReceiptStatus"))
        props.Add(t.GetProperty("RVRID"))
        props.Add(t.GetProperty("RVR"))
        props.Add(t.GetProperty("Received"))
        props.Add(t.GetProperty("ReceivedOnTime"))
        Return props
    End Function

    ''' <summary>
    ''' Returns exactly the same list as PropertyInformation. Any columns for the reader path are
    ''' defined there.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
#End Region
