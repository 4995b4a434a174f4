Imports System
Imports System.Data
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Brinofen.Common.Extensions
Imports Brinofen.Common
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Reflection

Namespace Inventory.Ordering

    ''' <summary>
    ''' One line of a supply order being received. Every public setter raises a change event and
    ''' discards the Items cache, but only when the new value differs from the stored one. Numeric
    ''' fields use their type's MinValue to mark a value that was not loaded.
    ''' </summary>
    <Serializable()>
    Public Class ReceiveOrderDetail
        Inherits EntityBase

#Region "Private Fields"
        ''' <summary>
        ''' DebuggerBrowsableState.Never hides the backing fields from debugger variable windows, so
        ''' only the properties show there.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _transactionSupplyOrderDetailID As Long
        ''' <summary>
        ''' Held as Integer while the identifiers around it are Long. All three loading constructors
        ''' fall back to Integer.MinValue (-2147483648) for it, while New() leaves it at 0, so the
        ''' two ways of getting a blank record hold different values here.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _iTransaction_num As Integer
        ''' <summary>
        ''' Long identifier read from the VendorID column or key. Nothing in this class checks it
        ''' against any other record; it is stored, compared in its setter and copied into Items as
        ''' given.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _vendorID As Long
        ''' <summary>
        ''' Long identifier read from the EntityID column or key; a load without that column leaves
        ''' Long.MinValue, which is -9223372036854775808.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _entityID As Long
        ''' <summary>
        ''' Numeric item identifier, kept apart from the text codes in _sItem_cd and _itemCode; no
        ''' code here keeps the number and the codes in step.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _itemID As Long
        ''' <summary>
        ''' Text code loaded from the sItem_cd column or key. On the DataRow path NewExtended reads
        ''' the same column again into _itemCode, so after that load both fields start out equal.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _sItem_cd As String
        ''' <summary>
        ''' Loaded from sDescription; on the DataRow path its value is also copied into
        ''' _description, after which the two are independent and a setter on one leaves the other
        ''' alone.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _sDescription As String
        ''' <summary>
        ''' One of several unit texts held side by side with _sIVUnit_cd, _displayUnit, _receiveUnit
        ''' and _inventoryUnit; this class stores each as text and does no conversion between them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _sUnit_cd As String
        ''' <summary>
        ''' The quantity fields are Double, so 0.1 + 0.2 is held as 0.30000000000000004 and the
        ''' setter treats that as different from a stored 0.3.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fOrdered_qty As Double
        ''' <summary>
        ''' Held independently of _fOrdered_qty; nothing here limits it to the ordered amount, so
        ''' any Double, negative ones included, can be stored.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fToReceive_qty As Double
        ''' <summary>
        ''' Another independent Double quantity with Double.MinValue as its load fallback; that
        ''' value is about -1.8E308, far from any ordinary count.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fVendorShipped_qty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fOriginalOrder_qty As Double
        ''' <summary>
        ''' Separate from _fVendorShipped_qty; changing one raises only its own event and leaves the
        ''' other untouched.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fShipped_qty As Double
        ''' <summary>
        ''' Stored as Integer, not Boolean. After a load without the column it holds
        ''' Integer.MinValue, which is neither 0 nor 1, so a test written as OverReceive &lt;&gt; 0
        ''' reads that marker as set.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _overReceive As Integer
        ''' <summary>
        ''' Kept as its own field rather than worked out from the ordered and received amounts; a
        ''' new backorder figure has to be assigned explicitly.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fBackorder_qty As Double
        ''' <summary>
        ''' The class does not derive this from other quantities or from the conversion rates; it
        ''' holds whatever was loaded or assigned.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fInIVUnit_qty As Double
        ''' <summary>
        ''' Decimal, so an amount such as 0.10 is held exactly, unlike the Double quantities beside
        ''' it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _mSellUnitPrice_amt As Decimal
        ''' <summary>
        ''' Double like the other quantities, with Double.MinValue as the load fallback and 0 after
        ''' New().
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _returnedQty As Double
        ''' <summary>
        ''' Integer with Integer.MinValue as the load fallback; like _overReceive, that marker is
        ''' nonzero.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _alreadyShipped As Integer
        ''' <summary>
        ''' Integer rather than Boolean; the class attaches no meaning to its values and only
        ''' stores, compares and reports them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _enablePurchasePrice As Integer
        ''' <summary>
        ''' Integer-valued flag kept apart from _fTax_pc; the class never combines the two into a
        ''' taxed amount.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _iTaxableFlag As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _sIVUnit_cd As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _lotNumber As String
        ''' <summary>
        ''' Tax figure held as Double; no method in this class applies it to a price or to
        ''' _mExtended_amt.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _fTax_pc As Double
        ''' <summary>
        ''' One of the three flags combined by HasAlternativeItems; each starts False and falls back
        ''' to False on every load path, so False is both the default and the not-loaded state.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _genericItem As Boolean = False
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _replacementItem As Boolean = False
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _hasSubstititeItems As Boolean = False
        ''' <summary>
        ''' Decimal like the unit price, so an amount such as 12.345 keeps all three places; it is
        ''' stored, not computed from price and quantity.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _mExtended_amt As Decimal
        ''' <summary>
        ''' Paired by name with _displayConversionRate, but the class sets and stores the two
        ''' independently.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _displayUnit As String
        ''' <summary>
        ''' Starts at 1.0 rather than zero, so an instance made with New() holds the same rate that
        ''' every load path and Empty fall back to.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _displayConversionRate As Double = 1.0
        ''' <summary>
        ''' Short, so it ranges from -32768 to 32767; the load fallback Short.MinValue is -32768.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _receiveUnitID As Short
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _receiveUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _inventoryUnit As String
        ''' <summary>
        ''' Starts at 0 in New() and falls back to Double.MinValue when loaded, unlike
        ''' _displayConversionRate, which uses 1.0 for both.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _inventoryUnitConversionRate As Double
        ''' <summary>
        ''' Same fallback as _inventoryUnitConversionRate; only _displayConversionRate gets the
        ''' neutral 1.0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _receiveUnitConversionRate As Double
        ''' <summary>
        ''' Separate from _sItem_cd once loaded: setting ItemCode does not touch sItem_cd, nor the
        ''' reverse.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _description As String
        ''' <summary>
        ''' Sort key held as Long; the class never sorts by it itself, and a missing column leaves
        ''' Long.MinValue, which comes ahead of every real value in an ascending sort.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _locationSortOrder As Long
        ''' <summary>
        ''' Long like the sort keys; every loader falls back to Long.MinValue for it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _travelPath As Long
        ''' <summary>
        ''' Held under the name Group, which is also its column name, dictionary key and Items key.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _group As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _subGroup As String
        ''' <summary>
        ''' Last field in declaration order, and last in the constructor arguments, the load order,
        ''' Items and PropertyInformation; keeping these lists aligned makes a missed entry easy to
        ''' spot.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _vendorItemSortOrder As Long
        ''' <summary>
        ''' Backing store for Empty. As a Shared field it holds one instance per application domain,
        ''' created on first access.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As ReceiveOrderDetail
        ''' <summary>
        ''' Cache for Items; Nothing means it has to be rebuilt on the next read. Any setter that
        ''' changes a value resets it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region "Additional Properties"

        ''' <summary>
        ''' True when any of the three flags is set. It is worked out on every read and never
        ''' stored, and it is absent from Items and PropertyInformation. A row missing all three
        ''' columns loads each flag with the fallback False, which gives False here.
        ''' </summary>
        Public ReadOnly Property HasAlternativeItems As Boolean
            Get
                ' Reads go through the Overridable properties, not the fields, so a subclass
                ' override of any flag changes this result; OrElse stops at the first True, so
                ' later flags are not read then.
                Return Me.GenericItem OrElse Me.ReplacementItem OrElse Me.HasSubstititeItems
            End Get
        End Property

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Overridable: an override that does not call MyBase skips the field update, the cache
        ''' reset and the event together.
        ''' </summary>
        Public Overridable Property TransactionSupplyOrderDetailID As Long
            Get
                Return _transactionSupplyOrderDetailID
            End Get
            Set(ByVal value As Long)
                ' Long.Equals(Long) compares values, so assigning the current ID again does
                ' nothing at all.
                If Not _transactionSupplyOrderDetailID.Equals(value) Then
                    _transactionSupplyOrderDetailID = value
                    ' The cache is cleared before the event is raised, so a handler that reads
                    ' Items while handling it sees the new value. Every
                    ' setter below uses the same order.
                    ' Dropping the cached dictionary makes the next read of Items rebuild it from
                    ' the current fields. Every setter does this, and only when the value actually
                    ' changed.
                    _items = Nothing
                    ' The name is passed as a string literal, so renaming this property means
                    ' changing the literal here as well as the Items key and the
                    ' PropertyInformation entry.
                    OnPropertyChanged("TransactionSupplyOrderDetailID")
                End If
            End Set
        End Property

        Public Overridable Property iTransaction_num As Integer
            Get
                Return _iTransaction_num
            End Get
            Set(ByVal value As Integer)
                ' Integer.Equals compares by value; assigning Integer.MinValue over a loaded
                ' Integer.MinValue is no change and raises nothing.
                If Not _iTransaction_num.Equals(value) Then
                    _iTransaction_num = value
                    _items = Nothing
                    OnPropertyChanged("iTransaction_num")
                End If
            End Set
        End Property

        Public Overridable Property VendorID As Long
            Get
                Return _vendorID
            End Get
            Set(ByVal value As Long)
                If Not _vendorID.Equals(value) Then
                    _vendorID = value
                    _items = Nothing
                    ' Listeners receive only the name VendorID; no other property name is raised
                    ' for this change.
                    OnPropertyChanged("VendorID")
                End If
            End Set
        End Property

        Public Overridable Property EntityID As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                If Not _entityID.Equals(value) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property ItemID As Long
            Get
                Return _itemID
            End Get
            Set(ByVal value As Long)
                ' Changing ItemID does not reset the text codes or descriptions; a caller
                ' switching items has to assign those too.
                If Not _itemID.Equals(value) Then
                    _itemID = value
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' After a DataRow load this equals ItemCode, but a later assignment here leaves ItemCode
        ''' unchanged; setting B7 over A1 keeps ItemCode at A1.
        ''' </summary>
        Public Overridable Property sItem_cd As String
            Get
                Return _sItem_cd
            End Get
            Set(ByVal value As String)
                ' Two Nothing values count as equal here, and Equals is called only when both
                ' sides are non-null. The comparison is ordinal and case-sensitive, so changing
                ' "ea" to "EA" counts as a change. Assigning Nothing over String.Empty also counts
                ' as a change. Every String property below uses the same test.
                If (_sItem_cd Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sItem_cd.Equals(value) OrElse value Is Nothing AndAlso _sItem_cd IsNot Nothing) Then
                    _sItem_cd = value
                    _items = Nothing
                    OnPropertyChanged("sItem_cd")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same relation as sItem_cd: Description takes this value only at DataRow load time, never
        ''' on later changes.
        ''' </summary>
        Public Overridable Property sDescription As String
            Get
                Return _sDescription
            End Get
            Set(ByVal value As String)
                If (_sDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sDescription.Equals(value) OrElse value Is Nothing AndAlso _sDescription IsNot Nothing) Then
                    _sDescription = value
                    _items = Nothing
                    OnPropertyChanged("sDescription")
                End If
            End Set
        End Property

        Public Overridable Property sUnit_cd As String
            Get
                Return _sUnit_cd
            End Get
            Set(ByVal value As String)
                If (_sUnit_cd Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sUnit_cd.Equals(value) OrElse value Is Nothing AndAlso _sUnit_cd IsNot Nothing) Then
                    _sUnit_cd = value
                    _items = Nothing
                    OnPropertyChanged("sUnit_cd")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns Double.MinValue when loaded without its column; callers checking for a missing
        ''' quantity compare against that exact value.
        ''' </summary>
        Public Overridable Property fOrdered_qty As Double
            Get
                Return _fOrdered_qty
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, so assigning NaN again raises the
                ' event only the first time. Double.MinValue is stored and compared like any other
                ' number.
                If Not _fOrdered_qty.Equals(value) Then
                    _fOrdered_qty = value
                    _items = Nothing
                    OnPropertyChanged("fOrdered_qty")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Accepts any Double; nothing compares it with fOrdered_qty, fShipped_qty or OverReceive,
        ''' so receiving more than was ordered is not blocked here.
        ''' </summary>
        Public Overridable Property fToReceive_qty As Double
            Get
                Return _fToReceive_qty
            End Get
            Set(ByVal value As Double)
                If Not _fToReceive_qty.Equals(value) Then
                    _fToReceive_qty = value
                    _items = Nothing
                    OnPropertyChanged("fToReceive_qty")
                End If
            End Set
        End Property

        Public Overridable Property fVendorShipped_qty As Double
            Get
                Return _fVendorShipped_qty
            End Get
            Set(ByVal value As Double)
                If Not _fVendorShipped_qty.Equals(value) Then
                    _fVendorShipped_qty = value
                    _items = Nothing
                    OnPropertyChanged("fVendorShipped_qty")
                End If
            End Set
        End Property

        Public Overridable Property fOriginalOrder_qty As Double
            Get
                Return _fOriginalOrder_qty
            End Get
            Set(ByVal value As Double)
                If Not _fOriginalOrder_qty.Equals(value) Then
                    _fOriginalOrder_qty = value
                    _items = Nothing
                    OnPropertyChanged("fOriginalOrder_qty")
                End If
            End Set
        End Property

        Public Overridable Property fShipped_qty As Double
            Get
                Return _fShipped_qty
            End Get
            Set(ByVal value As Double)
                If Not _fShipped_qty.Equals(value) Then
                    _fShipped_qty = value
                    _items = Nothing
                    OnPropertyChanged("fShipped_qty")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same value test as the other Integer properties: 1 over 1 is no change, while 1 over 0
        ''' is one change and one event.
        ''' </summary>
        Public Overridable Property OverReceive As Integer
            Get
                Return _overReceive
            End Get
            Set(ByVal value As Integer)
                If Not _overReceive.Equals(value) Then
                    _overReceive = value
                    _items = Nothing
                    OnPropertyChanged("OverReceive")
                End If
            End Set
        End Property

        Public Overridable Property fBackorder_qty As Double
            Get
                Return _fBackorder_qty
            End Get
            Set(ByVal value As Double)
                ' Setting this does not adjust fOrdered_qty or fToReceive_qty; each quantity
                ' raises only its own event.
                If Not _fBackorder_qty.Equals(value) Then
                    _fBackorder_qty = value
                    _items = Nothing
                    OnPropertyChanged("fBackorder_qty")
                End If
            End Set
        End Property

        Public Overridable Property fInIVUnit_qty As Double
            Get
                Return _fInIVUnit_qty
            End Get
            Set(ByVal value As Double)
                If Not _fInIVUnit_qty.Equals(value) Then
                    _fInIVUnit_qty = value
                    _items = Nothing
                    OnPropertyChanged("fInIVUnit_qty")
                End If
            End Set
        End Property

        Public Overridable Property mSellUnitPrice_amt As Decimal
            Get
                Return _mSellUnitPrice_amt
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value, not scale. Setting 1.00 over a stored 1.0
                ' is therefore no change: no event is raised, and the stored value keeps its
                ' single decimal digit.
                If Not _mSellUnitPrice_amt.Equals(value) Then
                    ' Reached only when the numeric value differs: 2.51 over 2.5 stores 2.51,
                    ' raises one event and leaves mExtended_amt as it was.
                    _mSellUnitPrice_amt = value
                    _items = Nothing
                    OnPropertyChanged("mSellUnitPrice_amt")
                End If
            End Set
        End Property

        Public Overridable Property ReturnedQty As Double
            Get
                Return _returnedQty
            End Get
            Set(ByVal value As Double)
                If Not _returnedQty.Equals(value) Then
                    _returnedQty = value
                    _items = Nothing
                    OnPropertyChanged("ReturnedQty")
                End If
            End Set
        End Property

        Public Overridable Property AlreadyShipped As Integer
            Get
                Return _alreadyShipped
            End Get
            Set(ByVal value As Integer)
                ' After a load without the column this holds Integer.MinValue, so assigning 0 then
                ' counts as a change and raises AlreadyShipped.
                If Not _alreadyShipped.Equals(value) Then
                    _alreadyShipped = value
                    _items = Nothing
                    OnPropertyChanged("AlreadyShipped")
                End If
            End Set
        End Property

        Public Overridable Property EnablePurchasePrice As Integer
            Get
                Return _enablePurchasePrice
            End Get
            Set(ByVal value As Integer)
                If Not _enablePurchasePrice.Equals(value) Then
                    _enablePurchasePrice = value
                    _items = Nothing
                    OnPropertyChanged("EnablePurchasePrice")
                End If
            End Set
        End Property

        Public Overridable Property iTaxableFlag As Integer
            Get
                Return _iTaxableFlag
            End Get
            Set(ByVal value As Integer)
                If Not _iTaxableFlag.Equals(value) Then
                    _iTaxableFlag = value
                    _items = Nothing
                    OnPropertyChanged("iTaxableFlag")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored independently of sUnit_cd; setting one never copies into the other.
        ''' </summary>
        Public Overridable Property sIVUnit_cd As String
            Get
                Return _sIVUnit_cd
            End Get
            Set(ByVal value As String)
                If (_sIVUnit_cd Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _sIVUnit_cd.Equals(value) OrElse value Is Nothing AndAlso _sIVUnit_cd IsNot Nothing) Then
                    _sIVUnit_cd = value
                    _items = Nothing
                    OnPropertyChanged("sIVUnit_cd")
                End If
            End Set
        End Property

        Public Overridable Property LotNumber As String
            Get
                Return _lotNumber
            End Get
            Set(ByVal value As String)
                ' Assigning String.Empty over Nothing passes this test, so a record loaded from a
                ' row without a lot raises LotNumber when it is given an empty string.
                If (_lotNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lotNumber.Equals(value) OrElse value Is Nothing AndAlso _lotNumber IsNot Nothing) Then
                    _lotNumber = value
                    _items = Nothing
                    OnPropertyChanged("LotNumber")
                End If
            End Set
        End Property

        Public Overridable Property fTax_pc As Double
            Get
                Return _fTax_pc
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats 0 and negative zero as equal, so writing negative zero over
                ' 0 raises nothing.
                If Not _fTax_pc.Equals(value) Then
                    _fTax_pc = value
                    _items = Nothing
                    OnPropertyChanged("fTax_pc")
                End If
            End Set
        End Property

        Public Overridable Property GenericItem As Boolean
            Get
                Return _genericItem
            End Get
            Set(ByVal value As Boolean)
                ' Only the name GenericItem is raised. No event ever names HasAlternativeItems, so
                ' a listener bound to it has to refresh on GenericItem, ReplacementItem or
                ' HasSubstititeItems.
                If Not _genericItem.Equals(value) Then
                    _genericItem = value
                    _items = Nothing
                    OnPropertyChanged("GenericItem")
                End If
            End Set
        End Property

        Public Overridable Property ReplacementItem As Boolean
            Get
                Return _replacementItem
            End Get
            Set(ByVal value As Boolean)
                If Not _replacementItem.Equals(value) Then
                    _replacementItem = value
                    _items = Nothing
                    OnPropertyChanged("ReplacementItem")
                End If
            End Set
        End Property

        Public Overridable Property HasSubstititeItems As Boolean
            Get
                Return _hasSubstititeItems
            End Get
            Set(ByVal value As Boolean)
                If Not _hasSubstititeItems.Equals(value) Then
                    _hasSubstititeItems = value
                    _items = Nothing
                    OnPropertyChanged("HasSubstititeItems")
                End If
            End Set
        End Property

        Public Overridable Property mExtended_amt As Decimal
            Get
                Return _mExtended_amt
            End Get
            Set(ByVal value As Decimal)
                If Not _mExtended_amt.Equals(value) Then
                    _mExtended_amt = value
                    _items = Nothing
                    OnPropertyChanged("mExtended_amt")
                End If
            End Set
        End Property

        Public Overridable Property DisplayUnit As String
            Get
                Return _displayUnit
            End Get
            Set(ByVal value As String)
                If (_displayUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _displayUnit.Equals(value) OrElse value Is Nothing AndAlso _displayUnit IsNot Nothing) Then
                    _displayUnit = value
                    _items = Nothing
                    OnPropertyChanged("DisplayUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Any Double is accepted, including 0 and negatives; the 1.0 used by the loaders is only a
        ''' fallback, not a lower bound.
        ''' </summary>
        Public Overridable Property DisplayConversionRate As Double
            Get
                Return _displayConversionRate
            End Get
            Set(ByVal value As Double)
                If Not _displayConversionRate.Equals(value) Then
                    _displayConversionRate = value
                    _items = Nothing
                    OnPropertyChanged("DisplayConversionRate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Takes a Short, so a caller holding an Integer needs CShort, which throws
        ''' OverflowException for values outside -32768 to 32767.
        ''' </summary>
        Public Overridable Property ReceiveUnitID As Short
            Get
                Return _receiveUnitID
            End Get
            Set(ByVal value As Short)
                If Not _receiveUnitID.Equals(value) Then
                    _receiveUnitID = value
                    _items = Nothing
                    OnPropertyChanged("ReceiveUnitID")
                End If
            End Set
        End Property

        Public Overridable Property ReceiveUnit As String
            Get
                Return _receiveUnit
            End Get
            Set(ByVal value As String)
                If (_receiveUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _receiveUnit.Equals(value) OrElse value Is Nothing AndAlso _receiveUnit IsNot Nothing) Then
                    _receiveUnit = value
                    _items = Nothing
                    OnPropertyChanged("ReceiveUnit")
                End If
            End Set
        End Property

        Public Overridable Property InventoryUnit As String
            Get
                Return _inventoryUnit
            End Get
            Set(ByVal value As String)
                If (_inventoryUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value) OrElse value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                    _inventoryUnit = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnit")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starts at 0 after New(); dividing by it before a value is assigned gives Infinity or NaN
        ''' rather than an exception, as Double division does.
        ''' </summary>
        Public Overridable Property InventoryUnitConversionRate As Double
            Get
                Return _inventoryUnitConversionRate
            End Get
            Set(ByVal value As Double)
                If Not _inventoryUnitConversionRate.Equals(value) Then
                    _inventoryUnitConversionRate = value
                    _items = Nothing
                    OnPropertyChanged("InventoryUnitConversionRate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Independent of DisplayConversionRate and InventoryUnitConversionRate; changing one
        ''' raises no event for the others.
        ''' </summary>
        Public Overridable Property ReceiveUnitConversionRate As Double
            Get
                Return _receiveUnitConversionRate
            End Get
            Set(ByVal value As Double)
                If Not _receiveUnitConversionRate.Equals(value) Then
                    _receiveUnitConversionRate = value
                    _items = Nothing
                    OnPropertyChanged("ReceiveUnitConversionRate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting this leaves sItem_cd alone, so after a DataRow load the two can drift apart, for
        ''' example A1 in sItem_cd and A1-X here.
        ''' </summary>
        Public Overridable Property ItemCode As String
            Get
                Return _itemCode
            End Get
            Set(ByVal value As String)
                If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value) OrElse value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                    _itemCode = value
                    _items = Nothing
                    OnPropertyChanged("ItemCode")
                End If
            End Set
        End Property

        Public Overridable Property Description As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso _description IsNot Nothing) Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds Long.MinValue after a load without the column and is compared by value like the
        ''' other Long properties.
        ''' </summary>
        Public Overridable Property LocationSortOrder As Long
            Get
                Return _locationSortOrder
            End Get
            Set(ByVal value As Long)
                If Not _locationSortOrder.Equals(value) Then
                    _locationSortOrder = value
                    _items = Nothing
                    OnPropertyChanged("LocationSortOrder")
                End If
            End Set
        End Property

        Public Overridable Property TravelPath As Long
            Get
                Return _travelPath
            End Get
            Set(ByVal value As Long)
                If Not _travelPath.Equals(value) Then
                    _travelPath = value
                    _items = Nothing
                    OnPropertyChanged("TravelPath")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Text read from the Group column or key in all three loaders.
        ''' </summary>
        Public Overridable Property Group As String
            Get
                Return _group
            End Get
            Set(ByVal value As String)
                If (_group Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _group.Equals(value) OrElse value Is Nothing AndAlso _group IsNot Nothing) Then
                    _group = value
                    _items = Nothing
                    OnPropertyChanged("Group")
                End If
            End Set
        End Property

        Public Overridable Property SubGroup As String
            Get
                Return _subGroup
            End Get
            Set(ByVal value As String)
                If (_subGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _subGroup.Equals(value) OrElse value Is Nothing AndAlso _subGroup IsNot Nothing) Then
                    _subGroup = value
                    _items = Nothing
                    OnPropertyChanged("SubGroup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Last of the persisted properties; a property added after it needs matching entries in
        ''' every constructor, Items, Empty and PropertyInformation.
        ''' </summary>
        Public Overridable Property VendorItemSortOrder As Long
            Get
                Return _vendorItemSortOrder
            End Get
            Set(ByVal value As Long)
                If Not _vendorItemSortOrder.Equals(value) Then
                    _vendorItemSortOrder = value
                    _items = Nothing
                    OnPropertyChanged("VendorItemSortOrder")
                End If
            End Set
        End Property

#End Region

#Region "Public Constructors"
        ''' <summary>
        ''' Leaves fields at their type defaults (0, Nothing, False), with DisplayConversionRate at
        ''' 1.0. This differs from Empty, where numbers are MinValue and text is String.Empty.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Copies every argument into its field with no checks and no events. Many adjacent
        ''' parameters share a type, such as the Double quantities and the String units, so two
        ''' swapped arguments still compile and load without error.
        ''' </summary>
        Public Sub New( _
            ByVal transactionSupplyOrderDetailID As Long, ByVal iTransaction_num As Integer, ByVal vendorID As Long, ByVal entityID As Long, ByVal itemID As Long, _
            ByVal sItem_cd As String, ByVal sDescription As String, ByVal sUnit_cd As String, ByVal fOrdered_qty As Double, ByVal fToReceive_qty As Double, _
            ByVal fVendorShipped_qty As Double, ByVal fOriginalOrder_qty As Double, ByVal fShipped_qty As Double, ByVal overReceive As Integer, ByVal fBackorder_qty As Double, _
            ByVal fInIVUnit_qty As Double, ByVal mSellUnitPrice_amt As Decimal, ByVal returnedQty As Double, ByVal alreadyShipped As Integer, ByVal enablePurchasePrice As Integer, _
            ByVal iTaxableFlag As Integer, ByVal sIVUnit_cd As String, ByVal lotNumber As String, ByVal fTax_pc As Double, ByVal genericItem As Boolean, ByVal replacementItem As Boolean, _
            ByVal hasSubstititeItems As Boolean, ByVal mExtended_amt As Decimal, ByVal displayUnit As String, ByVal displayConversionRate As Double, ByVal receiveUnitID As Short, _
            ByVal receiveUnit As String, ByVal inventoryUnit As String, ByVal inventoryUnitConversionRate As Double, ByVal receiveUnitConversionRate As Double, ByVal itemCode As String, _
            ByVal description As String, ByVal locationSortOrder As Long, ByVal travelPath As Long, ByVal group As String, ByVal subGroup As String, ByVal vendorItemSortOrder As Long)
            ' Argument order follows field order; for example the eighth and ninth arguments are
            ' sUnit_cd and fOrdered_qty.
            _transactionSupplyOrderDetailID = transactionSupplyOrderDetailID
            _iTransaction_num = iTransaction_num
            _vendorID = vendorID
            _entityID = entityID
            _itemID = itemID
            ' Text arguments are stored as passed, so Nothing and String.Empty both survive
            ' unchanged and later compare as different in the setters.
            _sItem_cd = sItem_cd
            _sDescription = sDescription
            _sUnit_cd = sUnit_cd
            _fOrdered_qty = fOrdered_qty
            _fToReceive_qty = fToReceive_qty
            _fVendorShipped_qty = fVendorShipped_qty
            _fOriginalOrder_qty = fOriginalOrder_qty
            _fShipped_qty = fShipped_qty
            _overReceive = overReceive
            _fBackorder_qty = fBackorder_qty
            _fInIVUnit_qty = fInIVUnit_qty
            ' The Decimal is stored with its scale, so 2.50 passed here keeps two decimal places.
            _mSellUnitPrice_amt = mSellUnitPrice_amt
            _returnedQty = returnedQty
            _alreadyShipped = alreadyShipped
            _enablePurchasePrice = enablePurchasePrice
            _iTaxableFlag = iTaxableFlag
            _sIVUnit_cd = sIVUnit_cd
            _lotNumber = lotNumber
            _fTax_pc = fTax_pc
            _genericItem = genericItem
            _replacementItem = replacementItem
            _hasSubstititeItems = hasSubstititeItems
            _mExtended_amt = mExtended_amt
            _displayUnit = displayUnit
            ' No 1.0 fallback applies on this path: passing 0 stores 0, whereas the loaders
            ' substitute 1.0 only when the column is missing.
            _displayConversionRate = displayConversionRate
            _receiveUnitID = receiveUnitID
            _receiveUnit = receiveUnit
            _inventoryUnit = inventoryUnit
            _inventoryUnitConversionRate = inventoryUnitConversionRate
            _receiveUnitConversionRate = receiveUnitConversionRate
            ' itemCode is taken as passed; this constructor does not copy sItem_cd into it.
            _itemCode = itemCode
            _description = description
            _locationSortOrder = locationSortOrder
            _travelPath = travelPath
            _group = group
            _subGroup = subGroup
            _vendorItemSortOrder = vendorItemSortOrder
        End Sub

        ''' <summary>
        ''' Reads one row and then calls NewExtended. Fields are set directly, so no change event is
        ''' raised during loading.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)

            ' The third argument is the fallback handed to DataHelper. It is the type's MinValue
            ' for numbers, Nothing for text, False for the three flags and 1.0 for
            ' DisplayConversionRate. This keeps a real zero distinguishable from the fallback.
            _transactionSupplyOrderDetailID = DataHelper.TryGetValueFromRow(row, "TransactionSupplyOrderDetailID", Long.MinValue)
            ' Numeric reads need no type argument, since Integer.MinValue as the fallback sets the
            ' result type.
            _iTransaction_num = DataHelper.TryGetValueFromRow(row, "iTransaction_num", Integer.MinValue)
            _vendorID = DataHelper.TryGetValueFromRow(row, "VendorID", Long.MinValue)
            _entityID = DataHelper.TryGetValueFromRow(row, "EntityID", Long.MinValue)
            _itemID = DataHelper.TryGetValueFromRow(row, "ItemID", Long.MinValue)
            ' Nothing has no type of its own, so the String type argument is written out rather
            ' than taken from the fallback.
            _sItem_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
            _sDescription = DataHelper.TryGetValueFromRow(Of String)(row, "sDescription", Nothing)
            _sUnit_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sUnit_cd", Nothing)
            ' Double.MinValue + 5 still equals Double.MinValue, because 5 is far below the
            ' precision at that magnitude, so adding a small real quantity to an unloaded one
            ' leaves the sum at the marker.
            _fOrdered_qty = DataHelper.TryGetValueFromRow(row, "fOrdered_qty", Double.MinValue)
            _fToReceive_qty = DataHelper.TryGetValueFromRow(row, "fToReceive_qty", Double.MinValue)
            _fVendorShipped_qty = DataHelper.TryGetValueFromRow(row, "fVendorShipped_qty", Double.MinValue)
            _fOriginalOrder_qty = DataHelper.TryGetValueFromRow(row, "fOriginalOrder_qty", Double.MinValue)
            _fShipped_qty = DataHelper.TryGetValueFromRow(row, "fShipped_qty", Double.MinValue)
            ' Integer fields take Integer.MinValue as their fallback, so each fallback has the
            ' same type as its field.
            _overReceive = DataHelper.TryGetValueFromRow(row, "OverReceive", Integer.MinValue)
            _fBackorder_qty = DataHelper.TryGetValueFromRow(row, "fBackorder_qty", Double.MinValue)
            _fInIVUnit_qty = DataHelper.TryGetValueFromRow(row, "fInIVUnit_qty", Double.MinValue)
            ' Decimal.MinValue marks a missing price, so a genuine price of zero stays
            ' distinguishable from an absent one.
            _mSellUnitPrice_amt = DataHelper.TryGetValueFromRow(row, "mSellUnitPrice_amt", Decimal.MinValue)
            _returnedQty = DataHelper.TryGetValueFromRow(row, "ReturnedQty", Double.MinValue)
            _alreadyShipped = DataHelper.TryGetValueFromRow(row, "AlreadyShipped", Integer.MinValue)
            _enablePurchasePrice = DataHelper.TryGetValueFromRow(row, "EnablePurchasePrice", Integer.MinValue)
            _iTaxableFlag = DataHelper.TryGetValueFromRow(row, "iTaxableFlag", Integer.MinValue)
            _sIVUnit_cd = DataHelper.TryGetValueFromRow(Of String)(row, "sIVUnit_cd", Nothing)
            _lotNumber = DataHelper.TryGetValueFromRow(Of String)(row, "LotNumber", Nothing)
            _fTax_pc = DataHelper.TryGetValueFromRow(row, "fTax_pc", Double.MinValue)
            ' Flags fall back to False, so a row lacking GenericItem loads the same as one holding
            ' False; they have no not-loaded marker.
            _genericItem = DataHelper.TryGetValueFromRow(row, "GenericItem", False)
            _replacementItem = DataHelper.TryGetValueFromRow(row, "ReplacementItem", False)
            _hasSubstititeItems = DataHelper.TryGetValueFromRow(row, "HasSubstititeItems", False)
            _mExtended_amt = DataHelper.TryGetValueFromRow(row, "mExtended_amt", Decimal.MinValue)
            _displayUnit = DataHelper.TryGetValueFromRow(Of String)(row, "DisplayUnit", Nothing)
            ' The fallback is 1.0 rather than a MinValue marker. It matches the field initializer,
            ' the reader and dictionary constructors, and Empty.
            _displayConversionRate = DataHelper.TryGetValueFromRow(row, "DisplayConversionRate", 1.0)
            ' Short.MinValue, -32768, is the marker for ReceiveUnitID.
            _receiveUnitID = DataHelper.TryGetValueFromRow(row, "ReceiveUnitID", Short.MinValue)
            _receiveUnit = DataHelper.TryGetValueFromRow(Of String)(row, "ReceiveUnit", Nothing)
            _inventoryUnit = DataHelper.TryGetValueFromRow(Of String)(row, "InventoryUnit", Nothing)
            ' Conversion rates fall back to Double.MinValue, so multiplying a quantity of 2 by a
            ' missing rate gives negative infinity rather than leaving 2, as 1.0 would.
            _inventoryUnitConversionRate = DataHelper.TryGetValueFromRow(row, "InventoryUnitConversionRate", Double.MinValue)
            _receiveUnitConversionRate = DataHelper.TryGetValueFromRow(row, "ReceiveUnitConversionRate", Double.MinValue)
            _itemCode = DataHelper.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
            _description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
            _locationSortOrder = DataHelper.TryGetValueFromRow(row, "LocationSortOrder", Long.MinValue)
            _travelPath = DataHelper.TryGetValueFromRow(row, "TravelPath", Long.MinValue)
            ' The column is named Group and read by string; the reader and dictionary loaders use
            ' the same name.
            _group = DataHelper.TryGetValueFromRow(Of String)(row, "Group", Nothing)
            _subGroup = DataHelper.TryGetValueFromRow(Of String)(row, "SubGroup", Nothing)
            _vendorItemSortOrder = DataHelper.TryGetValueFromRow(row, "VendorItemSortOrder", Long.MinValue)
            ' This call runs after the columns above, so for a DataRow, ItemCode and Description
            ' end up holding the sItem_cd and sDescription values, and the row's own ItemCode and
            ' Description columns are overwritten. The reader and dictionary constructors do not
            ' make this call, so the same data can give a different ItemCode and Description
            ' depending on which constructor loaded it.
            NewExtended(row)

        End Sub
        ''' <summary>
        ''' Closes the reader after taking one record. Use the two-argument form with False when
        ''' more records will be read from the same reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            ' Me.New has to be the first statement of a VB constructor, so this overload only
            ' forwards and runs nothing before it.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the record the reader is already positioned on. Read is not called here, so the
        ''' caller must advance the reader first, and only the current record's values are taken.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' Column names are the same strings as in the DataRow constructor and the Items keys;
            ' a column renamed in the query must be renamed in all three places.
            _transactionSupplyOrderDetailID = DataHelper.TryGetValueFromReader(reader, "TransactionSupplyOrderDetailID", Long.MinValue)
            _iTransaction_num = DataHelper.TryGetValueFromReader(reader, "iTransaction_num", Integer.MinValue)
            _vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
            _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
            _itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Long.MinValue)
            _sItem_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
            _sDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
            _sUnit_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sUnit_cd", Nothing)
            _fOrdered_qty = DataHelper.TryGetValueFromReader(reader, "fOrdered_qty", Double.MinValue)
            _fToReceive_qty = DataHelper.TryGetValueFromReader(reader, "fToReceive_qty", Double.MinValue)
            _fVendorShipped_qty = DataHelper.TryGetValueFromReader(reader, "fVendorShipped_qty", Double.MinValue)
            _fOriginalOrder_qty = DataHelper.TryGetValueFromReader(reader, "fOriginalOrder_qty", Double.MinValue)
            _fShipped_qty = DataHelper.TryGetValueFromReader(reader, "fShipped_qty", Double.MinValue)
            _overReceive = DataHelper.TryGetValueFromReader(reader, "OverReceive", Integer.MinValue)
            _fBackorder_qty = DataHelper.TryGetValueFromReader(reader, "fBackorder_qty", Double.MinValue)
            _fInIVUnit_qty = DataHelper.TryGetValueFromReader(reader, "fInIVUnit_qty", Double.MinValue)
            _mSellUnitPrice_amt = DataHelper.TryGetValueFromReader(reader, "mSellUnitPrice_amt", Decimal.MinValue)
            _returnedQty = DataHelper.TryGetValueFromReader(reader, "ReturnedQty", Double.MinValue)
            _alreadyShipped = DataHelper.TryGetValueFromReader(reader, "AlreadyShipped", Integer.MinValue)
            _enablePurchasePrice = DataHelper.TryGetValueFromReader(reader, "EnablePurchasePrice", Integer.MinValue)
            _iTaxableFlag = DataHelper.TryGetValueFromReader(reader, "iTaxableFlag", Integer.MinValue)
            _sIVUnit_cd = DataHelper.TryGetValueFromReader(Of String)(reader, "sIVUnit_cd", Nothing)
            _lotNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "LotNumber", Nothing)
            _fTax_pc = DataHelper.TryGetValueFromReader(reader, "fTax_pc", Double.MinValue)
            _genericItem = DataHelper.TryGetValueFromReader(reader, "GenericItem", False)
            _replacementItem = DataHelper.TryGetValueFromReader(reader, "ReplacementItem", False)
            _hasSubstititeItems = DataHelper.TryGetValueFromReader(reader, "HasSubstititeItems", False)
            _mExtended_amt = DataHelper.TryGetValueFromReader(reader, "mExtended_amt", Decimal.MinValue)
            _displayUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "DisplayUnit", Nothing)
            ' Same 1.0 fallback as the DataRow path, so a record without the column reads as a
            ' rate of one.
            _displayConversionRate = DataHelper.TryGetValueFromReader(reader, "DisplayConversionRate", 1.0)
            _receiveUnitID = DataHelper.TryGetValueFromReader(reader, "ReceiveUnitID", Short.MinValue)
            _receiveUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "ReceiveUnit", Nothing)
            _inventoryUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "InventoryUnit", Nothing)
            _inventoryUnitConversionRate = DataHelper.TryGetValueFromReader(reader, "InventoryUnitConversionRate", Double.MinValue)
            _receiveUnitConversionRate = DataHelper.TryGetValueFromReader(reader, "ReceiveUnitConversionRate", Double.MinValue)
            ' For a record with sItem_cd A1 and ItemCode B2, this path keeps ItemCode B2, where
            ' the DataRow path would give A1.
            _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
            _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            _locationSortOrder = DataHelper.TryGetValueFromReader(reader, "LocationSortOrder", Long.MinValue)
            _travelPath = DataHelper.TryGetValueFromReader(reader, "TravelPath", Long.MinValue)
            _group = DataHelper.TryGetValueFromReader(Of String)(reader, "Group", Nothing)
            _subGroup = DataHelper.TryGetValueFromReader(Of String)(reader, "SubGroup", Nothing)
            _vendorItemSortOrder = DataHelper.TryGetValueFromReader(reader, "VendorItemSortOrder", Long.MinValue)

            ' With closeAfterRead set to False, the reader is left open and not advanced, and
            ' closing it is the caller's job.
            If closeAfterRead Then
                ' After Close, no further records can be read from this reader.
                reader.Close()
            End If

        End Sub

        ''' <summary>
        ''' Unlike the DataRow and reader paths, text fields fall back to String.Empty rather than
        ''' Nothing, so the same missing value loads as "" here and as Nothing there. Keys use the
        ''' same names as the columns, and NewExtended is not applied.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Numeric fallbacks match the other loaders, so only the text fields differ between
            ' paths.
            _transactionSupplyOrderDetailID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSupplyOrderDetailID", Long.MinValue)
            _iTransaction_num = DataHelper.TryGetValueFromDictionary(dictionary, "iTransaction_num", Integer.MinValue)
            _vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
            _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
            _itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Long.MinValue)
            ' The text fallback here is String.Empty, which matches Empty but not the DataRow or
            ' reader constructors.
            _sItem_cd = DataHelper.TryGetValueFromDictionary(dictionary, "sItem_cd", String.Empty)
            ' String.Empty as the fallback also sets the result type, so no Of String is needed
            ' here as it is in the other loaders.
            _sDescription = DataHelper.TryGetValueFromDictionary(dictionary, "sDescription", String.Empty)
            _sUnit_cd = DataHelper.TryGetValueFromDictionary(dictionary, "sUnit_cd", String.Empty)
            _fOrdered_qty = DataHelper.TryGetValueFromDictionary(dictionary, "fOrdered_qty", Double.MinValue)
            _fToReceive_qty = DataHelper.TryGetValueFromDictionary(dictionary, "fToReceive_qty", Double.MinValue)
            _fVendorShipped_qty = DataHelper.TryGetValueFromDictionary(dictionary, "fVendorShipped_qty", Double.MinValue)
            _fOriginalOrder_qty = DataHelper.TryGetValueFromDictionary(dictionary, "fOriginalOrder_qty", Double.MinValue)
            _fShipped_qty = DataHelper.TryGetValueFromDictionary(dictionary, "fShipped_qty", Double.MinValue)
            _overReceive = DataHelper.TryGetValueFromDictionary(dictionary, "OverReceive", Integer.MinValue)
            _fBackorder_qty = DataHelper.TryGetValueFromDictionary(dictionary, "fBackorder_qty", Double.MinValue)
            _fInIVUnit_qty = DataHelper.TryGetValueFromDictionary(dictionary, "fInIVUnit_qty", Double.MinValue)
            _mSellUnitPrice_amt = DataHelper.TryGetValueFromDictionary(dictionary, "mSellUnitPrice_amt", Decimal.MinValue)
            _returnedQty = DataHelper.TryGetValueFromDictionary(dictionary, "ReturnedQty", Double.MinValue)
            _alreadyShipped = DataHelper.TryGetValueFromDictionary(dictionary, "AlreadyShipped", Integer.MinValue)
            _enablePurchasePrice = DataHelper.TryGetValueFromDictionary(dictionary, "EnablePurchasePrice", Integer.MinValue)
            _iTaxableFlag = DataHelper.TryGetValueFromDictionary(dictionary, "iTaxableFlag", Integer.MinValue)
            _sIVUnit_cd = DataHelper.TryGetValueFromDictionary(dictionary, "sIVUnit_cd", String.Empty)
            _lotNumber = DataHelper.TryGetValueFromDictionary(dictionary, "LotNumber", String.Empty)
            _fTax_pc = DataHelper.TryGetValueFromDictionary(dictionary, "fTax_pc", Double.MinValue)
            ' Flags fall back to False here too, as on every other path.
            _genericItem = DataHelper.TryGetValueFromDictionary(dictionary, "GenericItem", False)
            _replacementItem = DataHelper.TryGetValueFromDictionary(dictionary, "ReplacementItem", False)
            _hasSubstititeItems = DataHelper.TryGetValueFromDictionary(dictionary, "HasSubstititeItems", False)
            _mExtended_amt = DataHelper.TryGetValueFromDictionary(dictionary, "mExtended_amt", Decimal.MinValue)
            _displayUnit = DataHelper.TryGetValueFromDictionary(dictionary, "DisplayUnit", String.Empty)
            _displayConversionRate = DataHelper.TryGetValueFromDictionary(dictionary, "DisplayConversionRate", 1.0)
            _receiveUnitID = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveUnitID", Short.MinValue)
            _receiveUnit = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveUnit", String.Empty)
            _inventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
            _inventoryUnitConversionRate = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnitConversionRate", Double.MinValue)
            _receiveUnitConversionRate = DataHelper.TryGetValueFromDictionary(dictionary, "ReceiveUnitConversionRate", Double.MinValue)
            _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
            _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
            _locationSortOrder = DataHelper.TryGetValueFromDictionary(dictionary, "LocationSortOrder", Long.MinValue)
            _travelPath = DataHelper.TryGetValueFromDictionary(dictionary, "TravelPath", Long.MinValue)
            _group = DataHelper.TryGetValueFromDictionary(dictionary, "Group", String.Empty)
            _subGroup = DataHelper.TryGetValueFromDictionary(dictionary, "SubGroup", String.Empty)
            ' No reader to close and no NewExtended call follow, so the instance is complete once
            ' this last key is read.
            _vendorItemSortOrder = DataHelper.TryGetValueFromDictionary(dictionary, "VendorItemSortOrder", Long.MinValue)
        End Sub

#End Region

        ''' <summary>
        ''' Copies sItem_cd and sDescription from the row into _itemCode and _description through
        ''' MxDataUtility, passing Nothing as the fallback. Only the DataRow constructor calls it.
        ''' It must stay last there, or a later read of the ItemCode and Description columns would
        ''' undo it.
        ''' </summary>
        Private Sub NewExtended(ByVal row As DataRow)
            ' If the row lacks sItem_cd, the Nothing fallback is written here, replacing any text
            ' the ItemCode column supplied a moment earlier.
            _itemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
            ' The same holds for Description: a row without sDescription ends with Description set
            ' to Nothing.
            _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "sDescription", Nothing)
        End Sub

        ''' <summary>
        ''' Built on first read and returned as the same instance until a setter changes a value.
        ''' Each entry holds the field value as it was at build time, boxed for value types. A
        ''' caller that keeps the dictionary across a property change keeps the old values, and
        ''' editing the dictionary does not change the fields. The keys are the same names the
        ''' constructors read as columns. XmlIgnore keeps this property out of XML serialization.
        ''' </summary>
        <XmlIgnore()>
        Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
            Get
                ' Constructors assign fields directly and leave _items as Nothing, so the first
                ' read after construction always builds a new dictionary.
                If _items Is Nothing Then
                    ' Built with the default comparer, so keys are case-sensitive: a lookup for
                    ' itemcode does not find the ItemCode entry, and reading an absent key through
                    ' the indexer throws KeyNotFoundException.
                    _items = New Dictionary(Of String, Object)()
                    ' Add throws ArgumentException on a repeated key, so each name can appear only
                    ' once in this list.
                    _items.Add("TransactionSupplyOrderDetailID", _transactionSupplyOrderDetailID)
                    _items.Add("iTransaction_num", _iTransaction_num)
                    _items.Add("VendorID", _vendorID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("ItemID", _itemID)
                    ' Text fields go in as stored, so an entry can be Nothing or String.Empty
                    ' depending on which constructor loaded the record.
                    _items.Add("sItem_cd", _sItem_cd)
                    _items.Add("sDescription", _sDescription)
                    _items.Add("sUnit_cd", _sUnit_cd)
                    _items.Add("fOrdered_qty", _fOrdered_qty)
                    _items.Add("fToReceive_qty", _fToReceive_qty)
                    _items.Add("fVendorShipped_qty", _fVendorShipped_qty)
                    _items.Add("fOriginalOrder_qty", _fOriginalOrder_qty)
                    _items.Add("fShipped_qty", _fShipped_qty)
                    _items.Add("OverReceive", _overReceive)
                    _items.Add("fBackorder_qty", _fBackorder_qty)
                    _items.Add("fInIVUnit_qty", _fInIVUnit_qty)
                    ' Boxed as Decimal; DirectCast of this entry to Double throws
                    ' InvalidCastException, since unboxing needs the exact type.
                    _items.Add("mSellUnitPrice_amt", _mSellUnitPrice_amt)
                    _items.Add("ReturnedQty", _returnedQty)
                    _items.Add("AlreadyShipped", _alreadyShipped)
                    _items.Add("EnablePurchasePrice", _enablePurchasePrice)
                    _items.Add("iTaxableFlag", _iTaxableFlag)
                    _items.Add("sIVUnit_cd", _sIVUnit_cd)
                    _items.Add("LotNumber", _lotNumber)
                    _items.Add("fTax_pc", _fTax_pc)
                    ' Only the three stored flags go in; HasAlternativeItems has no entry and has
                    ' to be computed from these.
                    _items.Add("GenericItem", _genericItem)
                    _items.Add("ReplacementItem", _replacementItem)
                    _items.Add("HasSubstititeItems", _hasSubstititeItems)
                    _items.Add("mExtended_amt", _mExtended_amt)
                    _items.Add("DisplayUnit", _displayUnit)
                    _items.Add("DisplayConversionRate", _displayConversionRate)
                    ' Boxed as Short: DirectCast of this entry to Integer throws
                    ' InvalidCastException, while CInt converts it.
                    _items.Add("ReceiveUnitID", _receiveUnitID)
                    _items.Add("ReceiveUnit", _receiveUnit)
                    _items.Add("InventoryUnit", _inventoryUnit)
                    _items.Add("InventoryUnitConversionRate", _inventoryUnitConversionRate)
                    _items.Add("ReceiveUnitConversionRate", _receiveUnitConversionRate)
                    ' Holds the field as it was when the cache was built; on the DataRow path that
                    ' is the sItem_cd text.
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Description", _description)
                    _items.Add("LocationSortOrder", _locationSortOrder)
                    _items.Add("TravelPath", _travelPath)
                    _items.Add("Group", _group)
                    _items.Add("SubGroup", _subGroup)
                    _items.Add("VendorItemSortOrder", _vendorItemSortOrder)
                End If
                ' The cached instance itself is returned, not a copy, so entries a caller adds or
                ' removes are seen by later readers until a setter clears the cache.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One shared instance, created on first access. It is filled through the setters, so each
        ''' assignment that changes a value raises a change event on that instance. Its public
        ''' setters stay writable, so a change made through any reference is seen by every later
        ''' caller of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty As ReceiveOrderDetail
            Get
                ' Once set, _empty is never replaced here, so every later caller gets the same
                ' object.
                If _empty Is Nothing Then
                    ' Starts from New(), so each value below that differs from the type default
                    ' goes through its setter's change branch.
                    Dim emptyInstance As New ReceiveOrderDetail()
                    With emptyInstance
                        ' Going from 0 to Long.MinValue is a change, so this clears _items and
                        ' raises TransactionSupplyOrderDetailID on the new instance.
                        .TransactionSupplyOrderDetailID = Long.MinValue
                        .iTransaction_num = Integer.MinValue
                        .VendorID = Long.MinValue
                        .EntityID = Long.MinValue
                        .ItemID = Long.MinValue
                        ' Empty uses String.Empty for text, while the DataRow and reader
                        ' constructors fall back to Nothing. A loaded record with missing text
                        ' columns therefore does not match Empty field by field.
                        .sItem_cd = String.Empty
                        ' Nothing to String.Empty counts as a change under the setter's test, so
                        ' each text assignment here raises its event.
                        .sDescription = String.Empty
                        .sUnit_cd = String.Empty
                        .fOrdered_qty = Double.MinValue
                        .fToReceive_qty = Double.MinValue
                        .fVendorShipped_qty = Double.MinValue
                        .fOriginalOrder_qty = Double.MinValue
                        .fShipped_qty = Double.MinValue
                        .OverReceive = Integer.MinValue
                        .fBackorder_qty = Double.MinValue
                        .fInIVUnit_qty = Double.MinValue
                        ' Decimal.MinValue matches the loaders' price fallback, so a record loaded
                        ' without a price column holds the same price as Empty.
                        .mSellUnitPrice_amt = Decimal.MinValue
                        .ReturnedQty = Double.MinValue
                        .AlreadyShipped = Integer.MinValue
                        .EnablePurchasePrice = Integer.MinValue
                        .iTaxableFlag = Integer.MinValue
                        .sIVUnit_cd = String.Empty
                        .LotNumber = String.Empty
                        .fTax_pc = Double.MinValue
                        ' A new instance already holds False for the three flags and 1.0 for
                        ' DisplayConversionRate. These assignments are therefore not changes and
                        ' raise no event. The other assignments here do raise one.
                        .GenericItem = False
                        .ReplacementItem = False
                        .HasSubstititeItems = False
                        .mExtended_amt = Decimal.MinValue
                        .DisplayUnit = String.Empty
                        .DisplayConversionRate = 1.0
                        ' The same -32768 marker that the loaders use for a missing ReceiveUnitID.
                        .ReceiveUnitID = Short.MinValue
                        .ReceiveUnit = String.Empty
                        .InventoryUnit = String.Empty
                        .InventoryUnitConversionRate = Double.MinValue
                        .ReceiveUnitConversionRate = Double.MinValue
                        .ItemCode = String.Empty
                        .Description = String.Empty
                        .LocationSortOrder = Long.MinValue
                        .TravelPath = Long.MinValue
                        .Group = String.Empty
                        .SubGroup = String.Empty
                        .VendorItemSortOrder = Long.MinValue
                    End With
                    ' Stored only after all assignments, so callers get a fully filled instance.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Lists the persisted properties in the same order as the fields and the Items keys;
        ''' HasAlternativeItems and Items are left out. Type.GetProperty returns Nothing for a name
        ''' that does not exist, so renaming a property without changing its string here passes
        ''' Nothing to Add.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A fresh collection is made on each call, so callers can change theirs without
            ' affecting others.
            Dim properties As New PropertyInfoCollection()
            ' GetType names this class, not the runtime type, so properties a subclass adds are
            ' never listed.
            Dim entityType As Type = GetType(ReceiveOrderDetail)
            ' GetProperty(String) matches public properties by exact, case-sensitive name, so each
            ' string must match its declaration letter for letter.
            properties.Add(entityType.GetProperty("TransactionSupplyOrderDetailID"))
            properties.Add(entityType.GetProperty("iTransaction_num"))
            properties.Add(entityType.GetProperty("VendorID"))
            properties.Add(entityType.GetProperty("EntityID"))
            properties.Add(entityType.GetProperty("ItemID"))
            properties.Add(entityType.GetProperty("sItem_cd"))
            properties.Add(entityType.GetProperty("sDescription"))
            properties.Add(entityType.GetProperty("sUnit_cd"))
            properties.Add(entityType.GetProperty("fOrdered_qty"))
            properties.Add(entityType.GetProperty("fToReceive_qty"))
            properties.Add(entityType.GetProperty("fVendorShipped_qty"))
            properties.Add(entityType.GetProperty("fOriginalOrder_qty"))
            properties.Add(entityType.GetProperty("fShipped_qty"))
            properties.Add(entityType.GetProperty("OverReceive"))
            properties.Add(entityType.GetProperty("fBackorder_qty"))
            properties.Add(entityType.GetProperty("fInIVUnit_qty"))
            properties.Add(entityType.GetProperty("mSellUnitPrice_amt"))
            properties.Add(entityType.GetProperty("ReturnedQty"))
            properties.Add(entityType.GetProperty("AlreadyShipped"))
            properties.Add(entityType.GetProperty("EnablePurchasePrice"))
            properties.Add(entityType.GetProperty("iTaxableFlag"))
            properties.Add(entityType.GetProperty("sIVUnit_cd"))
            properties.Add(entityType.GetProperty("LotNumber"))
            properties.Add(entityType.GetProperty("fTax_pc"))
            ' The three flags are listed but HasAlternativeItems is not, the same as in Items.
            properties.Add(entityType.GetProperty("GenericItem"))
            properties.Add(entityType.GetProperty("ReplacementItem"))
            properties.Add(entityType.GetProperty("HasSubstititeItems"))
            properties.Add(entityType.GetProperty("mExtended_amt"))
            properties.Add(entityType.GetProperty("DisplayUnit"))
            properties.Add(entityType.GetProperty("DisplayConversionRate"))
            properties.Add(entityType.GetProperty("ReceiveUnitID"))
            properties.Add(entityType.GetProperty("ReceiveUnit"))
            properties.Add(entityType.GetProperty("InventoryUnit"))
            properties.Add(entityType.GetProperty("InventoryUnitConversionRate"))
            properties.Add(entityType.GetProperty("ReceiveUnitConversionRate"))
            properties.Add(entityType.GetProperty("ItemCode"))
            properties.Add(entityType.GetProperty("Description"))
            properties.Add(entityType.GetProperty("LocationSortOrder"))
            properties.Add(entityType.GetProperty("TravelPath"))
            properties.Add(entityType.GetProperty("Group"))
            properties.Add(entityType.GetProperty("SubGroup"))
            properties.Add(entityType.GetProperty("VendorItemSortOrder"))
            ' Entries come back in the order of the Add calls above.
            Return properties
        End Function

        ''' <summary>
        ''' Returns the same list as PropertyInformation, built anew on each call, so the reader
        ''' mapping and the general mapping cannot drift apart.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

End Namespace
