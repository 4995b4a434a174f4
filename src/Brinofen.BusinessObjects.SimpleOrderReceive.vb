' Holds one supply-order receiving line as a data object with change notification, a cached
' name-to-value dictionary, and several ways to fill it. Every property setter compares the
' incoming value with its backing field. Only on a real change does it store the value, discard
' the cached Items dictionary and raise OnPropertyChanged with the property's name. Items rebuilds
' that dictionary from the backing fields on the first read after any change. Constructors fill
' the fields from another instance, a positional argument list, an IDataReader row or an
' IDictionary, and their numeric, date and boolean fallbacks match the sentinels of the shared
' Empty instance. PropertyInformation exposes the same properties, in the same order as Items,
' through reflection.
Imports Brinofen.Common.Data
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Brinofen.Common.Attributes
Imports RENVATEC.Utilities
Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Domain
    ''' <summary>
    ''' 	Represents a
    '''    'SimpleOrderReceive' business object
    ''' </summary>
<Serializable()> _
Partial Public Class SimpleOrderReceive
	Inherits EntityBase
#Region "Public Properties"
    
    ''' <summary>
    ''' Like every property here it is Overridable, so a subclass override also runs wherever this
    ''' class assigns through the property, as the copy constructor and Empty do.
    ''' </summary>
    Public Overridable Property TransactionSupplyOrderID() As Long
        Get
            Return _transactionSupplyOrderID
        End Get
        Set(ByVal value As Long)
            ' Value-type setters box both values with CObj only to reuse the string-style null
            ' test. A boxed Long is never Nothing, so the whole condition reduces to Not
            ' _transactionSupplyOrderID.Equals(value). Assigning 42 over 42 therefore stores
            ' nothing and raises no notification, while 42 over 0 passes the middle clause.
            If (CObj(_transactionSupplyOrderID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _transactionSupplyOrderID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionSupplyOrderID) Is Nothing)) Then
                _transactionSupplyOrderID = value
                ' Clearing the cache is what keeps Items in step with the fields; without it Items
                ' would keep returning the values captured before this assignment.
                _items = Nothing
                ' The notification fires only after both the field and the cache are updated, so a
                ' listener that reads this property or Items during the event already sees the new
                ' value.
                OnPropertyChanged("TransactionSupplyOrderID")
            End If
        End Set
    End Property
    
    Public Overridable Property TransactionSupplyOrderDetailID() As Long
        Get
            Return _transactionSupplyOrderDetailID
        End Get
        Set(ByVal value As Long)
            If (CObj(_transactionSupplyOrderDetailID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _transactionSupplyOrderDetailID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_transactionSupplyOrderDetailID) Is Nothing)) Then
                _transactionSupplyOrderDetailID = value
                _items = Nothing
                OnPropertyChanged("TransactionSupplyOrderDetailID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This identifier is an Integer while the other identifiers are Long, so its empty sentinel
    ''' elsewhere in the class is Integer.MinValue rather than Long.MinValue.
    ''' </summary>
    Public Overridable Property iTransaction_num() As Integer
        Get
            Return _iTransaction_num
        End Get
        Set(ByVal value As Integer)
            If (CObj(_iTransaction_num) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _iTransaction_num.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_iTransaction_num) Is Nothing)) Then
                _iTransaction_num = value
                _items = Nothing
                OnPropertyChanged("iTransaction_num")
            End If
        End Set
    End Property
    
    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If (CObj(_itemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing)) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property
    
    Public Overridable Property sItem_cd() As String
        Get
            Return _sItem_cd
        End Get
        Set(ByVal value As String)
            ' Reference-type setters do need the null checks. Nothing to "A" satisfies the first
            ' clause, and "A" to Nothing satisfies the third. The middle clause is reached with a
            ' non-null value only when the first clause was false, which means _sItem_cd is also
            ' non-null, so .Equals is never called on Nothing. String.Equals is ordinal and
            ' case-sensitive, so "abc" to "ABC" counts as a change.
            If (_sItem_cd Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _sItem_cd.Equals(value)) OrElse (value Is Nothing AndAlso Not _sItem_cd Is Nothing)) Then
                _sItem_cd = value
                _items = Nothing
                OnPropertyChanged("sItem_cd")
            End If
        End Set
    End Property
    
    Public Overridable Property sDescription() As String
        Get
            Return _sDescription
        End Get
        Set(ByVal value As String)
            If (_sDescription Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _sDescription.Equals(value)) OrElse (value Is Nothing AndAlso Not _sDescription Is Nothing)) Then
                _sDescription = value
                _items = Nothing
                OnPropertyChanged("sDescription")
            End If
        End Set
    End Property
    
    Public Overridable Property sUnit_cd() As String
        Get
            Return _sUnit_cd
        End Get
        Set(ByVal value As String)
            If (_sUnit_cd Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _sUnit_cd.Equals(value)) OrElse (value Is Nothing AndAlso Not _sUnit_cd Is Nothing)) Then
                _sUnit_cd = value
                _items = Nothing
                OnPropertyChanged("sUnit_cd")
            End If
        End Set
    End Property
    
    Public Overridable Property fOrdered_qty() As Double
        Get
            Return _fOrdered_qty
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning
            ' either pair over its partner is not a change and raises no notification.
            If (CObj(_fOrdered_qty) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _fOrdered_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_fOrdered_qty) Is Nothing)) Then
                _fOrdered_qty = value
                _items = Nothing
                OnPropertyChanged("fOrdered_qty")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This value is the starting point of the computed Received property, which adds OverReceive
    ''' and subtracts Short, Damaged, LowQuality and OverShelf. For example, 10 back-ordered with 1
    ''' over and 2 damaged gives 10 + 1 - 2 = 9. Received raises no notification of its own, so
    ''' anything bound to it must refresh when these inputs change.
    ''' </summary>
    Public Overridable Property fBackOrder_qty() As Double
        Get
            Return _fBackOrder_qty
        End Get
        Set(ByVal value As Double)
            If (CObj(_fBackOrder_qty) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _fBackOrder_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_fBackOrder_qty) Is Nothing)) Then
                _fBackOrder_qty = value
                _items = Nothing
                OnPropertyChanged("fBackOrder_qty")
            End If
        End Set
    End Property
    
    Public Overridable Property VendorShippedQty() As Double
        Get
            Return _vendorShippedQty
        End Get
        Set(ByVal value As Double)
            If (CObj(_vendorShippedQty) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _vendorShippedQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_vendorShippedQty) Is Nothing)) Then
                _vendorShippedQty = value
                _items = Nothing
                OnPropertyChanged("VendorShippedQty")
            End If
        End Set
    End Property
    
    Public Overridable Property AuthorisedOrderQty() As Double
        Get
            Return _authorisedOrderQty
        End Get
        Set(ByVal value As Double)
            If (CObj(_authorisedOrderQty) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _authorisedOrderQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_authorisedOrderQty) Is Nothing)) Then
                _authorisedOrderQty = value
                _items = Nothing
                OnPropertyChanged("AuthorisedOrderQty")
            End If
        End Set
    End Property
    
    Public Overridable Property OverReceive() As Double
        Get
            Return _overReceive
        End Get
        Set(ByVal value As Double)
            If (CObj(_overReceive) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _overReceive.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_overReceive) Is Nothing)) Then
                _overReceive = value
                _items = Nothing
                OnPropertyChanged("OverReceive")
            End If
        End Set
    End Property
    
    Public Overridable Property [Short]() As Double
        Get
            Return _short
        End Get
        Set(ByVal value As Double)
            If (CObj(_short) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _short.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_short) Is Nothing)) Then
                _short = value
                _items = Nothing
                ' The notification name is "Short" without brackets, because the brackets only
                ' escape the keyword in Visual Basic source. The same plain name is used as the
                ' Items key and in the reflection lookup in PropertyInformation.
                OnPropertyChanged("Short")
            End If
        End Set
    End Property
    
    Public Overridable Property Damaged() As Double
        Get
            Return _damaged
        End Get
        Set(ByVal value As Double)
            If (CObj(_damaged) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _damaged.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_damaged) Is Nothing)) Then
                _damaged = value
                _items = Nothing
                OnPropertyChanged("Damaged")
            End If
        End Set
    End Property
    
    Public Overridable Property LowQuality() As Double
        Get
            Return _lowQuality
        End Get
        Set(ByVal value As Double)
            If (CObj(_lowQuality) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _lowQuality.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_lowQuality) Is Nothing)) Then
                _lowQuality = value
                _items = Nothing
                OnPropertyChanged("LowQuality")
            End If
        End Set
    End Property
    
    Public Overridable Property OverShelf() As Double
        Get
            Return _overShelf
        End Get
        Set(ByVal value As Double)
            If (CObj(_overShelf) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _overShelf.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_overShelf) Is Nothing)) Then
                _overShelf = value
                _items = Nothing
                OnPropertyChanged("OverShelf")
            End If
        End Set
    End Property
    
    Public Overridable Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            If (_comments Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _comments.Equals(value)) OrElse (value Is Nothing AndAlso Not _comments Is Nothing)) Then
                _comments = value
                _items = Nothing
                OnPropertyChanged("Comments")
            End If
        End Set
    End Property
    
    Public Overridable Property AuthorisedBy() As String
        Get
            Return _authorisedBy
        End Get
        Set(ByVal value As String)
            If (_authorisedBy Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _authorisedBy.Equals(value)) OrElse (value Is Nothing AndAlso Not _authorisedBy Is Nothing)) Then
                _authorisedBy = value
                _items = Nothing
                OnPropertyChanged("AuthorisedBy")
            End If
        End Set
    End Property
    
    Public Overridable Property InvoiceNumber() As String
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal value As String)
            If (_invoiceNumber Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _invoiceNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _invoiceNumber Is Nothing)) Then
                _invoiceNumber = value
                _items = Nothing
                OnPropertyChanged("InvoiceNumber")
            End If
        End Set
    End Property
    
    Public Overridable Property ApplyDate() As Date
        Get
            Return _applyDate
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only, so two values for the same instant with different
            ' DateTimeKind count as equal and raise no notification.
            If (CObj(_applyDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _applyDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_applyDate) Is Nothing)) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property
    
    Public Overridable Property OriginalApplyDate() As Date?
        Get
            Return _originalApplyDate
        End Get
        Set(ByVal value As Date?)
            ' Nullable values need their own test because a boxed empty Date? is Nothing. Old
            ' empty and new set passes the first clause. If old is 5 Jan and new is 5 Jan, the
            ' boxed new value equals the old one, so nothing happens. If old is 5 Jan and new is
            ' empty, Equals(Nothing) is False, so the field is cleared and the change is raised.
            ' If both are empty, neither clause holds.
            If ( Not _originalApplyDate.HasValue AndAlso value.HasValue ) OrElse ( _originalApplyDate.HasValue AndAlso Not _originalApplyDate.Value.Equals(CObj(value)) ) Then
                _originalApplyDate = value
                _items = Nothing
                OnPropertyChanged("OriginalApplyDate")
            End If
        End Set
    End Property
    
    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            If (CObj(_vendorID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_vendorID) Is Nothing)) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' For Boolean properties False is both the language default and the sentinel used by the data
    ''' constructors and Empty, so a flag that was never loaded cannot be told apart from an
    ''' explicit False.
    ''' </summary>
    Public Overridable Property ProcessCreditNote() As Boolean
        Get
            Return _processCreditNote
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_processCreditNote) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _processCreditNote.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_processCreditNote) Is Nothing)) Then
                _processCreditNote = value
                _items = Nothing
                OnPropertyChanged("ProcessCreditNote")
            End If
        End Set
    End Property
    
    Public Overridable Property CreditNoteID() As Long
        Get
            Return _creditNoteID
        End Get
        Set(ByVal value As Long)
            If (CObj(_creditNoteID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _creditNoteID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_creditNoteID) Is Nothing)) Then
                _creditNoteID = value
                _items = Nothing
                OnPropertyChanged("CreditNoteID")
            End If
        End Set
    End Property
    
    Public Overridable Property CheckBackOrder() As Boolean
        Get
            Return _checkBackOrder
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_checkBackOrder) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _checkBackOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_checkBackOrder) Is Nothing)) Then
                _checkBackOrder = value
                _items = Nothing
                OnPropertyChanged("CheckBackOrder")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This is a stored value that is independent of the computed Received property; setting one
    ''' never updates the other.
    ''' </summary>
    Public Overridable Property ReceivedQuantity() As Double
        Get
            Return _receivedQuantity
        End Get
        Set(ByVal value As Double)
            If (CObj(_receivedQuantity) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _receivedQuantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_receivedQuantity) Is Nothing)) Then
                _receivedQuantity = value
                _items = Nothing
                OnPropertyChanged("ReceivedQuantity")
            End If
        End Set
    End Property
    
    Public Overridable Property ReceivedValue() As Decimal
        Get
            Return _receivedValue
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so assigning 1.00 over 1.0
            ' is not treated as a change, and the stored scale stays as it was.
            If (CObj(_receivedValue) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _receivedValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_receivedValue) Is Nothing)) Then
                _receivedValue = value
                _items = Nothing
                OnPropertyChanged("ReceivedValue")
            End If
        End Set
    End Property
    
    Public Overridable Property ReceiveOnTime() As Boolean
        Get
            Return _receiveOnTime
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_receiveOnTime) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _receiveOnTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_receiveOnTime) Is Nothing)) Then
                _receiveOnTime = value
                _items = Nothing
                OnPropertyChanged("ReceiveOnTime")
            End If
        End Set
    End Property
    
    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            If (_itemCode Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemCode Is Nothing)) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso Not _description Is Nothing)) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    
    Public Overridable Property LocationSortOrder() As Long
        Get
            Return _locationSortOrder
        End Get
        Set(ByVal value As Long)
            If (CObj(_locationSortOrder) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _locationSortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_locationSortOrder) Is Nothing)) Then
                _locationSortOrder = value
                _items = Nothing
                OnPropertyChanged("LocationSortOrder")
            End If
        End Set
    End Property
    
    Public Overridable Property TravelPath() As Long
        Get
            Return _travelPath
        End Get
        Set(ByVal value As Long)
            If (CObj(_travelPath) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _travelPath.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_travelPath) Is Nothing)) Then
                _travelPath = value
                _items = Nothing
                OnPropertyChanged("TravelPath")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The brackets only mark the name as an identifier in source; the notification, the Items key
    ''' and the reflection lookup all use the plain name "Group".
    ''' </summary>
    Public Overridable Property [Group]() As String
        Get
            Return _group
        End Get
        Set(ByVal value As String)
            If (_group Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _group.Equals(value)) OrElse (value Is Nothing AndAlso Not _group Is Nothing)) Then
                _group = value
                _items = Nothing
                OnPropertyChanged("Group")
            End If
        End Set
    End Property
    
    Public Overridable Property SubGroup() As String
        Get
            Return _subGroup
        End Get
        Set(ByVal value As String)
            If (_subGroup Is Nothing AndAlso Not value Is Nothing) OrElse ((Not value Is Nothing AndAlso Not _subGroup.Equals(value)) OrElse (value Is Nothing AndAlso Not _subGroup Is Nothing)) Then
                _subGroup = value
                _items = Nothing
                OnPropertyChanged("SubGroup")
            End If
        End Set
    End Property
    
#End Region
#Region "New extended method (supports extensibility, called by the data reader constructor)"
	''' <summary>
	''' Runs from the reader constructor after all fields are loaded. It reassigns ItemCode and
	''' Description from the sItem_cd and sDescription columns, using MxDataUtility with Nothing as
	''' the fallback. As a result, the values read earlier from the ItemCode and Description columns
	''' are replaced.
	''' </summary>
	Private Sub NewExtended(ByVal reader as IDataReader)
		' sItem_cd
		_itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)

		' sDescription
		_description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
	End Sub
#End Region

#Region "Items property (containing all data fields order by name as a key-value pair)"
		''' <summary>
		''' The dictionary is derived entirely from the other public properties, so it is left out
		''' of XML serialization. A deserialized object builds it again on first read.
		''' </summary>
		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' The dictionary is built at most once between changes: every setter sets _items
				' back to Nothing, and the next read rebuilds it. The constructors here write
				' fields directly while _items is still Nothing, so they need no clearing.
				If Me._items Is Nothing Then
					Me._items = New Dictionary(Of String, Object)
					' Values are boxed as the dictionary is filled, so each entry is a snapshot
					' and later field changes appear only after the cache is cleared and rebuilt.
					' There are 34 keys, one per property name. Dictionary.Add would throw if a
					' key were repeated.
					Me._items.Add("TransactionSupplyOrderID", Me._transactionSupplyOrderID)
					Me._items.Add("TransactionSupplyOrderDetailID", Me._transactionSupplyOrderDetailID)
					Me._items.Add("iTransaction_num", Me._iTransaction_num)
					Me._items.Add("ItemID", Me._itemID)
					Me._items.Add("sItem_cd", Me._sItem_cd)
					Me._items.Add("sDescription", Me._sDescription)
					Me._items.Add("sUnit_cd", Me._sUnit_cd)
					Me._items.Add("fOrdered_qty", Me._fOrdered_qty)
					Me._items.Add("fBackOrder_qty", Me._fBackOrder_qty)
					Me._items.Add("VendorShippedQty", Me._vendorShippedQty)
					Me._items.Add("AuthorisedOrderQty", Me._authorisedOrderQty)
					Me._items.Add("OverReceive", Me._overReceive)
					Me._items.Add("Short", Me._short)
					Me._items.Add("Damaged", Me._damaged)
					Me._items.Add("LowQuality", Me._lowQuality)
					Me._items.Add("OverShelf", Me._overShelf)
					Me._items.Add("Comments", Me._comments)
					Me._items.Add("AuthorisedBy", Me._authorisedBy)
					Me._items.Add("InvoiceNumber", Me._invoiceNumber)
					Me._items.Add("ApplyDate", Me._applyDate)
					' An empty OriginalApplyDate is stored as Nothing, because boxing a Date? with
					' no value yields a null reference rather than a boxed empty nullable.
					Me._items.Add("OriginalApplyDate", Me._originalApplyDate)
					Me._items.Add("VendorID", Me._vendorID)
					Me._items.Add("ProcessCreditNote", Me._processCreditNote)
					Me._items.Add("CreditNoteID", Me._creditNoteID)
					Me._items.Add("CheckBackOrder", Me._checkBackOrder)
					Me._items.Add("ReceivedQuantity", Me._receivedQuantity)
					Me._items.Add("ReceivedValue", Me._receivedValue)
					Me._items.Add("ReceiveOnTime", Me._receiveOnTime)
					Me._items.Add("ItemCode", Me._itemCode)
					Me._items.Add("Description", Me._description)
					Me._items.Add("LocationSortOrder", Me._locationSortOrder)
					Me._items.Add("TravelPath", Me._travelPath)
					Me._items.Add("Group", Me._group)
					Me._items.Add("SubGroup", Me._subGroup)
				End If
				' Callers receive the cached instance itself, not a copy. Entries they add or
				' remove through it remain visible to later reads until a setter clears the cache.
				Return Me._items
			End Get
		End Property
#End Region

#Region "Private and protected fields"

    ''' <summary>
    ''' Every backing field is hidden from the debugger, so values show only through their
    ''' properties.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSupplyOrderDetailID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _iTransaction_num As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sItem_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sUnit_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fOrdered_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fBackOrder_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorShippedQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorisedOrderQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overReceive As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _short As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _damaged As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lowQuality As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _overShelf As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _comments As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorisedBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _invoiceNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _applyDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _originalApplyDate As Date?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _processCreditNote As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _creditNoteID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _checkBackOrder As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receivedQuantity As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receivedValue As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _receiveOnTime As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _locationSortOrder As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _travelPath As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _group As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _subGroup As String
    ''' <summary>
    ''' Cache behind Items, where Nothing means never built or stale. It has no DebuggerBrowsable
    ''' attribute, so unlike the fields above it remains visible while debugging.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Constructors"
    
    ''' <summary>
    '''  Create a 
    '''    new, empty 'SimpleOrderReceive'
    ''' </summary>
    Public Sub New()
        ' Leaves every field at its language default: 0 for numbers, Nothing for strings and
        ' OriginalApplyDate, False for booleans and Date's zero value for ApplyDate. These
        ' defaults differ from the MinValue and DATE_NULL sentinels that Empty and the data
        ' constructors use.
        MyBase.New()
    End Sub
    
    ''' <summary>
    '''  Create a 
    '''    new 'SimpleOrderReceive' from an existing one
    ''' </summary>
    Public Sub New(ByVal source As SimpleOrderReceive)
        ' Copies through the public setters rather than the fields, so each value that differs
        ' from the new object's default raises OnPropertyChanged on the new object and clears its
        ' cache. An ID of 0 or a Nothing string raises nothing. String properties end up referring
        ' to the same String instances as the source. A Nothing source throws
        ' NullReferenceException on this first line.
        Me.TransactionSupplyOrderID = source.TransactionSupplyOrderID
        Me.TransactionSupplyOrderDetailID = source.TransactionSupplyOrderDetailID
        Me.iTransaction_num = source.iTransaction_num
        Me.ItemID = source.ItemID
        Me.sItem_cd = source.sItem_cd
        Me.sDescription = source.sDescription
        Me.sUnit_cd = source.sUnit_cd
        Me.fOrdered_qty = source.fOrdered_qty
        Me.fBackOrder_qty = source.fBackOrder_qty
        Me.VendorShippedQty = source.VendorShippedQty
        Me.AuthorisedOrderQty = source.AuthorisedOrderQty
        Me.OverReceive = source.OverReceive
        ' Short needs no brackets here because a name after a member-access dot is not read as a
        ' keyword.
        Me.Short = source.Short
        Me.Damaged = source.Damaged
        Me.LowQuality = source.LowQuality
        Me.OverShelf = source.OverShelf
        Me.Comments = source.Comments
        Me.AuthorisedBy = source.AuthorisedBy
        Me.InvoiceNumber = source.InvoiceNumber
        Me.ApplyDate = source.ApplyDate
        Me.OriginalApplyDate = source.OriginalApplyDate
        Me.VendorID = source.VendorID
        Me.ProcessCreditNote = source.ProcessCreditNote
        Me.CreditNoteID = source.CreditNoteID
        Me.CheckBackOrder = source.CheckBackOrder
        Me.ReceivedQuantity = source.ReceivedQuantity
        Me.ReceivedValue = source.ReceivedValue
        Me.ReceiveOnTime = source.ReceiveOnTime
        Me.ItemCode = source.ItemCode
        Me.Description = source.Description
        Me.LocationSortOrder = source.LocationSortOrder
        Me.TravelPath = source.TravelPath
        Me.Group = source.Group
        Me.SubGroup = source.SubGroup
    End Sub
    
    ''' <summary>
    '''  Create a 
    '''    new 'SimpleOrderReceive' from a list of property values
    ''' </summary>
    Public Sub New(ByVal transactionSupplyOrderID As Long, ByVal transactionSupplyOrderDetailID As Long, ByVal iTransaction_num As Integer, ByVal itemID As Long, ByVal sItem_cd As String, ByVal sDescription As String, ByVal sUnit_cd As String, ByVal fOrdered_qty As Double, ByVal fBackOrder_qty As Double, ByVal vendorShippedQty As Double, ByVal authorisedOrderQty As Double, ByVal overReceive As Double, ByVal [short] As Double, ByVal damaged As Double, ByVal lowQuality As Double, ByVal overShelf As Double, ByVal comments As String, ByVal authorisedBy As String, ByVal invoiceNumber As String, ByVal applyDate As Date, ByVal originalApplyDate As Date?, ByVal vendorID As Long, ByVal processCreditNote As Boolean, ByVal creditNoteID As Long, ByVal checkBackOrder As Boolean, ByVal receivedQuantity As Double, ByVal receivedValue As Decimal, ByVal receiveOnTime As Boolean, ByVal itemCode As String, ByVal description As String, ByVal locationSortOrder As Long, ByVal travelPath As Long, ByVal group As String, ByVal subGroup As String)
        
        ' Assigns the backing fields directly and skips the setters, so there is no comparison and
        ' no change notification. _items stays Nothing, and Items is built from these values on
        ' its first read. Arguments are taken in the same order as the Items keys and
        ' PropertyInformation. The parameter [short] needs brackets because Short is a keyword.
        Me._transactionSupplyOrderID = transactionSupplyOrderID
        Me._transactionSupplyOrderDetailID = transactionSupplyOrderDetailID
        Me._iTransaction_num = iTransaction_num
        Me._itemID = itemID
        Me._sItem_cd = sItem_cd
        Me._sDescription = sDescription
        Me._sUnit_cd = sUnit_cd
        Me._fOrdered_qty = fOrdered_qty
        Me._fBackOrder_qty = fBackOrder_qty
        Me._vendorShippedQty = vendorShippedQty
        Me._authorisedOrderQty = authorisedOrderQty
        Me._overReceive = overReceive
        Me._short = [short]
        Me._damaged = damaged
        Me._lowQuality = lowQuality
        Me._overShelf = overShelf
        Me._comments = comments
        Me._authorisedBy = authorisedBy
        Me._invoiceNumber = invoiceNumber
        Me._applyDate = applyDate
        Me._originalApplyDate = originalApplyDate
        Me._vendorID = vendorID
        Me._processCreditNote = processCreditNote
        Me._creditNoteID = creditNoteID
        Me._checkBackOrder = checkBackOrder
        Me._receivedQuantity = receivedQuantity
        Me._receivedValue = receivedValue
        Me._receiveOnTime = receiveOnTime
        Me._itemCode = itemCode
        Me._description = description
        Me._locationSortOrder = locationSortOrder
        Me._travelPath = travelPath
        Me._group = group
        Me._subGroup = subGroup
    End Sub
    
    ''' <summary>
    '''  Create a 
    '''    new 'SimpleOrderReceive' from an IDataReader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Passes True, so the reader is closed once this one row is copied. A caller that needs
        ' further rows from the same reader must use the two-argument overload with False.
        Me.New(reader, True)
    End Sub
    
    ''' <summary>
    '''  Create a 
    '''    new 'SimpleOrderReceive' from an IDataReader, and close it if desired
    ''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		' Reads the reader's current row, so the caller must already have called Read and had it
		' return True. The third argument of each call is the fallback passed to DataHelper, such
		' as Long.MinValue for IDs. The numeric, date and boolean fallbacks are the same sentinels
		' that Empty assigns.
		_transactionSupplyOrderID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSupplyOrderID", Long.MinValue)
		_transactionSupplyOrderDetailID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionSupplyOrderDetailID", Long.MinValue)
		_iTransaction_num = DataHelper.TryGetValueFromReader(Of Integer)(reader, "iTransaction_num", Integer.MinValue)
		_itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
		' String columns fall back to Nothing here, whereas the dictionary constructor and Empty
		' use String.Empty, so code that tests these values for emptiness must allow for both.
		_sItem_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
		_sDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
		_sUnit_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sUnit_cd", Nothing)
		_fOrdered_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fOrdered_qty", Double.MinValue)
		_fBackOrder_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "fBackOrder_qty", Double.MinValue)
		_vendorShippedQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "VendorShippedQty", Double.MinValue)
		_authorisedOrderQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "AuthorisedOrderQty", Double.MinValue)
		_overReceive = DataHelper.TryGetValueFromReader(Of Double)(reader, "OverReceive", Double.MinValue)
		_short = DataHelper.TryGetValueFromReader(Of Double)(reader, "Short", Double.MinValue)
		_damaged = DataHelper.TryGetValueFromReader(Of Double)(reader, "Damaged", Double.MinValue)
		_lowQuality = DataHelper.TryGetValueFromReader(Of Double)(reader, "LowQuality", Double.MinValue)
		_overShelf = DataHelper.TryGetValueFromReader(Of Double)(reader, "OverShelf", Double.MinValue)
		_comments = DataHelper.TryGetValueFromReader(Of String)(reader, "Comments", Nothing)
		_authorisedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "AuthorisedBy", Nothing)
		_invoiceNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "InvoiceNumber", Nothing)
		' MxConstants.DATE_NULL is the ApplyDate sentinel in all three places that set one: this
		' constructor, the dictionary constructor and Empty.
		_applyDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "ApplyDate", MxConstants.DATE_NULL)
		' OriginalApplyDate is the only nullable field, so its fallback is a Date? with no value
		' rather than a sentinel date.
		_originalApplyDate = DataHelper.TryGetValueFromReader(Of Date?)(reader, "OriginalApplyDate", Nothing)
		_vendorID = DataHelper.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
		_processCreditNote = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ProcessCreditNote", False)
		_creditNoteID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CreditNoteID", Long.MinValue)
		_checkBackOrder = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "CheckBackOrder", False)
		_receivedQuantity = DataHelper.TryGetValueFromReader(Of Double)(reader, "ReceivedQuantity", Double.MinValue)
		' Decimal.MinValue is the sentinel for the money field, matching the value Empty assigns
		' to ReceivedValue.
		_receivedValue = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ReceivedValue", Decimal.MinValue)
		_receiveOnTime = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ReceiveOnTime", False)
		' These two reads are provisional: NewExtended, called below, overwrites both fields from
		' the sItem_cd and sDescription columns.
		_itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
		_description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
		_locationSortOrder = DataHelper.TryGetValueFromReader(Of Long)(reader, "LocationSortOrder", Long.MinValue)
		_travelPath = DataHelper.TryGetValueFromReader(Of Long)(reader, "TravelPath", Long.MinValue)
		_group = DataHelper.TryGetValueFromReader(Of String)(reader, "Group", Nothing)
		_subGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "SubGroup", Nothing)

		' Order matters here. NewExtended must run after the column loads above, because its
		' assignments are meant to replace _itemCode and _description. It must also run before
		' Close, because it still reads from the reader. Moving it ahead of the ItemCode and
		' Description reads would let those columns win instead.
		NewExtended(reader)
		' Only the values copied into fields outlive the close; the object keeps no reference to
		' the reader.
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub
    
    ''' <summary>
    '''  Create a 
    '''    new 'SimpleOrderReceive' from a dictionary of key-value pairs
    ''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		' Mirrors the reader constructor key for key with the same numeric, date and boolean
		' fallbacks. It does not call NewExtended, so ItemCode and Description come from their own
		' keys rather than from sItem_cd and sDescription. Like the reader path, it writes fields
		' directly, raises no notifications and leaves _items Nothing.
		_transactionSupplyOrderID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSupplyOrderID", Long.MinValue)
		_transactionSupplyOrderDetailID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSupplyOrderDetailID", Long.MinValue)
		_iTransaction_num = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "iTransaction_num", Integer.MinValue)
		_itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
		' Missing string keys fall back to String.Empty here, matching Empty; only the reader path
		' yields Nothing.
		_sItem_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sItem_cd", String.Empty)
		_sDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sDescription", String.Empty)
		_sUnit_cd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "sUnit_cd", String.Empty)
		_fOrdered_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fOrdered_qty", Double.MinValue)
		_fBackOrder_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "fBackOrder_qty", Double.MinValue)
		_vendorShippedQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VendorShippedQty", Double.MinValue)
		_authorisedOrderQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AuthorisedOrderQty", Double.MinValue)
		_overReceive = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OverReceive", Double.MinValue)
		_short = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Short", Double.MinValue)
		_damaged = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Damaged", Double.MinValue)
		_lowQuality = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "LowQuality", Double.MinValue)
		_overShelf = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "OverShelf", Double.MinValue)
		_comments = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Comments", String.Empty)
		_authorisedBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuthorisedBy", String.Empty)
		_invoiceNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "InvoiceNumber", String.Empty)
		_applyDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ApplyDate", MxConstants.DATE_NULL)
		' An absent key, or a key the helper cannot supply, leaves OriginalApplyDate without a
		' value rather than set to a sentinel.
		_originalApplyDate = DataHelper.TryGetValueFromDictionary(Of Date?)(dictionary, "OriginalApplyDate", Nothing)
		_vendorID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
		_processCreditNote = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ProcessCreditNote", False)
		_creditNoteID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CreditNoteID", Long.MinValue)
		_checkBackOrder = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "CheckBackOrder", False)
		_receivedQuantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ReceivedQuantity", Double.MinValue)
		_receivedValue = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReceivedValue", Decimal.MinValue)
		_receiveOnTime = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReceiveOnTime", False)
		_itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
		_description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		_locationSortOrder = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "LocationSortOrder", Long.MinValue)
		_travelPath = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TravelPath", Long.MinValue)
		_group = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Group", String.Empty)
		_subGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SubGroup", String.Empty)
	End Sub
    
#End Region

#Region "Empty property"
		''' <summary>
		''' Holds the shared Empty instance; it stays Nothing until Empty is first read and then
		''' keeps the same object.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As SimpleOrderReceive
#Region "Returns an instance of SimpleOrderReceive with all properties set to their 'empty' value"
		''' <summary>
		''' Every call after the first returns the same object, so any property changed through it
		''' is seen by all later callers of Empty.
		''' </summary>
		Public Shared ReadOnly Property [Empty]() As SimpleOrderReceive
			Get
				If _empty Is Nothing Then
					' The instance is filled completely in a local variable before being stored in
					' _empty, so a later read of Empty finds every sentinel already in place.
					Dim emptyInstance As New SimpleOrderReceive
					With emptyInstance
						' These assignments go through the setters, so each value that differs
						' from the fresh object's default is stored, cleared from the cache and
						' notified. Long.MinValue differs from 0 and is stored. ProcessCreditNote
						' = False equals the default False, so that assignment is skipped with the
						' same final result.
						.TransactionSupplyOrderID = Long.MinValue
						.TransactionSupplyOrderDetailID = Long.MinValue
						.iTransaction_num = Integer.MinValue
						.ItemID = Long.MinValue
						' Strings become String.Empty, not Nothing. The setter treats Nothing to
						' "" as a change, so these values are actually stored.
						.sItem_cd = String.Empty
						.sDescription = String.Empty
						.sUnit_cd = String.Empty
						.fOrdered_qty = Double.MinValue
						.fBackOrder_qty = Double.MinValue
						.VendorShippedQty = Double.MinValue
						.AuthorisedOrderQty = Double.MinValue
						.OverReceive = Double.MinValue
						.Short = Double.MinValue
						.Damaged = Double.MinValue
						.LowQuality = Double.MinValue
						.OverShelf = Double.MinValue
						.Comments = String.Empty
						.AuthorisedBy = String.Empty
						.InvoiceNumber = String.Empty
						.ApplyDate = MxConstants.DATE_NULL
						' The fresh object's OriginalApplyDate already has no value, so both
						' setter clauses are false and this assignment does nothing.
						.OriginalApplyDate = Nothing
						.VendorID = Long.MinValue
						.ProcessCreditNote = False
						.CreditNoteID = Long.MinValue
						.CheckBackOrder = False
						.ReceivedQuantity = Double.MinValue
						.ReceivedValue = Decimal.MinValue
						.ReceiveOnTime = False
						.ItemCode = String.Empty
						.Description = String.Empty
						.LocationSortOrder = Long.MinValue
						.TravelPath = Long.MinValue
						.Group = String.Empty
						.SubGroup = String.Empty
					End With
					' Only from this point does the shared field refer to the finished instance.
					_empty = emptyInstance
				End If

				Return _empty
			End Get
		End Property
#End Region
#End Region

#Region "PropertyInformation method - returns strongly-typed collection of PropertyInfos"
        
		''' <summary>
		''' Builds a new collection on every call by looking each property up by name, in the same
		''' order as the Items keys. Type.GetProperty returns Nothing for a name it cannot find, so
		''' renaming a property without updating its string adds Nothing instead of failing here.
		''' The computed Received property is not listed.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim properties As New PropertyInfoCollection
			Dim current As Type = GetType(SimpleOrderReceive)
			' GetProperty with only a name finds public instance or static properties, which
			' covers all these Overridable public properties.
			properties.Add(current.GetProperty("TransactionSupplyOrderID"))
			properties.Add(current.GetProperty("TransactionSupplyOrderDetailID"))
			properties.Add(current.GetProperty("iTransaction_num"))
			properties.Add(current.GetProperty("ItemID"))
			properties.Add(current.GetProperty("sItem_cd"))
			properties.Add(current.GetProperty("sDescription"))
			properties.Add(current.GetProperty("sUnit_cd"))
			properties.Add(current.GetProperty("fOrdered_qty"))
			properties.Add(current.GetProperty("fBackOrder_qty"))
			properties.Add(current.GetProperty("VendorShippedQty"))
			properties.Add(current.GetProperty("AuthorisedOrderQty"))
			properties.Add(current.GetProperty("OverReceive"))
			' The names are given without brackets, because the reflected names of Short and Group
			' carry none.
			properties.Add(current.GetProperty("Short"))
			properties.Add(current.GetProperty("Damaged"))
			properties.Add(current.GetProperty("LowQuality"))
			properties.Add(current.GetProperty("OverShelf"))
			properties.Add(current.GetProperty("Comments"))
			properties.Add(current.GetProperty("AuthorisedBy"))
			properties.Add(current.GetProperty("InvoiceNumber"))
			properties.Add(current.GetProperty("ApplyDate"))
			properties.Add(current.GetProperty("OriginalApplyDate"))
			properties.Add(current.GetProperty("VendorID"))
			properties.Add(current.GetProperty("ProcessCreditNote"))
			properties.Add(current.GetProperty("CreditNoteID"))
			properties.Add(current.GetProperty("CheckBackOrder"))
			properties.Add(current.GetProperty("ReceivedQuantity"))
			properties.Add(current.GetProperty("ReceivedValue"))
			properties.Add(current.GetProperty("ReceiveOnTime"))
			properties.Add(current.GetProperty("ItemCode"))
			properties.Add(current.GetProperty("Description"))
			properties.Add(current.GetProperty("LocationSortOrder"))
			properties.Add(current.GetProperty("TravelPath"))
			properties.Add(current.GetProperty("Group"))
			properties.Add(current.GetProperty("SubGroup"))

			' The caller owns the returned collection; altering it does not affect later calls,
			' which build their own.
			Return properties
		End Function

		''' <summary>
		''' Returns exactly the PropertyInformation list, so the properties mapped from a reader are
		''' the same 34, in the same order, and each call yields a separate new collection.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

End Class
