' Holds one transaction summary row as a change-notifying entity. It has 32 private fields, each
' exposed through an Overridable property whose setter stores the new value, drops the cached
' Items dictionary and calls OnPropertyChanged only when the value really differs. Instances come
' from four constructors: empty, one argument per field, the current row of a data reader, or a
' dictionary keyed by column name. The last three write the fields directly, so they raise no
' change notifications. Items lazily builds a name-to-value dictionary from the fields and is
' rebuilt after any change. Empty hands out one shared instance filled with sentinel values, and
' PropertyInformation lists the same 32 properties by reflection, in the same order.
Namespace Reporting.Exports


''' <summary>
''' Serializable makes binary serialization include the private instance fields, the _items cache
''' among them, while the Shared _empty field is never part of an instance's state. Each property
''' name is repeated as a string literal in several places: its OnPropertyChanged call, the reader
''' and dictionary column names, the Items keys and PropertyInformation. Renaming or adding a
''' property therefore means changing all of those places together.
''' </summary>
<Serializable()> _
Public Class ArtsTransactionSummary
    Inherits Brinofen.Common.Domain.EntityBase

    ''' <summary>
    ''' These are the backing fields for the 32 properties. Long, Int32, Int16 and Decimal fields
    ''' use their type's MinValue, and Date fields use DATETIME_NULL, as the no-value defaults
    ''' passed to the reader and dictionary loaders and assigned by Empty, since these types cannot
    ''' hold Nothing. Nullable fields use no value, and strings use Nothing or String.Empty
    ''' depending on the path.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSummaryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityTypeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ownerEntityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Incl_GST_INCL As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Excl_GST_INCL As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _gSTAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSTransactionID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _clerkIDName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerNumber As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateAdded As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pollPOSID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Incl_GST_EXCL As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Excl_GST_EXCL As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherInfo1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherInfo2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherInfo3 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inOutDel As Int32
    ''' <summary>
    ''' An Int16 field holds only -32768 to 32767, and its sentinel Int16.MinValue is -32768. A real
    ''' count can therefore never be that value without being read as the marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCount As Int16
    ''' <summary>
    ''' This field and the other Nullable(Of ...) fields that follow use no value, rather than a
    ''' MinValue sentinel, for the empty case.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _businessDay As Nullable(Of Date)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _clerkID As Nullable(Of Int32)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionVersion As Nullable(Of Int16)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactions As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _refundCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionRefundID As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _controlTransaction As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentPOSTransactionId As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _authoriserID As Nullable(Of Int32)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _authoriserName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nonSales As Nullable(Of Decimal)

    ''' <summary>
    ''' Created the first time Empty is read and then returned to every caller. Being Shared, it is
    ''' one instance for the whole class rather than one per object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ArtsTransactionSummary

    ''' <summary>
    ''' Cache behind Items, where Nothing means it must be rebuilt on the next read. The
    ''' constructors leave it Nothing, and every setter that changes a value sets it back to
    ''' Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    Public Overridable Property TransactionSummaryID As Long
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal value As Long)
            ' For a value type, CObj always boxes to an object that is not Nothing, so the Nothing
            ' tests here never hold. The condition reduces to Not
            ' _transactionSummaryID.Equals(value), and assigning the current value raises no event
            ' and keeps the cache. _items is cleared before OnPropertyChanged runs, so anything it
            ' reaches through Items sees the new value.
            If (CObj(_transactionSummaryID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionSummaryID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionSummaryID) IsNot Nothing)) Then
                _transactionSummaryID = value
                _items = Nothing
                OnPropertyChanged("TransactionSummaryID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Uses the same change test as TransactionSummaryID. For example, with EntityID at 0
            ' on a new instance, setting 0 does nothing. Setting 42 stores it, drops the Items
            ' cache and calls OnPropertyChanged with "EntityID".
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property EntityTypeID As Long
        Get
            Return _entityTypeID
        End Get
        Set(ByVal value As Long)
            If (CObj(_entityTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityTypeID) IsNot Nothing)) Then
                _entityTypeID = value
                _items = Nothing
                OnPropertyChanged("EntityTypeID")
            End If
        End Set
    End Property

    Public Overridable Property OwnerEntityID As Long
        Get
            Return _ownerEntityID
        End Get
        Set(ByVal value As Long)
            If (CObj(_ownerEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _ownerEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ownerEntityID) IsNot Nothing)) Then
                _ownerEntityID = value
                _items = Nothing
                ' The string passed must match the property name exactly. A listener keyed on
                ' names would otherwise be told about the wrong property, or about none.
                OnPropertyChanged("OwnerEntityID")
            End If
        End Set
    End Property

    Public Overridable Property Sales_Incl_GST_INCL As Decimal
        Get
            Return _sales_Incl_GST_INCL
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale. If the field holds 10.5D
            ' and 10.50D is assigned, the test finds them equal. The field then keeps 10.5 with
            ' its original scale, and no notification is raised, so ToString still gives "10.5".
            If (CObj(_sales_Incl_GST_INCL) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sales_Incl_GST_INCL.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Incl_GST_INCL) IsNot Nothing)) Then
                _sales_Incl_GST_INCL = value
                _items = Nothing
                OnPropertyChanged("Sales_Incl_GST_INCL")
            End If
        End Set
    End Property

    Public Overridable Property Sales_Excl_GST_INCL As Decimal
        Get
            Return _sales_Excl_GST_INCL
        End Get
        Set(ByVal value As Decimal)
            ' The four sales amounts, GSTAmount and Discount are each stored as given. Nothing in
            ' this class derives one from another or checks that they add up, so callers must keep
            ' them consistent.
            If (CObj(_sales_Excl_GST_INCL) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sales_Excl_GST_INCL.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Excl_GST_INCL) IsNot Nothing)) Then
                _sales_Excl_GST_INCL = value
                _items = Nothing
                OnPropertyChanged("Sales_Excl_GST_INCL")
            End If
        End Set
    End Property

    Public Overridable Property GSTAmount As Decimal
        Get
            Return _gSTAmount
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_gSTAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _gSTAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_gSTAmount) IsNot Nothing)) Then
                _gSTAmount = value
                _items = Nothing
                OnPropertyChanged("GSTAmount")
            End If
        End Set
    End Property

    Public Overridable Property TransactionDate As Date
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals compares ticks only and ignores Kind. Assigning a value with the
            ' same ticks but a different Kind is seen as no change, so the stored Kind stays as it
            ' was.
            If (CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing)) Then
                _transactionDate = value
                _items = Nothing
                OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property

    Public Overridable Property Discount As Decimal
        Get
            Return _discount
        End Get
        Set(ByVal value As Decimal)
            ' Zero and negative amounts are stored like any other. Decimal.MinValue is the one
            ' value this class itself uses, as the no-value marker from the loaders and Empty.
            If (CObj(_discount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _discount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_discount) IsNot Nothing)) Then
                _discount = value
                _items = Nothing
                OnPropertyChanged("Discount")
            End If
        End Set
    End Property

    Public Overridable Property POSTransactionID As Long
        Get
            Return _pOSTransactionID
        End Get
        Set(ByVal value As Long)
            If (CObj(_pOSTransactionID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pOSTransactionID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pOSTransactionID) IsNot Nothing)) Then
                _pOSTransactionID = value
                _items = Nothing
                OnPropertyChanged("POSTransactionID")
            End If
        End Set
    End Property

    Public Overridable Property ClerkIDName As String
        Get
            Return _clerkIDName
        End Get
        Set(ByVal value As String)
            ' String.Equals here is ordinal and case-sensitive, so "ABC" replaced by "abc" counts
            ' as a change. Nothing and String.Empty are also told apart: going from Nothing to ""
            ' raises the notification, as does going from "" back to Nothing. Two Nothing values
            ' raise nothing.
            If (_clerkIDName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _clerkIDName.Equals(value)) OrElse (value Is Nothing AndAlso _clerkIDName IsNot Nothing)) Then
                _clerkIDName = value
                _items = Nothing
                OnPropertyChanged("ClerkIDName")
            End If
        End Set
    End Property

    Public Overridable Property RegisterNumber As Int32
        Get
            Return _registerNumber
        End Get
        Set(ByVal value As Int32)
            ' Int32.MinValue (-2147483648) is the sentinel for this field, so a register number of
            ' that value cannot be told apart from a missing one.
            If (CObj(_registerNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _registerNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_registerNumber) IsNot Nothing)) Then
                _registerNumber = value
                _items = Nothing
                OnPropertyChanged("RegisterNumber")
            End If
        End Set
    End Property

    Public Overridable Property DateAdded As Date
        Get
            Return _dateAdded
        End Get
        Set(ByVal value As Date)
            ' Nothing in this class fills DateAdded with the current time. It holds whatever the
            ' caller or the loaded row supplies, or DATETIME_NULL.
            If (CObj(_dateAdded) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _dateAdded.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateAdded) IsNot Nothing)) Then
                _dateAdded = value
                _items = Nothing
                OnPropertyChanged("DateAdded")
            End If
        End Set
    End Property

    Public Overridable Property PollPOSID As Long
        Get
            Return _pollPOSID
        End Get
        Set(ByVal value As Long)
            If (CObj(_pollPOSID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pollPOSID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pollPOSID) IsNot Nothing)) Then
                _pollPOSID = value
                _items = Nothing
                OnPropertyChanged("PollPOSID")
            End If
        End Set
    End Property

    Public Overridable Property Sales_Incl_GST_EXCL As Decimal
        Get
            Return _sales_Incl_GST_EXCL
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_sales_Incl_GST_EXCL) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sales_Incl_GST_EXCL.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Incl_GST_EXCL) IsNot Nothing)) Then
                _sales_Incl_GST_EXCL = value
                _items = Nothing
                OnPropertyChanged("Sales_Incl_GST_EXCL")
            End If
        End Set
    End Property

    Public Overridable Property Sales_Excl_GST_EXCL As Decimal
        Get
            Return _sales_Excl_GST_EXCL
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_sales_Excl_GST_EXCL) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sales_Excl_GST_EXCL.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Excl_GST_EXCL) IsNot Nothing)) Then
                _sales_Excl_GST_EXCL = value
                _items = Nothing
                OnPropertyChanged("Sales_Excl_GST_EXCL")
            End If
        End Set
    End Property

    Public Overridable Property OtherInfo1 As String
        Get
            Return _otherInfo1
        End Get
        Set(ByVal value As String)
            ' The clauses must stay in this order. When _otherInfo1 is Nothing and value is not,
            ' the first clause is already true and OrElse stops there, so _otherInfo1.Equals is
            ' never called on Nothing. Reordering them could throw a NullReferenceException.
            If (_otherInfo1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _otherInfo1.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo1 IsNot Nothing)) Then
                _otherInfo1 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo1")
            End If
        End Set
    End Property

    Public Overridable Property OtherInfo2 As String
        Get
            Return _otherInfo2
        End Get
        Set(ByVal value As String)
            If (_otherInfo2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _otherInfo2.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo2 IsNot Nothing)) Then
                _otherInfo2 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo2")
            End If
        End Set
    End Property

    Public Overridable Property OtherInfo3 As String
        Get
            Return _otherInfo3
        End Get
        Set(ByVal value As String)
            If (_otherInfo3 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _otherInfo3.Equals(value)) OrElse (value Is Nothing AndAlso _otherInfo3 IsNot Nothing)) Then
                _otherInfo3 = value
                _items = Nothing
                OnPropertyChanged("OtherInfo3")
            End If
        End Set
    End Property

    Public Overridable Property InOutDel As Int32
        Get
            Return _inOutDel
        End Get
        Set(ByVal value As Int32)
            If (CObj(_inOutDel) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _inOutDel.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_inOutDel) IsNot Nothing)) Then
                _inOutDel = value
                _items = Nothing
                OnPropertyChanged("InOutDel")
            End If
        End Set
    End Property

    Public Overridable Property TransactionCount As Int16
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Int16)
            If (CObj(_transactionCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactionCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionCount) IsNot Nothing)) Then
                _transactionCount = value
                _items = Nothing
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property

    Public Overridable Property BusinessDay As Nullable(Of Date)
        Get
            Return _businessDay
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Nullable fields use a HasValue-based test. With no stored value, only a value that
            ' has one counts as a change. With a stored date d, CObj(value) boxes the new date, or
            ' gives Nothing when value has none. Date.Equals is true only for a boxed Date with
            ' the same ticks, so d then Nothing is a change, while both empty is not.
            If (Not _businessDay.HasValue AndAlso value.HasValue) OrElse (_businessDay.HasValue AndAlso Not _businessDay.Value.Equals(CObj(value))) Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property

    Public Overridable Property ClerkID As Nullable(Of Int32)
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Nullable(Of Int32))
            ' Traced through the test: ClerkID 5 set to 5 boxes an Int32 5, Equals is true and
            ' nothing happens. 5 set to Nothing boxes to Nothing, Equals is false, and the field
            ' becomes empty with a notification. Nothing set to 7 passes the first clause.
            If (Not _clerkID.HasValue AndAlso value.HasValue) OrElse (_clerkID.HasValue AndAlso Not _clerkID.Value.Equals(CObj(value))) Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property

    Public Overridable Property TransactionVersion As Nullable(Of Int16)
        Get
            Return _transactionVersion
        End Get
        Set(ByVal value As Nullable(Of Int16))
            ' CObj(value) boxes an Int16, and Int16.Equals(Object) is true only for a boxed Int16
            ' with the same number. Equal versions are therefore recognised and raise no event.
            If (Not _transactionVersion.HasValue AndAlso value.HasValue) OrElse (_transactionVersion.HasValue AndAlso Not _transactionVersion.Value.Equals(CObj(value))) Then
                _transactionVersion = value
                _items = Nothing
                OnPropertyChanged("TransactionVersion")
            End If
        End Set
    End Property

    Public Overridable Property Transactions As Int32
        Get
            Return _transactions
        End Get
        Set(ByVal value As Int32)
            ' Transactions (Int32) and TransactionCount (Int16) are separate fields. This class
            ' keeps no link between them.
            If (CObj(_transactions) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _transactions.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactions) IsNot Nothing)) Then
                _transactions = value
                _items = Nothing
                OnPropertyChanged("Transactions")
            End If
        End Set
    End Property

    Public Overridable Property RefundCode As String
        Get
            Return _refundCode
        End Get
        Set(ByVal value As String)
            If (_refundCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _refundCode.Equals(value)) OrElse (value Is Nothing AndAlso _refundCode IsNot Nothing)) Then
                _refundCode = value
                _items = Nothing
                OnPropertyChanged("RefundCode")
            End If
        End Set
    End Property

    Public Overridable Property TransactionRefundID As Nullable(Of Long)
        Get
            Return _transactionRefundID
        End Get
        Set(ByVal value As Nullable(Of Long))
            If (Not _transactionRefundID.HasValue AndAlso value.HasValue) OrElse (_transactionRefundID.HasValue AndAlso Not _transactionRefundID.Value.Equals(CObj(value))) Then
                _transactionRefundID = value
                _items = Nothing
                OnPropertyChanged("TransactionRefundID")
            End If
        End Set
    End Property

    Public Overridable Property ControlTransaction As String
        Get
            Return _controlTransaction
        End Get
        Set(ByVal value As String)
            If (_controlTransaction Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _controlTransaction.Equals(value)) OrElse (value Is Nothing AndAlso _controlTransaction IsNot Nothing)) Then
                _controlTransaction = value
                _items = Nothing
                OnPropertyChanged("ControlTransaction")
            End If
        End Set
    End Property

    Public Overridable Property ParentPOSTransactionId As Nullable(Of Long)
        Get
            Return _parentPOSTransactionId
        End Get
        Set(ByVal value As Nullable(Of Long))
            ' The name ends in "Id" here, unlike "ID" in POSTransactionID. The same spelling is
            ' used in every literal for this property, including the reader and dictionary column
            ' names, so any source column must match it.
            If (Not _parentPOSTransactionId.HasValue AndAlso value.HasValue) OrElse (_parentPOSTransactionId.HasValue AndAlso Not _parentPOSTransactionId.Value.Equals(CObj(value))) Then
                _parentPOSTransactionId = value
                _items = Nothing
                OnPropertyChanged("ParentPOSTransactionId")
            End If
        End Set
    End Property

    Public Overridable Property AuthoriserID As Nullable(Of Int32)
        Get
            Return _authoriserID
        End Get
        Set(ByVal value As Nullable(Of Int32))
            If (Not _authoriserID.HasValue AndAlso value.HasValue) OrElse (_authoriserID.HasValue AndAlso Not _authoriserID.Value.Equals(CObj(value))) Then
                _authoriserID = value
                _items = Nothing
                OnPropertyChanged("AuthoriserID")
            End If
        End Set
    End Property

    Public Overridable Property AuthoriserName As String
        Get
            Return _authoriserName
        End Get
        Set(ByVal value As String)
            If (_authoriserName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _authoriserName.Equals(value)) OrElse (value Is Nothing AndAlso _authoriserName IsNot Nothing)) Then
                _authoriserName = value
                _items = Nothing
                OnPropertyChanged("AuthoriserName")
            End If
        End Set
    End Property

    Public Overridable Property NonSales As Nullable(Of Decimal)
        Get
            Return _nonSales
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' The same ignore-scale rule as the Decimal setters applies. A stored 2.0 replaced by
            ' 2.00 counts as no change and keeps 2.0.
            If (Not _nonSales.HasValue AndAlso value.HasValue) OrElse (_nonSales.HasValue AndAlso Not _nonSales.Value.Equals(CObj(value))) Then
                _nonSales = value
                _items = Nothing
                OnPropertyChanged("NonSales")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Create empty business object
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Create a fully populated ArtsTransactionSummary
    ''' </summary>
    ''' <param name="transactionSummaryID">transactionSummaryID</param>
    ''' <param name="entityID">entityID</param>
    ''' <param name="entityTypeID">entityTypeID</param>
    ''' <param name="ownerEntityID">ownerEntityID</param>
    ''' <param name="sales_Incl_GST_INCL">sales_Incl_GST_INCL</param>
    ''' <param name="sales_Excl_GST_INCL">sales_Excl_GST_INCL</param>
    ''' <param name="gSTAmount">gSTAmount</param>
    ''' <param name="transactionDate">transactionDate</param>
    ''' <param name="discount">discount</param>
    ''' <param name="pOSTransactionID">pOSTransactionID</param>
    ''' <param name="clerkIDName">clerkIDName</param>
    ''' <param name="registerNumber">registerNumber</param>
    ''' <param name="dateAdded">dateAdded</param>
    ''' <param name="pollPOSID">pollPOSID</param>
    ''' <param name="sales_Incl_GST_EXCL">sales_Incl_GST_EXCL</param>
    ''' <param name="sales_Excl_GST_EXCL">sales_Excl_GST_EXCL</param>
    ''' <param name="otherInfo1">otherInfo1</param>
    ''' <param name="otherInfo2">otherInfo2</param>
    ''' <param name="otherInfo3">otherInfo3</param>
    ''' <param name="inOutDel">inOutDel</param>
    ''' <param name="transactionCount">transactionCount</param>
    ''' <param name="businessDay">businessDay</param>
    ''' <param name="clerkID">clerkID</param>
    ''' <param name="transactionVersion">transactionVersion</param>
    ''' <param name="transactions">transactions</param>
    ''' <param name="refundCode">refundCode</param>
    ''' <param name="transactionRefundID">transactionRefundID</param>
    ''' <param name="controlTransaction">controlTransaction</param>
    ''' <param name="parentPOSTransactionId">parentPOSTransactionId</param>
    ''' <param name="authoriserID">authoriserID</param>
    ''' <param name="authoriserName">authoriserName</param>
    ''' <param name="nonSales">nonSales</param>
    Public Sub New( _
        transactionSummaryID As Long, _
        entityID As Long, _
        entityTypeID As Long, _
        ownerEntityID As Long, _
        sales_Incl_GST_INCL As Decimal, _
        sales_Excl_GST_INCL As Decimal, _
        gSTAmount As Decimal, _
        transactionDate As Date, _
        discount As Decimal, _
        pOSTransactionID As Long, _
        clerkIDName As String, _
        registerNumber As Int32, _
        dateAdded As Date, _
        pollPOSID As Long, _
        sales_Incl_GST_EXCL As Decimal, _
        sales_Excl_GST_EXCL As Decimal, _
        otherInfo1 As String, _
        otherInfo2 As String, _
        otherInfo3 As String, _
        inOutDel As Int32, _
        transactionCount As Int16, _
        businessDay As Nullable(Of Date), _
        clerkID As Nullable(Of Int32), _
        transactionVersion As Nullable(Of Int16), _
        transactions As Int32, _
        refundCode As String, _
        transactionRefundID As Nullable(Of Long), _
        controlTransaction As String, _
        parentPOSTransactionId As Nullable(Of Long), _
        authoriserID As Nullable(Of Int32), _
        authoriserName As String, _
        nonSales As Nullable(Of Decimal))
        ' Fields are assigned directly, not through the properties. This raises no
        ' OnPropertyChanged, applies no change test and leaves _items Nothing, so the first read
        ' of Items builds the dictionary from exactly these arguments.
        _transactionSummaryID = transactionSummaryID
        _entityID = entityID
        _entityTypeID = entityTypeID
        _ownerEntityID = ownerEntityID
        _sales_Incl_GST_INCL = sales_Incl_GST_INCL
        _sales_Excl_GST_INCL = sales_Excl_GST_INCL
        _gSTAmount = gSTAmount
        _transactionDate = transactionDate
        _discount = discount
        _pOSTransactionID = pOSTransactionID
        _clerkIDName = clerkIDName
        _registerNumber = registerNumber
        _dateAdded = dateAdded
        _pollPOSID = pollPOSID
        _sales_Incl_GST_EXCL = sales_Incl_GST_EXCL
        _sales_Excl_GST_EXCL = sales_Excl_GST_EXCL
        _otherInfo1 = otherInfo1
        _otherInfo2 = otherInfo2
        _otherInfo3 = otherInfo3
        _inOutDel = inOutDel
        _transactionCount = transactionCount
        _businessDay = businessDay
        _clerkID = clerkID
        _transactionVersion = transactionVersion
        _transactions = transactions
        _refundCode = refundCode
        _transactionRefundID = transactionRefundID
        _controlTransaction = controlTransaction
        _parentPOSTransactionId = parentPOSTransactionId
        _authoriserID = authoriserID
        _authoriserName = authoriserName
        _nonSales = nonSales
    End Sub

    ''' <summary>
    ''' Create a populated ArtsTransactionSummary
    ''' </summary>
    ''' <param name="reader">IDataReader</param>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so the reader is closed after this one row. When
        ' building several objects from one reader in a loop, use the two-argument constructor
        ' with False instead.
        Me.New(reader, True)
    End Sub


    ''' <summary>
    ''' Create a populated ArtsTransactionSummary
    ''' </summary>
    ''' <param name="reader">IDataReader</param>
    ''' <param name="closeAfterRead">True to close reader after read</param>
    Public Sub New(ByVal reader As IDataReader, closeAfterRead As Boolean)
        ' Each field is read from the column of the same name, with the third argument giving the
        ' fallback for that field's type. This constructor makes no Read call itself.
        _transactionSummaryID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", Int64.MinValue)
        _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        _entityTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EntityTypeID", Int64.MinValue)
        _ownerEntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OwnerEntityID", Int64.MinValue)
        _sales_Incl_GST_INCL = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Sales_Incl_GST_INCL", Decimal.MinValue)
        _sales_Excl_GST_INCL = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Sales_Excl_GST_INCL", Decimal.MinValue)
        _gSTAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "GSTAmount", Decimal.MinValue)
        ' Both Date fields fall back to DATETIME_NULL, the same marker Empty assigns, so a
        ' comparison with Empty's dates holds for either source.
        _transactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _discount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Discount", Decimal.MinValue)
        _pOSTransactionID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "POSTransactionID", Int64.MinValue)
        ' Strings fall back to Nothing on this path, but to String.Empty in the dictionary
        ' constructor and in Empty. A missing text column therefore compares differently to Empty
        ' depending on which constructor built the object.
        _clerkIDName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ClerkIDName", CType(Nothing, String))
        _registerNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "RegisterNumber", Int32.MinValue)
        _dateAdded = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "DateAdded", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _pollPOSID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "PollPOSID", Int64.MinValue)
        _sales_Incl_GST_EXCL = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Sales_Incl_GST_EXCL", Decimal.MinValue)
        _sales_Excl_GST_EXCL = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Sales_Excl_GST_EXCL", Decimal.MinValue)
        _otherInfo1 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OtherInfo1", CType(Nothing, String))
        _otherInfo2 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OtherInfo2", CType(Nothing, String))
        _otherInfo3 = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OtherInfo3", CType(Nothing, String))
        _inOutDel = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "InOutDel", Int32.MinValue)
        _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionCount", Int16.MinValue)
        ' Nullable fields fall back to a Nullable with no value, matching what Empty assigns and
        ' what a fresh instance already holds.
        _businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "BusinessDay", CType(Nothing, Nullable(Of Date)))
        _clerkID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ClerkID", CType(Nothing, Nullable(Of Int32)))
        _transactionVersion = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionVersion", CType(Nothing, Nullable(Of Int16)))
        _transactions = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Transactions", Int32.MinValue)
        _refundCode = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "RefundCode", CType(Nothing, String))
        _transactionRefundID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionRefundID", CType(Nothing, Nullable(Of Long)))
        _controlTransaction = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ControlTransaction", CType(Nothing, String))
        _parentPOSTransactionId = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ParentPOSTransactionId", CType(Nothing, Nullable(Of Long)))
        _authoriserID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "AuthoriserID", CType(Nothing, Nullable(Of Int32)))
        _authoriserName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "AuthoriserName", CType(Nothing, String))
        _nonSales = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "NonSales", CType(Nothing, Nullable(Of Decimal)))
        ' The reader is closed only after all 32 fields are read. When closeAfterRead is False the
        ' caller keeps ownership and must close it.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Create a populated ArtsTransactionSummary
    ''' </summary>
    ''' <param name="dictionary">IDictionary</param>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' This uses the same column names and numeric and date fallbacks as the reader
        ' constructor, but looks them up by key in the dictionary. The dictionary is left
        ' unchanged, and there is nothing to close.
        _transactionSummaryID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Int64.MinValue)
        _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _entityTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityTypeID", Int64.MinValue)
        _ownerEntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OwnerEntityID", Int64.MinValue)
        _sales_Incl_GST_INCL = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Incl_GST_INCL", Decimal.MinValue)
        _sales_Excl_GST_INCL = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST_INCL", Decimal.MinValue)
        _gSTAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "GSTAmount", Decimal.MinValue)
        _transactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _discount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Discount", Decimal.MinValue)
        _pOSTransactionID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "POSTransactionID", Int64.MinValue)
        ' String fields fall back to String.Empty here, unlike Nothing in the reader constructor.
        _clerkIDName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ClerkIDName", String.Empty)
        _registerNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RegisterNumber", Int32.MinValue)
        _dateAdded = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DateAdded", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _pollPOSID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PollPOSID", Int64.MinValue)
        _sales_Incl_GST_EXCL = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Incl_GST_EXCL", Decimal.MinValue)
        _sales_Excl_GST_EXCL = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST_EXCL", Decimal.MinValue)
        _otherInfo1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo1", String.Empty)
        _otherInfo2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo2", String.Empty)
        _otherInfo3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OtherInfo3", String.Empty)
        _inOutDel = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "InOutDel", Int32.MinValue)
        _transactionCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCount", Int16.MinValue)
        ' Nullable fields again fall back to no value, as in the reader path.
        _businessDay = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDay", CType(Nothing, Nullable(Of Date)))
        _clerkID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ClerkID", CType(Nothing, Nullable(Of Int32)))
        _transactionVersion = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionVersion", CType(Nothing, Nullable(Of Int16)))
        _transactions = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Transactions", Int32.MinValue)
        _refundCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RefundCode", String.Empty)
        _transactionRefundID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionRefundID", CType(Nothing, Nullable(Of Long)))
        _controlTransaction = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ControlTransaction", String.Empty)
        _parentPOSTransactionId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ParentPOSTransactionId", CType(Nothing, Nullable(Of Long)))
        _authoriserID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AuthoriserID", CType(Nothing, Nullable(Of Int32)))
        _authoriserName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AuthoriserName", String.Empty)
        _nonSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "NonSales", CType(Nothing, Nullable(Of Decimal)))
    End Sub


    ''' <summary>
    ''' Get dictionary of properties for ArtsTransactionSummary
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when the cache is empty. It is built again after any
            ' setter that changed a value, or on the first read after construction.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                ' Keys equal the property names and are inserted in field order, giving 32
                ' entries. Dictionary.Add throws on a duplicate key, so each new key must be
                ' distinct. The values are boxed copies taken now, so changing the dictionary does
                ' not change the object.
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityTypeID", _entityTypeID)
                _items.Add("OwnerEntityID", _ownerEntityID)
                _items.Add("Sales_Incl_GST_INCL", _sales_Incl_GST_INCL)
                _items.Add("Sales_Excl_GST_INCL", _sales_Excl_GST_INCL)
                _items.Add("GSTAmount", _gSTAmount)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("Discount", _discount)
                _items.Add("POSTransactionID", _pOSTransactionID)
                _items.Add("ClerkIDName", _clerkIDName)
                _items.Add("RegisterNumber", _registerNumber)
                _items.Add("DateAdded", _dateAdded)
                _items.Add("PollPOSID", _pollPOSID)
                _items.Add("Sales_Incl_GST_EXCL", _sales_Incl_GST_EXCL)
                _items.Add("Sales_Excl_GST_EXCL", _sales_Excl_GST_EXCL)
                _items.Add("OtherInfo1", _otherInfo1)
                _items.Add("OtherInfo2", _otherInfo2)
                _items.Add("OtherInfo3", _otherInfo3)
                _items.Add("InOutDel", _inOutDel)
                _items.Add("TransactionCount", _transactionCount)
                ' A Nullable with no value boxes to Nothing. The "BusinessDay" key is therefore
                ' always present, with Nothing as its value when no date is set, and the same
                ' holds for the other Nullable keys and for string fields holding Nothing.
                _items.Add("BusinessDay", _businessDay)
                _items.Add("ClerkID", _clerkID)
                _items.Add("TransactionVersion", _transactionVersion)
                _items.Add("Transactions", _transactions)
                _items.Add("RefundCode", _refundCode)
                _items.Add("TransactionRefundID", _transactionRefundID)
                _items.Add("ControlTransaction", _controlTransaction)
                _items.Add("ParentPOSTransactionId", _parentPOSTransactionId)
                _items.Add("AuthoriserID", _authoriserID)
                _items.Add("AuthoriserName", _authoriserName)
                _items.Add("NonSales", _nonSales)
            End If
            ' The same dictionary is returned until a setter clears the cache. A caller holding an
            ' earlier reference keeps the old contents after a change, because the setter drops
            ' the reference rather than editing it.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Get an empty ArtsTransactionSummary
    ''' </summary>
    Public Shared ReadOnly Property Empty As ArtsTransactionSummary
        Get
            ' The instance is built on first use only. Every caller then gets the same object, so
            ' a property set on it is seen by every later caller of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New ArtsTransactionSummary()
                With emptyInstance
                    ' Values go through the property setters, so each one that differs from the
                    ' fresh instance's default calls OnPropertyChanged on the new instance and
                    ' resets its _items. For example, TransactionSummaryID moves from 0 to
                    ' Int64.MinValue and fires.
                    .TransactionSummaryID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .EntityTypeID = Int64.MinValue
                    .OwnerEntityID = Int64.MinValue
                    .Sales_Incl_GST_INCL = Decimal.MinValue
                    .Sales_Excl_GST_INCL = Decimal.MinValue
                    .GSTAmount = Decimal.MinValue
                    .TransactionDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .Discount = Decimal.MinValue
                    .POSTransactionID = Int64.MinValue
                    ' A fresh instance holds Nothing, so assigning String.Empty counts as a change
                    ' and fires a notification. Empty's strings are "" rather than Nothing.
                    .ClerkIDName = String.Empty
                    .RegisterNumber = Int32.MinValue
                    .DateAdded = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .PollPOSID = Int64.MinValue
                    .Sales_Incl_GST_EXCL = Decimal.MinValue
                    .Sales_Excl_GST_EXCL = Decimal.MinValue
                    .OtherInfo1 = String.Empty
                    .OtherInfo2 = String.Empty
                    .OtherInfo3 = String.Empty
                    .InOutDel = Int32.MinValue
                    .TransactionCount = Int16.MinValue
                    ' A fresh instance already has no BusinessDay, so this assignment fails the
                    ' HasValue test and raises nothing. The same holds for the other Nullable
                    ' assignments below.
                    .BusinessDay = CType(Nothing, Nullable(Of Date))
                    .ClerkID = CType(Nothing, Nullable(Of Int32))
                    .TransactionVersion = CType(Nothing, Nullable(Of Int16))
                    .Transactions = Int32.MinValue
                    .RefundCode = String.Empty
                    .TransactionRefundID = CType(Nothing, Nullable(Of Long))
                    .ControlTransaction = String.Empty
                    .ParentPOSTransactionId = CType(Nothing, Nullable(Of Long))
                    .AuthoriserID = CType(Nothing, Nullable(Of Int32))
                    .AuthoriserName = String.Empty
                    .NonSales = CType(Nothing, Nullable(Of Decimal))
                End With
                ' _empty is assigned only after every property has been set, so the field never
                ' points to a partly filled instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Create list of property information for ArtsTransactionSummary
    ''' </summary>
    ''' <returns>Collection of PropertyInfo objects</returns>
    ''' <remarks>Typical way for data access layer to check for columns when creating stored procedures or checking table definitions</remarks>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' A new collection is built on every call, so callers may change the result without
        ' affecting later calls.
        Dim props As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(ArtsTransactionSummary)

        ' GetProperty returns Nothing when no public property has the given name. A property
        ' renamed without updating its string here would add Nothing to the collection instead of
        ' failing. The entries follow the same order as the Items keys.
        props.Add(t.GetProperty("TransactionSummaryID"))
        props.Add(t.GetProperty("EntityID"))
        props.Add(t.GetProperty("EntityTypeID"))
        props.Add(t.GetProperty("OwnerEntityID"))
        props.Add(t.GetProperty("Sales_Incl_GST_INCL"))
        props.Add(t.GetProperty("Sales_Excl_GST_INCL"))
        props.Add(t.GetProperty("GSTAmount"))
        props.Add(t.GetProperty("TransactionDate"))
        props.Add(t.GetProperty("Discount"))
        props.Add(t.GetProperty("POSTransactionID"))
        props.Add(t.GetProperty("ClerkIDName"))
        props.Add(t.GetProperty("RegisterNumber"))
        props.Add(t.GetProperty("DateAdded"))
        props.Add(t.GetProperty("PollPOSID"))
        props.Add(t.GetProperty("Sales_Incl_GST_EXCL"))
        props.Add(t.GetProperty("Sales_Excl_GST_EXCL"))
        props.Add(t.GetProperty("OtherInfo1"))
        props.Add(t.GetProperty("OtherInfo2"))
        props.Add(t.GetProperty("OtherInfo3"))
        props.Add(t.GetProperty("InOutDel"))
        props.Add(t.GetProperty("TransactionCount"))
        props.Add(t.GetProperty("BusinessDay"))
        props.Add(t.GetProperty("ClerkID"))
        props.Add(t.GetProperty("TransactionVersion"))
        props.Add(t.GetProperty("Transactions"))
        props.Add(t.GetProperty("RefundCode"))
        props.Add(t.GetProperty("TransactionRefundID"))
        props.Add(t.GetProperty("ControlTransaction"))
        props.Add(t.GetProperty("ParentPOSTransactionId"))
        props.Add(t.GetProperty("AuthoriserID"))
        props.Add(t.GetProperty("AuthoriserName"))
        props.Add(t.GetProperty("NonSales"))
        ' Returns all 32 entries, one for each property the loaders and Items cover.
        Return props
    End Function

    ''' <summary>
    ''' Create list of property information for ArtsTransactionSummary used in procedures
    ''' </summary>
    ''' <returns>Collection of PropertyInfo objects</returns>
    ''' <remarks>Typical way for data access layer to check for columns when creating stored procedures or checking table definitions</remarks>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Returns exactly the list from PropertyInformation, as a new collection built by that
        ' call.
        Return PropertyInformation()
    End Function

End Class

End Namespace
