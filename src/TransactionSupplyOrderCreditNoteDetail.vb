' Holds one credit-note detail line of a supply order as 28 flat fields. The fields can be filled
' from positional arguments, a DataRow, an IDataReader or an IDictionary, and the last three read
' the same column names. Every property setter stores a value only when it differs from the
' current one; it then discards the cached Items dictionary and calls OnPropertyChanged from
' EntityBase. Items rebuilds its name-to-value map from the fields on first read after any such
' change. Empty lazily builds one shared instance filled with each type's MinValue or an empty
' string, and PropertyInformation lists the same 28 properties through reflection in the same
' order as Items.
Option Strict On


Imports System.ComponentModel
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Serialization of this class covers every instance field, including the _items cache, but not the
''' Shared _empty instance, because shared fields belong to the type rather than to an object.
''' </summary>
<Serializable()>
Public Class TransactionSupplyOrderCreditNoteDetail
    Inherits EntityBase

#Region " Class Members "
    ''' <summary>
    ''' Hiding each backing field from the debugger leaves only the properties visible in watch
    ''' windows, so each value appears once; _items carries no such attribute and stays visible.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _transactionSupplyOrderCreditNoteDetailID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _transactionSupplyOrderCreditNoteID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _transactionSupplyOrderDetailID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _iTransaction_num As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sItem_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sSellUnit_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _fOrdered_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _fShipped_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _fReturned_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _creditQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _invoiceQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _mSellUnitPrice_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _mSellUnitExtended_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _iTaxableFlag As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _fTax_pc As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _sIVUnit_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _warning As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _authorisedOrderQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _vendorShippedQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _overReceive As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _short As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _damaged As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _lowQuality As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _overShelf As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _description As String
    ''' <summary>
    ''' Lazily built name-to-value cache behind Items; it starts as Nothing, and every setter that
    ''' changes a value resets it to Nothing so the next read of Items rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "


    ''' <summary>
    ''' Leaves every field at its type default, 0 for numbers and Nothing for strings, not the
    ''' MinValue sentinels that Empty and the data-source constructors use, so New() and Empty hold
    ''' different values.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies all 28 arguments straight into the fields in declaration order, without comparison,
    ''' validation or OnPropertyChanged. _items is still Nothing here, so nothing needs clearing;
    ''' [short] is bracketed only because Short is a VB keyword.
    ''' </summary>
    Public Sub New(ByVal transactionSupplyOrderCreditNoteDetailID As Long, ByVal transactionSupplyOrderCreditNoteID As Long, ByVal transactionSupplyOrderDetailID As Long, ByVal iTransaction_num As Integer, ByVal sItem_cd As String, ByVal sDescription As String, ByVal sSellUnit_cd As String, ByVal fOrdered_qty As Double, ByVal fShipped_qty As Double, ByVal fReturned_qty As Double, ByVal creditQty As Double, ByVal invoiceQty As Double, ByVal mSellUnitPrice_amt As Decimal, ByVal mSellUnitExtended_amt As Decimal, ByVal iTaxableFlag As Integer, ByVal itemID As Long, ByVal fTax_pc As Double, ByVal sIVUnit_cd As String, ByVal warning As String, ByVal authorisedOrderQty As Double, ByVal vendorShippedQty As Double, ByVal overReceive As Double, ByVal [short] As Double, ByVal damaged As Double, ByVal lowQuality As Double, ByVal overShelf As Double, ByVal itemCode As String, ByVal description As String)
        Me._transactionSupplyOrderCreditNoteDetailID = transactionSupplyOrderCreditNoteDetailID
        Me._transactionSupplyOrderCreditNoteID = transactionSupplyOrderCreditNoteID
        Me._transactionSupplyOrderDetailID = transactionSupplyOrderDetailID
        Me._iTransaction_num = iTransaction_num
        Me._sItem_cd = sItem_cd
        Me._sDescription = sDescription
        Me._sSellUnit_cd = sSellUnit_cd
        Me._fOrdered_qty = fOrdered_qty
        Me._fShipped_qty = fShipped_qty
        Me._fReturned_qty = fReturned_qty
        Me._creditQty = creditQty
        Me._invoiceQty = invoiceQty
        Me._mSellUnitPrice_amt = mSellUnitPrice_amt
        Me._mSellUnitExtended_amt = mSellUnitExtended_amt
        Me._iTaxableFlag = iTaxableFlag
        Me._itemID = itemID
        Me._fTax_pc = fTax_pc
        Me._sIVUnit_cd = sIVUnit_cd
        Me._warning = warning
        Me._authorisedOrderQty = authorisedOrderQty
        Me._vendorShippedQty = vendorShippedQty
        Me._overReceive = overReceive
        ' The bracketed parameter is the same name as the Short property, so this assignment feeds
        ' the value returned by [Short].
        Me._short = [short]
        Me._damaged = damaged
        Me._lowQuality = lowQuality
        Me._overShelf = overShelf
        Me._itemCode = itemCode
        Me._description = description

    End Sub

    ''' <summary>
    ''' Reads each field from the DataRow by column name. Unlike the reader constructor, ItemCode
    ''' and Description here come from their own "ItemCode" and "Description" columns and are left
    ''' as read.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        ' The third argument is the fallback handed to the helper: Long.MinValue for IDs, the same
        ' sentinel Empty stores for them.
        _transactionSupplyOrderCreditNoteDetailID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "TransactionSupplyOrderCreditNoteDetailID", Long.MinValue)
        _transactionSupplyOrderCreditNoteID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "TransactionSupplyOrderCreditNoteID", Long.MinValue)
        _transactionSupplyOrderDetailID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "TransactionSupplyOrderDetailID", Long.MinValue)
        ' Integer fields use Integer.MinValue as their fallback, matching what Empty assigns to
        ' iTransaction_num and iTaxableFlag.
        _iTransaction_num = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "iTransaction_num", Integer.MinValue)
        ' String columns fall back to Nothing on this path, whereas the IDictionary constructor
        ' and Empty use String.Empty.
        _sItem_cd = MxDataUtility.TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
        _sDescription = MxDataUtility.TryGetValueFromRow(Of String)(row, "sDescription", Nothing)
        _sSellUnit_cd = MxDataUtility.TryGetValueFromRow(Of String)(row, "sSellUnit_cd", Nothing)
        ' Quantities are Doubles with Double.MinValue as fallback, so code that sums or compares
        ' quantities has to tell this sentinel apart from a real negative amount.
        _fOrdered_qty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "fOrdered_qty", Double.MinValue)
        _fShipped_qty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "fShipped_qty", Double.MinValue)
        _fReturned_qty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "fReturned_qty", Double.MinValue)
        _creditQty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "creditQty", Double.MinValue)
        _invoiceQty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "invoiceQty", Double.MinValue)
        ' Money fields are Decimal, not Double, and fall back to Decimal.MinValue, the same value
        ' Empty stores for both price fields.
        _mSellUnitPrice_amt = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "mSellUnitPrice_amt", Decimal.MinValue)
        _mSellUnitExtended_amt = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "mSellUnitExtended_amt", Decimal.MinValue)
        _iTaxableFlag = MxDataUtility.TryGetValueFromRow(Of Integer)(row, "iTaxableFlag", Integer.MinValue)
        ' The column name here is "ItemID" with a capital I, matching the property name and the
        ' key used in Items, not the camel-cased field name.
        _itemID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
        _fTax_pc = MxDataUtility.TryGetValueFromRow(Of Double)(row, "fTax_pc", Double.MinValue)
        _sIVUnit_cd = MxDataUtility.TryGetValueFromRow(Of String)(row, "sIVUnit_cd", Nothing)
        _warning = MxDataUtility.TryGetValueFromRow(Of String)(row, "Warning", Nothing)
        _authorisedOrderQty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "AuthorisedOrderQty", Double.MinValue)
        _vendorShippedQty = MxDataUtility.TryGetValueFromRow(Of Double)(row, "VendorShippedQty", Double.MinValue)
        _overReceive = MxDataUtility.TryGetValueFromRow(Of Double)(row, "OverReceive", Double.MinValue)
        _short = MxDataUtility.TryGetValueFromRow(Of Double)(row, "Short", Double.MinValue)
        _damaged = MxDataUtility.TryGetValueFromRow(Of Double)(row, "Damaged", Double.MinValue)
        _lowQuality = MxDataUtility.TryGetValueFromRow(Of Double)(row, "LowQuality", Double.MinValue)
        _overShelf = MxDataUtility.TryGetValueFromRow(Of Double)(row, "OverShelf", Double.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
        _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)

    End Sub

    ''' <summary>
    ''' Reads the record the reader is currently positioned on, so the caller must already have
    ''' called Read. With the default closeAfterRead of True the reader is closed after this single
    ''' record, so a caller building one entity per row in a loop passes False and closes the reader
    ''' itself.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Column names and fallbacks match the DataRow constructor one for one, so both paths give
        ' the same field values until NewExtended runs below.
        _transactionSupplyOrderCreditNoteDetailID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransactionSupplyOrderCreditNoteDetailID", Long.MinValue)
        _transactionSupplyOrderCreditNoteID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransactionSupplyOrderCreditNoteID", Long.MinValue)
        _transactionSupplyOrderDetailID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransactionSupplyOrderDetailID", Long.MinValue)
        _iTransaction_num = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "iTransaction_num", Integer.MinValue)
        _sItem_cd = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
        _sDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
        _sSellUnit_cd = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sSellUnit_cd", Nothing)
        _fOrdered_qty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "fOrdered_qty", Double.MinValue)
        _fShipped_qty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "fShipped_qty", Double.MinValue)
        _fReturned_qty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "fReturned_qty", Double.MinValue)
        _creditQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "creditQty", Double.MinValue)
        _invoiceQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "invoiceQty", Double.MinValue)
        _mSellUnitPrice_amt = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "mSellUnitPrice_amt", Decimal.MinValue)
        _mSellUnitExtended_amt = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "mSellUnitExtended_amt", Decimal.MinValue)
        _iTaxableFlag = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "iTaxableFlag", Integer.MinValue)
        _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _fTax_pc = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "fTax_pc", Double.MinValue)
        _sIVUnit_cd = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sIVUnit_cd", Nothing)
        _warning = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Warning", Nothing)
        _authorisedOrderQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "AuthorisedOrderQty", Double.MinValue)
        _vendorShippedQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "VendorShippedQty", Double.MinValue)
        _overReceive = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OverReceive", Double.MinValue)
        _short = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Short", Double.MinValue)
        _damaged = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Damaged", Double.MinValue)
        _lowQuality = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "LowQuality", Double.MinValue)
        _overShelf = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "OverShelf", Double.MinValue)
        ' This value and the Description read on the next line are replaced by NewExtended right
        ' after, so on this path they never reach the finished object.
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)

        ' Runs after all 28 reads so that its values win: ItemCode and Description end up holding
        ' the sItem_cd and sDescription columns. For example, a record with sItem_cd "A1" and
        ' ItemCode "B2" yields ItemCode "A1" here but "B2" through the DataRow constructor.
        NewExtended(reader)
        ' Closing happens only after NewExtended, because NewExtended still reads from the same
        ' record.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads from a non-generic IDictionary using the same keys that Items produces and that the
    ''' other constructors use as column names.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _transactionSupplyOrderCreditNoteDetailID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSupplyOrderCreditNoteDetailID", Long.MinValue)
        _transactionSupplyOrderCreditNoteID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSupplyOrderCreditNoteID", Long.MinValue)
        _transactionSupplyOrderDetailID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionSupplyOrderDetailID", Long.MinValue)
        _iTransaction_num = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "iTransaction_num", Integer.MinValue)
        ' String fields fall back to String.Empty on this path, not Nothing, so a key missing from
        ' the dictionary gives a different result from a column missing from a row or reader.
        _sItem_cd = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sItem_cd", String.Empty)
        _sDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sDescription", String.Empty)
        _sSellUnit_cd = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sSellUnit_cd", String.Empty)
        _fOrdered_qty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "fOrdered_qty", Double.MinValue)
        _fShipped_qty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "fShipped_qty", Double.MinValue)
        _fReturned_qty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "fReturned_qty", Double.MinValue)
        _creditQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "creditQty", Double.MinValue)
        _invoiceQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "invoiceQty", Double.MinValue)
        _mSellUnitPrice_amt = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "mSellUnitPrice_amt", Decimal.MinValue)
        _mSellUnitExtended_amt = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "mSellUnitExtended_amt", Decimal.MinValue)
        _iTaxableFlag = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "iTaxableFlag", Integer.MinValue)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _fTax_pc = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "fTax_pc", Double.MinValue)
        _sIVUnit_cd = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sIVUnit_cd", String.Empty)
        _warning = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Warning", String.Empty)
        _authorisedOrderQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "AuthorisedOrderQty", Double.MinValue)
        _vendorShippedQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "VendorShippedQty", Double.MinValue)
        _overReceive = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OverReceive", Double.MinValue)
        _short = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Short", Double.MinValue)
        _damaged = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Damaged", Double.MinValue)
        _lowQuality = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "LowQuality", Double.MinValue)
        _overShelf = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "OverShelf", Double.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)

    End Sub

    ''' <summary>
    ''' Used only by the IDataReader constructor; it writes the fields directly, so no
    ''' OnPropertyChanged is raised, and _items is still Nothing at that point.
    ''' </summary>
    Private Sub NewExtended(ByVal reader As IDataReader)
        ' Overwrites the ItemCode field with the sItem_cd column and the next line overwrites
        ' Description with sDescription, falling back to Nothing like the other reader-based
        ' reads.
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
    End Sub


#End Region

#Region " Entity Properties "
    ''' <summary>
    ''' Each property below follows the same pattern: the getter returns the backing field, and the
    ''' setter runs the change check, clears the cache and raises the notification.
    ''' </summary>
    Public Overridable Property TransactionSupplyOrderCreditNoteDetailID() As Long
        Get
            Return Me._transactionSupplyOrderCreditNoteDetailID
        End Get
        Set(ByVal value As Long)
            ' CObj boxes the Long, and a boxed value type is never Nothing, so the first and third
            ' clauses are always False and the test reduces to Not field.Equals(value). Example:
            ' with 42 stored, setting 42 does nothing, while setting 43 stores it, clears _items
            ' and raises the event.
            If CObj(Me._transactionSupplyOrderCreditNoteDetailID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._transactionSupplyOrderCreditNoteDetailID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._transactionSupplyOrderCreditNoteDetailID) IsNot Nothing) Then
                Me._transactionSupplyOrderCreditNoteDetailID = value
                ' Dropping the cache forces Items to rebuild from the fields on its next read;
                ' without it Items would keep returning the value held before this change.
                Me._items = Nothing
                ' Raised only after both the field and the cache are updated, so a handler that
                ' reads this property or Items during the event sees the new value.
                OnPropertyChanged("TransactionSupplyOrderCreditNoteDetailID")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSupplyOrderCreditNoteID() As Long
        Get
            Return Me._transactionSupplyOrderCreditNoteID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._transactionSupplyOrderCreditNoteID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._transactionSupplyOrderCreditNoteID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._transactionSupplyOrderCreditNoteID) IsNot Nothing) Then
                Me._transactionSupplyOrderCreditNoteID = value
                Me._items = Nothing
                OnPropertyChanged("TransactionSupplyOrderCreditNoteID")
            End If
        End Set
    End Property

    Public Overridable Property TransactionSupplyOrderDetailID() As Long
        Get
            Return Me._transactionSupplyOrderDetailID
        End Get
        Set(ByVal value As Long)
            ' Same value-type test as TransactionSupplyOrderCreditNoteDetailID: only a Long that
            ' differs from the stored one gets through.
            If CObj(Me._transactionSupplyOrderDetailID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._transactionSupplyOrderDetailID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._transactionSupplyOrderDetailID) IsNot Nothing) Then
                Me._transactionSupplyOrderDetailID = value
                Me._items = Nothing
                OnPropertyChanged("TransactionSupplyOrderDetailID")
            End If
        End Set
    End Property

    Public Overridable Property iTransaction_num() As Integer
        Get
            Return Me._iTransaction_num
        End Get
        Set(ByVal value As Integer)
            ' Integer comparison through Equals; 0 to Integer.MinValue counts as a change, which
            ' is why Empty's setters all fire when it is built from a fresh instance.
            If CObj(Me._iTransaction_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._iTransaction_num.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._iTransaction_num) IsNot Nothing) Then
                Me._iTransaction_num = value
                Me._items = Nothing
                OnPropertyChanged("iTransaction_num")
            End If
        End Set
    End Property

    Public Overridable Property sItem_cd() As String
        Get
            Return Me._sItem_cd
        End Get
        Set(ByVal value As String)
            ' String setters use ordinal, case-sensitive Equals. The clause order means Equals is
            ' only called when the field is not Nothing: if the field is Nothing and the value is
            ' not, the first clause short-circuits the rest. Examples: Nothing to "" is a change,
            ' "ab" to "AB" is a change, and Nothing to Nothing is not.
            If Me._sItem_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not Me._sItem_cd.Equals(value))) OrElse (value Is Nothing AndAlso Me._sItem_cd IsNot Nothing) Then
                Me._sItem_cd = value
                Me._items = Nothing
                OnPropertyChanged("sItem_cd")
            End If
        End Set
    End Property

    Public Overridable Property sDescription() As String
        Get
            Return Me._sDescription
        End Get
        Set(ByVal value As String)
            If Me._sDescription Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not Me._sDescription.Equals(value))) OrElse (value Is Nothing AndAlso Me._sDescription IsNot Nothing) Then
                Me._sDescription = value
                Me._items = Nothing
                OnPropertyChanged("sDescription")
            End If
        End Set
    End Property

    Public Overridable Property sSellUnit_cd() As String
        Get
            Return Me._sSellUnit_cd
        End Get
        Set(ByVal value As String)
            If Me._sSellUnit_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not Me._sSellUnit_cd.Equals(value))) OrElse (value Is Nothing AndAlso Me._sSellUnit_cd IsNot Nothing) Then
                Me._sSellUnit_cd = value
                Me._items = Nothing
                OnPropertyChanged("sSellUnit_cd")
            End If
        End Set
    End Property

    Public Overridable Property fOrdered_qty() As Double
        Get
            Return Me._fOrdered_qty
        End Get
        Set(ByVal value As Double)
            ' Double.Equals differs from the = operator at the edges: NaN equals NaN and 0.0
            ' equals -0.0 under Equals. Assigning NaN over a stored NaN, or -0.0 over 0.0,
            ' therefore raises nothing and keeps the stored value.
            If CObj(Me._fOrdered_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._fOrdered_qty.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._fOrdered_qty) IsNot Nothing) Then
                Me._fOrdered_qty = value
                Me._items = Nothing
                OnPropertyChanged("fOrdered_qty")
            End If
        End Set
    End Property

    Public Overridable Property fShipped_qty() As Double
        Get
            Return Me._fShipped_qty
        End Get
        Set(ByVal value As Double)
            If CObj(Me._fShipped_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._fShipped_qty.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._fShipped_qty) IsNot Nothing) Then
                Me._fShipped_qty = value
                Me._items = Nothing
                OnPropertyChanged("fShipped_qty")
            End If
        End Set
    End Property

    Public Overridable Property fReturned_qty() As Double
        Get
            Return Me._fReturned_qty
        End Get
        Set(ByVal value As Double)
            If CObj(Me._fReturned_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._fReturned_qty.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._fReturned_qty) IsNot Nothing) Then
                Me._fReturned_qty = value
                Me._items = Nothing
                OnPropertyChanged("fReturned_qty")
            End If
        End Set
    End Property

    Public Overridable Property creditQty() As Double
        Get
            Return Me._creditQty
        End Get
        Set(ByVal value As Double)
            ' Same Double.Equals test; only a numerically different credit quantity clears the
            ' cache and notifies.
            If CObj(Me._creditQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._creditQty.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._creditQty) IsNot Nothing) Then
                Me._creditQty = value
                Me._items = Nothing
                OnPropertyChanged("creditQty")
            End If
        End Set
    End Property

    Public Overridable Property invoiceQty() As Double
        Get
            Return Me._invoiceQty
        End Get
        Set(ByVal value As Double)
            If CObj(Me._invoiceQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._invoiceQty.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._invoiceQty) IsNot Nothing) Then
                Me._invoiceQty = value
                Me._items = Nothing
                OnPropertyChanged("invoiceQty")
            End If
        End Set
    End Property

    Public Overridable Property mSellUnitPrice_amt() As Decimal
        Get
            Return Me._mSellUnitPrice_amt
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale, so with 1.0 stored,
            ' assigning 1.00 counts as no change and the stored 1.0 keeps its scale.
            If CObj(Me._mSellUnitPrice_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._mSellUnitPrice_amt.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._mSellUnitPrice_amt) IsNot Nothing) Then
                Me._mSellUnitPrice_amt = value
                Me._items = Nothing
                OnPropertyChanged("mSellUnitPrice_amt")
            End If
        End Set
    End Property

    Public Overridable Property mSellUnitExtended_amt() As Decimal
        Get
            Return Me._mSellUnitExtended_amt
        End Get
        Set(ByVal value As Decimal)
            If CObj(Me._mSellUnitExtended_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._mSellUnitExtended_amt.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._mSellUnitExtended_amt) IsNot Nothing) Then
                Me._mSellUnitExtended_amt = value
                Me._items = Nothing
                OnPropertyChanged("mSellUnitExtended_amt")
            End If
        End Set
    End Property

    Public Overridable Property iTaxableFlag() As Integer
        Get
            Return Me._iTaxableFlag
        End Get
        Set(ByVal value As Integer)
            ' Only a different Integer passes this check; the property accepts any Integer, with
            ' no limit to particular values.
            If CObj(Me._iTaxableFlag) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._iTaxableFlag.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._iTaxableFlag) IsNot Nothing) Then
                Me._iTaxableFlag = value
                Me._items = Nothing
                OnPropertyChanged("iTaxableFlag")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return Me._itemID
        End Get
        Set(ByVal value As Long)
            If CObj(Me._itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._itemID.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._itemID) IsNot Nothing) Then
                Me._itemID = value
                Me._items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    Public Overridable Property fTax_pc() As Double
        Get
            Return Me._fTax_pc
        End Get
        Set(ByVal value As Double)
            If CObj(Me._fTax_pc) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._fTax_pc.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._fTax_pc) IsNot Nothing) Then
                Me._fTax_pc = value
                Me._items = Nothing
                OnPropertyChanged("fTax_pc")
            End If
        End Set
    End Property

    Public Overridable Property sIVUnit_cd() As String
        Get
            Return Me._sIVUnit_cd
        End Get
        Set(ByVal value As String)
            ' Same null-aware ordinal test as sItem_cd; on this code path Nothing and String.Empty
            ' are distinct values, so switching between them raises a notification.
            If Me._sIVUnit_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not Me._sIVUnit_cd.Equals(value))) OrElse (value Is Nothing AndAlso Me._sIVUnit_cd IsNot Nothing) Then
                Me._sIVUnit_cd = value
                Me._items = Nothing
                OnPropertyChanged("sIVUnit_cd")
            End If
        End Set
    End Property

    Public Overridable Property Warning() As String
        Get
            Return Me._warning
        End Get
        Set(ByVal value As String)
            ' Warning follows the same null-aware string test; an empty string assigned over
            ' Nothing counts as a change and raises a notification.
            If Me._warning Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not Me._warning.Equals(value))) OrElse (value Is Nothing AndAlso Me._warning IsNot Nothing) Then
                Me._warning = value
                Me._items = Nothing
                OnPropertyChanged("Warning")
            End If
        End Set
    End Property

    Public Overridable Property AuthorisedOrderQty() As Double
        Get
            Return Me._authorisedOrderQty
        End Get
        Set(ByVal value As Double)
            If CObj(Me._authorisedOrderQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._authorisedOrderQty.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._authorisedOrderQty) IsNot Nothing) Then
                Me._authorisedOrderQty = value
                Me._items = Nothing
                OnPropertyChanged("AuthorisedOrderQty")
            End If
        End Set
    End Property

    Public Overridable Property VendorShippedQty() As Double
        Get
            Return Me._vendorShippedQty
        End Get
        Set(ByVal value As Double)
            If CObj(Me._vendorShippedQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._vendorShippedQty.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._vendorShippedQty) IsNot Nothing) Then
                Me._vendorShippedQty = value
                Me._items = Nothing
                OnPropertyChanged("VendorShippedQty")
            End If
        End Set
    End Property

    Public Overridable Property OverReceive() As Double
        Get
            Return Me._overReceive
        End Get
        Set(ByVal value As Double)
            If CObj(Me._overReceive) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._overReceive.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._overReceive) IsNot Nothing) Then
                Me._overReceive = value
                Me._items = Nothing
                OnPropertyChanged("OverReceive")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The brackets escape the VB keyword Short; reflection, Items and OnPropertyChanged all see
    ''' the plain name "Short".
    ''' </summary>
    Public Overridable Property [Short]() As Double
        Get
            Return Me._short
        End Get
        Set(ByVal value As Double)
            If CObj(Me._short) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._short.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._short) IsNot Nothing) Then
                Me._short = value
                Me._items = Nothing
                OnPropertyChanged("Short")
            End If
        End Set
    End Property

    Public Overridable Property Damaged() As Double
        Get
            Return Me._damaged
        End Get
        Set(ByVal value As Double)
            If CObj(Me._damaged) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._damaged.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._damaged) IsNot Nothing) Then
                Me._damaged = value
                Me._items = Nothing
                OnPropertyChanged("Damaged")
            End If
        End Set
    End Property

    Public Overridable Property LowQuality() As Double
        Get
            Return Me._lowQuality
        End Get
        Set(ByVal value As Double)
            If CObj(Me._lowQuality) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._lowQuality.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._lowQuality) IsNot Nothing) Then
                Me._lowQuality = value
                Me._items = Nothing
                OnPropertyChanged("LowQuality")
            End If
        End Set
    End Property

    Public Overridable Property OverShelf() As Double
        Get
            Return Me._overShelf
        End Get
        Set(ByVal value As Double)
            If CObj(Me._overShelf) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso (Not Me._overShelf.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(Me._overShelf) IsNot Nothing) Then
                Me._overShelf = value
                Me._items = Nothing
                OnPropertyChanged("OverShelf")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal value As String)
            ' Assigning here changes only the ItemCode field; sItem_cd is a separate field and is
            ' not kept in step.
            If Me._itemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not Me._itemCode.Equals(value))) OrElse (value Is Nothing AndAlso Me._itemCode IsNot Nothing) Then
                Me._itemCode = value
                Me._items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return Me._description
        End Get
        Set(ByVal value As String)
            If Me._description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso (Not Me._description.Equals(value))) OrElse (value Is Nothing AndAlso Me._description IsNot Nothing) Then
                Me._description = value
                Me._items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

#End Region

#Region " Extended Properties "
    ''' <summary>
    ''' Excluded from XmlSerializer output; as a read-only view derived from the fields, it needs no
    ''' separate persistence.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Built on first read after construction or after any setter has cleared it; later
            ' reads reuse the same instance until the next change.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                ' Keys are the same strings the constructors read as column names and the
                ' properties pass to OnPropertyChanged. Dictionary.Add throws on a duplicate key,
                ' so any field added later needs a key not already used among these 28.
                Me._items.Add("TransactionSupplyOrderCreditNoteDetailID", Me._transactionSupplyOrderCreditNoteDetailID)
                Me._items.Add("TransactionSupplyOrderCreditNoteID", Me._transactionSupplyOrderCreditNoteID)
                Me._items.Add("TransactionSupplyOrderDetailID", Me._transactionSupplyOrderDetailID)
                Me._items.Add("iTransaction_num", Me._iTransaction_num)
                ' String fields can be Nothing here, and the dictionary stores Nothing values as
                ' they are.
                Me._items.Add("sItem_cd", Me._sItem_cd)
                Me._items.Add("sDescription", Me._sDescription)
                Me._items.Add("sSellUnit_cd", Me._sSellUnit_cd)
                ' Value-type fields are boxed at build time, so each entry is a snapshot; it stays
                ' current only because every setter clears the cache.
                Me._items.Add("fOrdered_qty", Me._fOrdered_qty)
                Me._items.Add("fShipped_qty", Me._fShipped_qty)
                Me._items.Add("fReturned_qty", Me._fReturned_qty)
                Me._items.Add("creditQty", Me._creditQty)
                Me._items.Add("invoiceQty", Me._invoiceQty)
                Me._items.Add("mSellUnitPrice_amt", Me._mSellUnitPrice_amt)
                Me._items.Add("mSellUnitExtended_amt", Me._mSellUnitExtended_amt)
                Me._items.Add("iTaxableFlag", Me._iTaxableFlag)
                ' The key "ItemID" matches the property and the column name used in all three
                ' data-source constructors.
                Me._items.Add("ItemID", Me._itemID)
                Me._items.Add("fTax_pc", Me._fTax_pc)
                Me._items.Add("sIVUnit_cd", Me._sIVUnit_cd)
                Me._items.Add("Warning", Me._warning)
                Me._items.Add("AuthorisedOrderQty", Me._authorisedOrderQty)
                Me._items.Add("VendorShippedQty", Me._vendorShippedQty)
                Me._items.Add("OverReceive", Me._overReceive)
                Me._items.Add("Short", Me._short)
                Me._items.Add("Damaged", Me._damaged)
                Me._items.Add("LowQuality", Me._lowQuality)
                Me._items.Add("OverShelf", Me._overShelf)
                Me._items.Add("ItemCode", Me._itemCode)
                Me._items.Add("Description", Me._description)
            End If
            ' Returns the cached instance itself, so a caller that edits the returned dictionary
            ' changes what later reads of Items return until the next setter clears it; the fields
            ' stay unchanged.
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Backing store for Empty; as a Shared field it is one instance per application domain, never
    ''' serialized with individual entities.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As TransactionSupplyOrderCreditNoteDetail
    ''' <summary>
    ''' Every caller receives the same object, so assigning a property on Empty changes it for all
    ''' other users of Empty as well.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionSupplyOrderCreditNoteDetail
        Get
            ' Built only on the first call; later calls return the stored instance without
            ' rebuilding.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionSupplyOrderCreditNoteDetail
                With emptyInstance
                    ' Set through the property setters rather than the fields. Because each
                    ' sentinel differs from the fresh instance's default of 0 or Nothing, every
                    ' setter here clears the cache and raises its notification.
                    .TransactionSupplyOrderCreditNoteDetailID = Long.MinValue
                    .TransactionSupplyOrderCreditNoteID = Long.MinValue
                    .TransactionSupplyOrderDetailID = Long.MinValue
                    .iTransaction_num = Integer.MinValue
                    ' Empty uses String.Empty for strings, like the IDictionary constructor, while
                    ' the DataRow and IDataReader constructors fall back to Nothing.
                    .sItem_cd = String.Empty
                    .sDescription = String.Empty
                    .sSellUnit_cd = String.Empty
                    .fOrdered_qty = Double.MinValue
                    .fShipped_qty = Double.MinValue
                    .fReturned_qty = Double.MinValue
                    .creditQty = Double.MinValue
                    .invoiceQty = Double.MinValue
                    ' Decimal.MinValue is the same fallback the data-source constructors use for
                    ' both money fields.
                    .mSellUnitPrice_amt = Decimal.MinValue
                    .mSellUnitExtended_amt = Decimal.MinValue
                    .iTaxableFlag = Integer.MinValue
                    .ItemID = Long.MinValue
                    .fTax_pc = Double.MinValue
                    .sIVUnit_cd = String.Empty
                    .Warning = String.Empty
                    .AuthorisedOrderQty = Double.MinValue
                    .VendorShippedQty = Double.MinValue
                    .OverReceive = Double.MinValue
                    ' Bracketed because Short is a keyword; this sets the Short property like the
                    ' other assignments.
                    .[Short] = Double.MinValue
                    .Damaged = Double.MinValue
                    .LowQuality = Double.MinValue
                    .OverShelf = Double.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                End With
                ' Stored into the shared field only after all 28 properties are filled, so the
                ' shared field is never assigned a partly populated instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"
    ''' <summary>
    ''' Builds a new collection on every call from reflection lookups by name, in the same order as
    ''' the keys in Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoList As New RENVATEC.Utilities.PropertyInfoCollection()
        ' All lookups go through this type, so names must match public properties declared on this
        ' class.
        Dim entityType As Type = GetType(TransactionSupplyOrderCreditNoteDetail)

        ' Type.GetProperty returns Nothing when no public property has the given name, so renaming
        ' a property without updating its string here adds a Nothing entry instead of failing.
        infoList.Add(entityType.GetProperty("TransactionSupplyOrderCreditNoteDetailID"))
        infoList.Add(entityType.GetProperty("TransactionSupplyOrderCreditNoteID"))
        infoList.Add(entityType.GetProperty("TransactionSupplyOrderDetailID"))
        infoList.Add(entityType.GetProperty("iTransaction_num"))
        infoList.Add(entityType.GetProperty("sItem_cd"))
        infoList.Add(entityType.GetProperty("sDescription"))
        infoList.Add(entityType.GetProperty("sSellUnit_cd"))
        infoList.Add(entityType.GetProperty("fOrdered_qty"))
        infoList.Add(entityType.GetProperty("fShipped_qty"))
        infoList.Add(entityType.GetProperty("fReturned_qty"))
        infoList.Add(entityType.GetProperty("creditQty"))
        infoList.Add(entityType.GetProperty("invoiceQty"))
        infoList.Add(entityType.GetProperty("mSellUnitPrice_amt"))
        infoList.Add(entityType.GetProperty("mSellUnitExtended_amt"))
        infoList.Add(entityType.GetProperty("iTaxableFlag"))
        infoList.Add(entityType.GetProperty("ItemID"))
        infoList.Add(entityType.GetProperty("fTax_pc"))
        infoList.Add(entityType.GetProperty("sIVUnit_cd"))
        infoList.Add(entityType.GetProperty("Warning"))
        infoList.Add(entityType.GetProperty("AuthorisedOrderQty"))
        infoList.Add(entityType.GetProperty("VendorShippedQty"))
        infoList.Add(entityType.GetProperty("OverReceive"))
        ' "Short" finds the property declared as [Short], because the brackets are not part of its
        ' name.
        infoList.Add(entityType.GetProperty("Short"))
        infoList.Add(entityType.GetProperty("Damaged"))
        infoList.Add(entityType.GetProperty("LowQuality"))
        infoList.Add(entityType.GetProperty("OverShelf"))
        infoList.Add(entityType.GetProperty("ItemCode"))
        ' This is the 28th entry; the list has one entry for each backing field and each key in
        ' Items.
        infoList.Add(entityType.GetProperty("Description"))

        ' The caller gets a fresh collection each time, so changing it has no effect on later
        ' calls.
        Return infoList
    End Function

    ''' <summary>
    ''' Returns exactly the PropertyInformation list, so reader-based mapping uses the same 28
    ''' property names in the same order as other mapping.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
