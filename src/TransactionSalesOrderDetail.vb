' Holds one sales-order detail record as a serializable entity, with one private backing field per
' column and an overridable property for each. There are four ways to fill an instance: the
' all-values constructor, a DataRow, the current row of an IDataReader, or an IDictionary keyed by
' property name. These loaders write the fields directly and raise no change events. After
' construction, a setter stores a new value only when it differs from the old one; it then drops
' the cached Items dictionary and calls OnPropertyChanged with the property name. Items rebuilds
' the name-to-value dictionary on demand, PropertyInformation lists the same properties by
' reflection in the same order, and the shared Empty instance holds the MinValue and DATETIME_NULL
' sentinels that the loaders also use as fallbacks.
Imports System.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxConstants
Imports Brinofen.Common.Data.DataHelper


#Region "TransactionSalesOrderDetail Class"

''' <summary>
''' Provides an in-memory representation for the TransactionSalesOrderDetail table.
''' </summary>
<Serializable()> _
Public Class TransactionSalesOrderDetail
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Private Variables"

    ''' <summary>
    ''' The backing fields are marked DebuggerBrowsableState.Never so debugger windows show only the
    ''' properties, whose getters return these fields unchanged. Each field is written either
    ''' directly by a constructor, which raises no event, or through its setter, which raises one
    ''' and discards _items.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerTitle As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerColour As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerType As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerFontSize As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _headerVisible As Int32
    ''' <summary>
    ''' Int64 field. The DataRow, reader and dictionary loaders all fall back to Int64.MinValue for
    ''' it, which is also the value Empty holds, so a record loaded without this column carries the
    ''' same ID as Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSalesOrderDetailID As Int64
    ''' <summary>
    ''' The Int32 fields here and below fall back to Int32.MinValue in every loader. Nothing in this
    ''' class restricts them to any range, so the setters accept any Int32, including negative
    ''' numbers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTransaction_typ As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTransaction_num As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iDetail_num As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iStatus_typ As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sItem_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sLocation_cd As String
    ''' <summary>
    ''' Despite the i prefix, _iApply_dt and _iEntry_dt are Date fields. The loaders fall back to
    ''' DATETIME_NULL for them, and Items stores them boxed as Date.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iApply_dt As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iEntry_dt As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sDescription As String
    ''' <summary>
    ''' The Double quantity fields fall back to Double.MinValue in every loader, and Empty holds
    ''' that same value. Nothing in this class derives one quantity from another; each one changes
    ''' only when it is assigned or loaded.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOrdered_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fShipped_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fBackorder_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fReturned_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sSellUnit_cd As String
    ''' <summary>
    ''' The Decimal amount fields fall back to Decimal.MinValue in every loader. Because Decimal
    ''' keeps its scale, a value loaded as 10.50 is stored with that scale until a numerically
    ''' different value is assigned.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mSellUnitPrice_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mSellUnitExtended_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sUnit_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mUnitPrice_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mExtended_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sTax_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sJob_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sRevenueAcct_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mCost_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTax_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fTax_pc As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mDiscount_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fDiscount_pc As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sIVUnit_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fInIVUnit_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iItem_typ As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fConversionRate As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iLine_id As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iKit_id As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iSourceDetail_num As Int32
    ''' <summary>
    ''' _entityID, _itemID and _vendorID are Int64, like _transactionSalesOrderDetailID, and share
    ''' the Int64.MinValue fallback. The class only stores them; it looks nothing up by them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Int64
    ''' <summary>
    ''' _salesOrderDate is a Date with the DATETIME_NULL fallback, unlike _weekEndingDate below,
    ''' which is a String.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesOrderDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit_cd As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit_Qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _purchaseUnit_ConversionRate As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iTaxableFlag As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOnHand_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fOnOrder_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onHand_PU As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _onOrder_PU As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Qty_PU As Double
    ''' <summary>
    ''' _lastOrder_PU and _weekEndingDate are Strings. They fall back to Nothing (DataRow and
    ''' reader) or String.Empty (dictionary), never DATETIME_NULL, and their setters compare text
    ''' ordinally rather than as dates.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastOrder_PU As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekEndingDate As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _buildToLevelQty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _usage As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _safetyStock As Double
    ''' <summary>
    ''' Backing field for the shared Empty instance. It is Nothing until Empty is first read.
    ''' Because it is Shared, it belongs to the type rather than to any instance and is not part of
    ''' a serialized record.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionSalesOrderDetail

#End Region


#Region "Properties"

    ''' <summary>
    ''' Represents the model for the TransactionSalesOrderDetail class.
    ''' </summary>
    ''' <remarks>
    ''' This property is read-only.
    ''' </remarks>
    Public Shared ReadOnly Property Empty() As TransactionSalesOrderDetail
        Get
            ' Built on the first access and reused afterwards, so every caller gets the same
            ' object. A caller that assigns one of its properties changes the sentinel values that
            ' all later callers of Empty see.
            If _empty Is Nothing Then
                ' The instance is filled through its setters rather than its fields. On a fresh
                ' instance, strings start as Nothing and numbers at zero, so those assignments
                ' differ from the current value: each stores the sentinel, clears _items and calls
                ' OnPropertyChanged while the object is still local to this getter.
                Dim emptyInstance As New TransactionSalesOrderDetail
                With emptyInstance
                    ' String fields get String.Empty here, while the DataRow and reader
                    ' constructors fall back to Nothing. The setters treat "" and Nothing as
                    ' different values, so a loaded string that equals Empty's text may still be
                    ' Nothing rather than "".
                    .HeaderTitle = String.Empty
                    .HeaderColour = String.Empty
                    ' Int32.MinValue, -2147483648, serves as the no-value marker for Int32 fields.
                    ' It matches the fallback the loaders pass, so a missing column and Empty
                    ' agree.
                    .HeaderType = Int32.MinValue
                    .HeaderFontSize = String.Empty
                    .HeaderVisible = Int32.MinValue
                    ' Int64.MinValue, -9223372036854775808, is the sentinel for the Int64 ID
                    ' fields, matching all three loaders.
                    .TransactionSalesOrderDetailID = Int64.MinValue
                    ' The Int32 fields iTransaction_typ through iStatus_typ all take the same
                    ' Int32.MinValue sentinel. No other value is reserved for them here.
                    .iTransaction_typ = Int32.MinValue
                    .iTransaction_num = Int32.MinValue
                    .iDetail_num = Int32.MinValue
                    .iStatus_typ = Int32.MinValue
                    .sItem_cd = String.Empty
                    .sLocation_cd = String.Empty
                    ' DATETIME_NULL comes from MxConstants and is the same fallback the loaders
                    ' use for Date columns. A date equal to it therefore matches Empty exactly,
                    ' because the Date setter compares ticks.
                    .iApply_dt = DATETIME_NULL
                    .iEntry_dt = DATETIME_NULL
                    .sDescription = String.Empty
                    ' Double.MinValue, about -1.797E+308, is the sentinel for Double fields.
                    ' Arithmetic on it overflows rather than throwing: 2 * Double.MinValue is
                    ' Double.NegativeInfinity, so a value must be tested against the sentinel
                    ' before it is used in a calculation.
                    .fOrdered_qty = Double.MinValue
                    .fShipped_qty = Double.MinValue
                    .fBackorder_qty = Double.MinValue
                    .fReturned_qty = Double.MinValue
                    .sSellUnit_cd = String.Empty
                    ' Decimal.MinValue, -79228162514264337593543950335, is the sentinel for amount
                    ' fields. Unlike Double, Decimal arithmetic that passes this bound throws
                    ' OverflowException; for example, Decimal.MinValue - 1 throws.
                    .mSellUnitPrice_amt = Decimal.MinValue
                    .mSellUnitExtended_amt = Decimal.MinValue
                    .sUnit_cd = String.Empty
                    .mUnitPrice_amt = Decimal.MinValue
                    ' mUnitPrice_amt and mExtended_amt take the same sentinel as the sell-unit
                    ' amounts. Empty does not relate the two pairs to each other.
                    .mExtended_amt = Decimal.MinValue
                    .sTax_cd = String.Empty
                    .sJob_cd = String.Empty
                    .sRevenueAcct_cd = String.Empty
                    .mCost_amt = Decimal.MinValue
                    .mTax_amt = Decimal.MinValue
                    .fTax_pc = Double.MinValue
                    .mDiscount_amt = Decimal.MinValue
                    .fDiscount_pc = Double.MinValue
                    .sIVUnit_cd = String.Empty
                    ' sIVUnit_cd gets String.Empty, and fInIVUnit_qty and fConversionRate get
                    ' Double.MinValue. None of these values is derived from another.
                    .fInIVUnit_qty = Double.MinValue
                    .iItem_typ = Int32.MinValue
                    .fConversionRate = Double.MinValue
                    .iLine_id = Int32.MinValue
                    .iKit_id = Int32.MinValue
                    .iSourceDetail_num = Int32.MinValue
                    ' EntityID, ItemID and VendorID are Int64 and get Int64.MinValue, like
                    ' TransactionSalesOrderDetailID.
                    .EntityID = Int64.MinValue
                    .ItemID = Int64.MinValue
                    ' SalesOrderDate shares DATETIME_NULL with iApply_dt and iEntry_dt.
                    .SalesOrderDate = DATETIME_NULL
                    .PurchaseUnit_cd = String.Empty
                    ' PurchaseUnit_Qty and PurchaseUnit_ConversionRate get Double.MinValue. A
                    ' product of the two sentinels overflows to positive infinity, so the sentinel
                    ' must be checked before either value is used in a conversion.
                    .PurchaseUnit_Qty = Double.MinValue
                    .PurchaseUnit_ConversionRate = Double.MinValue
                    ' iTaxableFlag and SortOrder are plain Int32 fields and get Int32.MinValue,
                    ' not zero or one.
                    .iTaxableFlag = Int32.MinValue
                    .VendorID = Int64.MinValue
                    .SortOrder = Int32.MinValue
                    .fOnHand_qty = Double.MinValue
                    .fOnOrder_qty = Double.MinValue
                    ' Sales_Qty and the _PU quantities get Double.MinValue. The class only stores
                    ' them and never computes one from another.
                    .Sales_Qty = Double.MinValue
                    .OnHand_PU = Double.MinValue
                    .OnOrder_PU = Double.MinValue
                    .Sales_Qty_PU = Double.MinValue
                    ' LastOrder_PU and WeekEndingDate are String properties, so they get
                    ' String.Empty rather than DATETIME_NULL.
                    .LastOrder_PU = String.Empty
                    .WeekEndingDate = String.Empty
                    .BuildToLevelQty = Double.MinValue
                    .Usage = Double.MinValue
                    ' SafetyStock is the last property set. Any property added to the class must
                    ' also be given a sentinel here, or Empty leaves it at the type default.
                    .SafetyStock = Double.MinValue
                End With
                ' _empty is assigned only after the With block finishes, so the shared field never
                ' holds an instance that this block has only partly filled.
                _empty = emptyInstance
            End If
            ' Later calls skip the build and return this same reference, so reads after the first
            ' cost only the Nothing check.
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Like every property here, this one is Overridable. The getter returns the stored field,
    ''' which is Nothing after a DataRow or reader load with no value and String.Empty after the
    ''' same case from a dictionary.
    ''' </summary>
    Public Overridable Property HeaderTitle() As String
        Get
            Return _headerTitle
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the test is: (old Nothing and new not Nothing)
            ' or (new not Nothing and old differs by String.Equals) or (new Nothing and old not
            ' Nothing). Worked cases: Nothing to "" raises the event; "A" to "A" does not; "A" to
            ' "a" does, because String.Equals is ordinal and case-sensitive; "A" to Nothing does;
            ' Nothing to Nothing does not. The old value's Equals is reached only when the first
            ' clause was False with a non-Nothing new value, so the old value cannot be Nothing
            ' there.
            If _headerTitle Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _headerTitle.Equals(value)) OrElse (value Is Nothing AndAlso _headerTitle IsNot Nothing) Then
                _headerTitle = value
                ' The change event is raised after _items is cleared, so a handler that reads
                ' Items inside the event gets the new value.
                ' Items caches a dictionary of every field. Clearing it here makes the next
                ' Items read rebuild it from the current fields. Any new setter, or any
                ' override of this one, must clear it too, or Items keeps returning the old
                ' value.
                _items = Nothing
                ' The event name is the literal property name. Renaming the property without
                ' changing this string leaves handlers and bindings that match on the name
                ' listening for a name that is no longer raised.
                OnPropertyChanged("HeaderTitle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same string change test as HeaderTitle. The Items key, the loader column name and
    ''' the event name are all "HeaderColour", matching the property name rather than the field
    ''' spelling.
    ''' </summary>
    Public Overridable Property HeaderColour() As String
        Get
            Return _headerColour
        End Get
        Set(ByVal value As String)
            If _headerColour Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _headerColour.Equals(value)) OrElse (value Is Nothing AndAlso _headerColour IsNot Nothing) Then
                _headerColour = value
                _items = Nothing
                OnPropertyChanged("HeaderColour")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32 property. Any Int32 is accepted, and nothing maps it to a fixed list of values here.
    ''' </summary>
    Public Overridable Property HeaderType() As Int32
        Get
            Return _headerType
        End Get
        Set(ByVal value As Int32)
            ' CObj boxes the Int32, and a boxed value type is never Nothing, so the first and
            ' third clauses are always False and the test reduces to Not
            ' _headerType.Equals(value). For example, old 0 and new Int32.MinValue raises
            ' "HeaderType"; old 5 and new 5 raises nothing and leaves _items cached.
            If CObj(_headerType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _headerType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_headerType) IsNot Nothing) Then
                _headerType = value
                _items = Nothing
                OnPropertyChanged("HeaderType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' HeaderFontSize is stored as a String, not a number, so "12" and "12.0" count as different
    ''' values and both changes raise an event.
    ''' </summary>
    Public Overridable Property HeaderFontSize() As String
        Get
            Return _headerFontSize
        End Get
        Set(ByVal value As String)
            If _headerFontSize Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _headerFontSize.Equals(value)) OrElse (value Is Nothing AndAlso _headerFontSize IsNot Nothing) Then
                _headerFontSize = value
                _items = Nothing
                OnPropertyChanged("HeaderFontSize")
            End If
        End Set
    End Property

    ''' <summary>
    ''' HeaderVisible is an Int32, not a Boolean. Every Int32 counts as a distinct value, so
    ''' changing 1 to 2 raises the event even where both might be read as visible.
    ''' </summary>
    Public Overridable Property HeaderVisible() As Int32
        Get
            Return _headerVisible
        End Get
        Set(ByVal value As Int32)
            If CObj(_headerVisible) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _headerVisible.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_headerVisible) IsNot Nothing) Then
                _headerVisible = value
                _items = Nothing
                OnPropertyChanged("HeaderVisible")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This property is settable like the others. Assigning a new ID raises a change event and
    ''' clears _items, and nothing here makes it read-only after loading.
    ''' </summary>
    Public Overridable Property TransactionSalesOrderDetailID() As Int64
        Get
            Return _transactionSalesOrderDetailID
        End Get
        Set(ByVal value As Int64)
            ' Int64.Equals compares the 64-bit values directly. For example, old Int64.MinValue
            ' from a missing column and new 42 raises "TransactionSalesOrderDetailID", while
            ' reassigning 42 raises nothing.
            If CObj(_transactionSalesOrderDetailID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionSalesOrderDetailID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionSalesOrderDetailID) IsNot Nothing) Then
                _transactionSalesOrderDetailID = value
                _items = Nothing
                OnPropertyChanged("TransactionSalesOrderDetailID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' iTransaction_typ, iTransaction_num, iDetail_num and iStatus_typ are independent Int32
    ''' values. The class does not check them against each other or treat any combination as unique.
    ''' </summary>
    Public Overridable Property iTransaction_typ() As Int32
        Get
            Return _iTransaction_typ
        End Get
        Set(ByVal value As Int32)
            If CObj(_iTransaction_typ) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iTransaction_typ.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iTransaction_typ) IsNot Nothing) Then
                _iTransaction_typ = value
                _items = Nothing
                OnPropertyChanged("iTransaction_typ")
            End If
        End Set
    End Property

    Public Overridable Property iTransaction_num() As Int32
        Get
            Return _iTransaction_num
        End Get
        Set(ByVal value As Int32)
            If CObj(_iTransaction_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iTransaction_num.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iTransaction_num) IsNot Nothing) Then
                _iTransaction_num = value
                _items = Nothing
                OnPropertyChanged("iTransaction_num")
            End If
        End Set
    End Property

    Public Overridable Property iDetail_num() As Int32
        Get
            Return _iDetail_num
        End Get
        Set(ByVal value As Int32)
            If CObj(_iDetail_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iDetail_num.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iDetail_num) IsNot Nothing) Then
                _iDetail_num = value
                _items = Nothing
                OnPropertyChanged("iDetail_num")
            End If
        End Set
    End Property

    Public Overridable Property iStatus_typ() As Int32
        Get
            Return _iStatus_typ
        End Get
        Set(ByVal value As Int32)
            If CObj(_iStatus_typ) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iStatus_typ.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iStatus_typ) IsNot Nothing) Then
                _iStatus_typ = value
                _items = Nothing
                OnPropertyChanged("iStatus_typ")
            End If
        End Set
    End Property

    ''' <summary>
    ''' sItem_cd is compared ordinally, so padded text such as "A1 " is a different value from "A1"
    ''' and raises an event; the setter trims nothing.
    ''' </summary>
    Public Overridable Property sItem_cd() As String
        Get
            Return _sItem_cd
        End Get
        Set(ByVal value As String)
            If _sItem_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sItem_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sItem_cd IsNot Nothing) Then
                _sItem_cd = value
                _items = Nothing
                OnPropertyChanged("sItem_cd")
            End If
        End Set
    End Property

    Public Overridable Property sLocation_cd() As String
        Get
            Return _sLocation_cd
        End Get
        Set(ByVal value As String)
            If _sLocation_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sLocation_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sLocation_cd IsNot Nothing) Then
                _sLocation_cd = value
                _items = Nothing
                OnPropertyChanged("sLocation_cd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date property, despite its i prefix. Its loaders fall back to DATETIME_NULL.
    ''' </summary>
    Public Overridable Property iApply_dt() As Date
        Get
            Return _iApply_dt
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals compares ticks only and ignores Kind. A Utc value and a Local value
            ' with the same ticks therefore count as unchanged and raise no event, while values
            ' one tick apart do raise one.
            If CObj(_iApply_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iApply_dt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iApply_dt) IsNot Nothing) Then
                _iApply_dt = value
                _items = Nothing
                OnPropertyChanged("iApply_dt")
            End If
        End Set
    End Property

    Public Overridable Property iEntry_dt() As Date
        Get
            Return _iEntry_dt
        End Get
        Set(ByVal value As Date)
            If CObj(_iEntry_dt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iEntry_dt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iEntry_dt) IsNot Nothing) Then
                _iEntry_dt = value
                _items = Nothing
                OnPropertyChanged("iEntry_dt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' sDescription uses the same ordinal string test as HeaderTitle. A description that changes
    ''' only in letter case still raises an event.
    ''' </summary>
    Public Overridable Property sDescription() As String
        Get
            Return _sDescription
        End Get
        Set(ByVal value As String)
            If _sDescription Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sDescription.Equals(value)) OrElse (value Is Nothing AndAlso _sDescription IsNot Nothing) Then
                _sDescription = value
                _items = Nothing
                OnPropertyChanged("sDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property. The DataRow, reader and dictionary loaders all fall back to Double.MinValue
    ''' when no value is read.
    ''' </summary>
    Public Overridable Property fOrdered_qty() As Double
        Get
            Return _fOrdered_qty
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning NaN
            ' over NaN, or -0.0 over 0.0, therefore raises nothing and keeps the old stored value,
            ' while 1.0 to 1.0000000001 raises "fOrdered_qty".
            If CObj(_fOrdered_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fOrdered_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fOrdered_qty) IsNot Nothing) Then
                _fOrdered_qty = value
                _items = Nothing
                OnPropertyChanged("fOrdered_qty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' fShipped_qty, fBackorder_qty and fReturned_qty are stored independently of fOrdered_qty. No
    ''' total or remainder is computed or checked between them here.
    ''' </summary>
    Public Overridable Property fShipped_qty() As Double
        Get
            Return _fShipped_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_fShipped_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fShipped_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fShipped_qty) IsNot Nothing) Then
                _fShipped_qty = value
                _items = Nothing
                OnPropertyChanged("fShipped_qty")
            End If
        End Set
    End Property

    Public Overridable Property fBackorder_qty() As Double
        Get
            Return _fBackorder_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_fBackorder_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fBackorder_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fBackorder_qty) IsNot Nothing) Then
                _fBackorder_qty = value
                _items = Nothing
                OnPropertyChanged("fBackorder_qty")
            End If
        End Set
    End Property

    Public Overridable Property fReturned_qty() As Double
        Get
            Return _fReturned_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_fReturned_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fReturned_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fReturned_qty) IsNot Nothing) Then
                _fReturned_qty = value
                _items = Nothing
                OnPropertyChanged("fReturned_qty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' sSellUnit_cd and sUnit_cd are separate strings. Nothing in this class converts a value
    ''' between the two units.
    ''' </summary>
    Public Overridable Property sSellUnit_cd() As String
        Get
            Return _sSellUnit_cd
        End Get
        Set(ByVal value As String)
            If _sSellUnit_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sSellUnit_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sSellUnit_cd IsNot Nothing) Then
                _sSellUnit_cd = value
                _items = Nothing
                OnPropertyChanged("sSellUnit_cd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal property with a Decimal.MinValue fallback in every loader.
    ''' </summary>
    Public Overridable Property mSellUnitPrice_amt() As Decimal
        Get
            Return _mSellUnitPrice_amt
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale. Assigning 1.00 over 1.0 raises no
            ' event, and the field keeps the old scale, 1.0, because nothing is stored.
            If CObj(_mSellUnitPrice_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mSellUnitPrice_amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mSellUnitPrice_amt) IsNot Nothing) Then
                _mSellUnitPrice_amt = value
                _items = Nothing
                OnPropertyChanged("mSellUnitPrice_amt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Nothing in this class derives it from mSellUnitPrice_amt or from any
    ''' quantity; it changes only when assigned or loaded.
    ''' </summary>
    Public Overridable Property mSellUnitExtended_amt() As Decimal
        Get
            Return _mSellUnitExtended_amt
        End Get
        Set(ByVal value As Decimal)
            If CObj(_mSellUnitExtended_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mSellUnitExtended_amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mSellUnitExtended_amt) IsNot Nothing) Then
                _mSellUnitExtended_amt = value
                _items = Nothing
                OnPropertyChanged("mSellUnitExtended_amt")
            End If
        End Set
    End Property

    Public Overridable Property sUnit_cd() As String
        Get
            Return _sUnit_cd
        End Get
        Set(ByVal value As String)
            If _sUnit_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sUnit_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sUnit_cd IsNot Nothing) Then
                _sUnit_cd = value
                _items = Nothing
                OnPropertyChanged("sUnit_cd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' mUnitPrice_amt is kept separately from mSellUnitPrice_amt. The class does not compare or
    ''' copy one to the other.
    ''' </summary>
    Public Overridable Property mUnitPrice_amt() As Decimal
        Get
            Return _mUnitPrice_amt
        End Get
        Set(ByVal value As Decimal)
            If CObj(_mUnitPrice_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mUnitPrice_amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mUnitPrice_amt) IsNot Nothing) Then
                _mUnitPrice_amt = value
                _items = Nothing
                OnPropertyChanged("mUnitPrice_amt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' mExtended_amt is stored as given and never recomputed from mUnitPrice_amt, a quantity or the
    ''' discount fields.
    ''' </summary>
    Public Overridable Property mExtended_amt() As Decimal
        Get
            Return _mExtended_amt
        End Get
        Set(ByVal value As Decimal)
            If CObj(_mExtended_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mExtended_amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mExtended_amt) IsNot Nothing) Then
                _mExtended_amt = value
                _items = Nothing
                OnPropertyChanged("mExtended_amt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' sTax_cd, sJob_cd and sRevenueAcct_cd are plain strings that are compared ordinally. The
    ''' class does not look them up or validate them.
    ''' </summary>
    Public Overridable Property sTax_cd() As String
        Get
            Return _sTax_cd
        End Get
        Set(ByVal value As String)
            If _sTax_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sTax_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sTax_cd IsNot Nothing) Then
                _sTax_cd = value
                _items = Nothing
                OnPropertyChanged("sTax_cd")
            End If
        End Set
    End Property

    Public Overridable Property sJob_cd() As String
        Get
            Return _sJob_cd
        End Get
        Set(ByVal value As String)
            If _sJob_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sJob_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sJob_cd IsNot Nothing) Then
                _sJob_cd = value
                _items = Nothing
                OnPropertyChanged("sJob_cd")
            End If
        End Set
    End Property

    Public Overridable Property sRevenueAcct_cd() As String
        Get
            Return _sRevenueAcct_cd
        End Get
        Set(ByVal value As String)
            If _sRevenueAcct_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sRevenueAcct_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sRevenueAcct_cd IsNot Nothing) Then
                _sRevenueAcct_cd = value
                _items = Nothing
                OnPropertyChanged("sRevenueAcct_cd")
            End If
        End Set
    End Property

    Public Overridable Property mCost_amt() As Decimal
        Get
            Return _mCost_amt
        End Get
        Set(ByVal value As Decimal)
            If CObj(_mCost_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mCost_amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mCost_amt) IsNot Nothing) Then
                _mCost_amt = value
                _items = Nothing
                OnPropertyChanged("mCost_amt")
            End If
        End Set
    End Property

    ''' <summary>
    ''' mTax_amt and fTax_pc are stored independently. Changing fTax_pc does not update mTax_amt,
    ''' and each raises only its own change event.
    ''' </summary>
    Public Overridable Property mTax_amt() As Decimal
        Get
            Return _mTax_amt
        End Get
        Set(ByVal value As Decimal)
            If CObj(_mTax_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mTax_amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mTax_amt) IsNot Nothing) Then
                _mTax_amt = value
                _items = Nothing
                OnPropertyChanged("mTax_amt")
            End If
        End Set
    End Property

    Public Overridable Property fTax_pc() As Double
        Get
            Return _fTax_pc
        End Get
        Set(ByVal value As Double)
            If CObj(_fTax_pc) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fTax_pc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fTax_pc) IsNot Nothing) Then
                _fTax_pc = value
                _items = Nothing
                OnPropertyChanged("fTax_pc")
            End If
        End Set
    End Property

    ''' <summary>
    ''' mDiscount_amt and fDiscount_pc are stored independently, the same way as the tax pair.
    ''' Neither setter touches the other field.
    ''' </summary>
    Public Overridable Property mDiscount_amt() As Decimal
        Get
            Return _mDiscount_amt
        End Get
        Set(ByVal value As Decimal)
            If CObj(_mDiscount_amt) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _mDiscount_amt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_mDiscount_amt) IsNot Nothing) Then
                _mDiscount_amt = value
                _items = Nothing
                OnPropertyChanged("mDiscount_amt")
            End If
        End Set
    End Property

    Public Overridable Property fDiscount_pc() As Double
        Get
            Return _fDiscount_pc
        End Get
        Set(ByVal value As Double)
            If CObj(_fDiscount_pc) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fDiscount_pc.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fDiscount_pc) IsNot Nothing) Then
                _fDiscount_pc = value
                _items = Nothing
                OnPropertyChanged("fDiscount_pc")
            End If
        End Set
    End Property

    Public Overridable Property sIVUnit_cd() As String
        Get
            Return _sIVUnit_cd
        End Get
        Set(ByVal value As String)
            If _sIVUnit_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _sIVUnit_cd.Equals(value)) OrElse (value Is Nothing AndAlso _sIVUnit_cd IsNot Nothing) Then
                _sIVUnit_cd = value
                _items = Nothing
                OnPropertyChanged("sIVUnit_cd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' fInIVUnit_qty is not recalculated when fConversionRate or any other quantity changes; each
    ''' setter writes only its own field.
    ''' </summary>
    Public Overridable Property fInIVUnit_qty() As Double
        Get
            Return _fInIVUnit_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_fInIVUnit_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fInIVUnit_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fInIVUnit_qty) IsNot Nothing) Then
                _fInIVUnit_qty = value
                _items = Nothing
                OnPropertyChanged("fInIVUnit_qty")
            End If
        End Set
    End Property

    Public Overridable Property iItem_typ() As Int32
        Get
            Return _iItem_typ
        End Get
        Set(ByVal value As Int32)
            If CObj(_iItem_typ) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iItem_typ.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iItem_typ) IsNot Nothing) Then
                _iItem_typ = value
                _items = Nothing
                OnPropertyChanged("iItem_typ")
            End If
        End Set
    End Property

    ''' <summary>
    ''' fConversionRate is a stored value only and is not applied anywhere in this class. Its
    ''' sentinel, Double.MinValue, must be excluded before it is used as a multiplier.
    ''' </summary>
    Public Overridable Property fConversionRate() As Double
        Get
            Return _fConversionRate
        End Get
        Set(ByVal value As Double)
            If CObj(_fConversionRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fConversionRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fConversionRate) IsNot Nothing) Then
                _fConversionRate = value
                _items = Nothing
                OnPropertyChanged("fConversionRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' iLine_id, iKit_id and iSourceDetail_num are independent Int32 values with no relation
    ''' enforced here.
    ''' </summary>
    Public Overridable Property iLine_id() As Int32
        Get
            Return _iLine_id
        End Get
        Set(ByVal value As Int32)
            If CObj(_iLine_id) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iLine_id.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iLine_id) IsNot Nothing) Then
                _iLine_id = value
                _items = Nothing
                OnPropertyChanged("iLine_id")
            End If
        End Set
    End Property

    Public Overridable Property iKit_id() As Int32
        Get
            Return _iKit_id
        End Get
        Set(ByVal value As Int32)
            If CObj(_iKit_id) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iKit_id.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iKit_id) IsNot Nothing) Then
                _iKit_id = value
                _items = Nothing
                OnPropertyChanged("iKit_id")
            End If
        End Set
    End Property

    Public Overridable Property iSourceDetail_num() As Int32
        Get
            Return _iSourceDetail_num
        End Get
        Set(ByVal value As Int32)
            If CObj(_iSourceDetail_num) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iSourceDetail_num.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iSourceDetail_num) IsNot Nothing) Then
                _iSourceDetail_num = value
                _items = Nothing
                OnPropertyChanged("iSourceDetail_num")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Items key, loader column name and event name are all "EntityID", while the field is
    ''' _entityID. These three spellings must stay aligned for a DataRow, reader or dictionary to
    ''' fill this property.
    ''' </summary>
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemID is an Int64 stored alongside sItem_cd. The class does not keep the two consistent
    ''' with each other.
    ''' </summary>
    Public Overridable Property ItemID() As Int64
        Get
            Return _itemID
        End Get
        Set(ByVal value As Int64)
            If CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date property using the same tick comparison as iApply_dt. DATETIME_NULL is its loader
    ''' fallback and its Empty value.
    ''' </summary>
    Public Overridable Property SalesOrderDate() As Date
        Get
            Return _salesOrderDate
        End Get
        Set(ByVal value As Date)
            If CObj(_salesOrderDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesOrderDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesOrderDate) IsNot Nothing) Then
                _salesOrderDate = value
                _items = Nothing
                OnPropertyChanged("SalesOrderDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseUnit_cd is a separate string from sSellUnit_cd, sUnit_cd and sIVUnit_cd, and nothing
    ''' here converts between them.
    ''' </summary>
    Public Overridable Property PurchaseUnit_cd() As String
        Get
            Return _purchaseUnit_cd
        End Get
        Set(ByVal value As String)
            If _purchaseUnit_cd Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _purchaseUnit_cd.Equals(value)) OrElse (value Is Nothing AndAlso _purchaseUnit_cd IsNot Nothing) Then
                _purchaseUnit_cd = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit_cd")
            End If
        End Set
    End Property

    Public Overridable Property PurchaseUnit_Qty() As Double
        Get
            Return _purchaseUnit_Qty
        End Get
        Set(ByVal value As Double)
            If CObj(_purchaseUnit_Qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _purchaseUnit_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseUnit_Qty) IsNot Nothing) Then
                _purchaseUnit_Qty = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit_Qty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchaseUnit_ConversionRate is stored but not applied to PurchaseUnit_Qty or the _PU
    ''' quantities in this class.
    ''' </summary>
    Public Overridable Property PurchaseUnit_ConversionRate() As Double
        Get
            Return _purchaseUnit_ConversionRate
        End Get
        Set(ByVal value As Double)
            If CObj(_purchaseUnit_ConversionRate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _purchaseUnit_ConversionRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_purchaseUnit_ConversionRate) IsNot Nothing) Then
                _purchaseUnit_ConversionRate = value
                _items = Nothing
                OnPropertyChanged("PurchaseUnit_ConversionRate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' iTaxableFlag is an Int32 that accepts any value. It is not tied to sTax_cd or mTax_amt here.
    ''' </summary>
    Public Overridable Property iTaxableFlag() As Int32
        Get
            Return _iTaxableFlag
        End Get
        Set(ByVal value As Int32)
            If CObj(_iTaxableFlag) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _iTaxableFlag.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iTaxableFlag) IsNot Nothing) Then
                _iTaxableFlag = value
                _items = Nothing
                OnPropertyChanged("iTaxableFlag")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VendorID is an Int64 whose fallback is Int64.MinValue, like the other ID fields.
    ''' </summary>
    Public Overridable Property VendorID() As Int64
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Int64)
            If CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SortOrder is stored only. Nothing in this class orders records by it, so any sorting happens
    ''' in code that reads the property.
    ''' </summary>
    Public Overridable Property SortOrder() As Int32
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Int32)
            If CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing) Then
                _sortOrder = value
                _items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property

    ''' <summary>
    ''' fOnHand_qty and fOnOrder_qty are Doubles with the Double.MinValue fallback, and each is set
    ''' only by its own setter or a loader.
    ''' </summary>
    Public Overridable Property fOnHand_qty() As Double
        Get
            Return _fOnHand_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_fOnHand_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fOnHand_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fOnHand_qty) IsNot Nothing) Then
                _fOnHand_qty = value
                _items = Nothing
                OnPropertyChanged("fOnHand_qty")
            End If
        End Set
    End Property

    Public Overridable Property fOnOrder_qty() As Double
        Get
            Return _fOnOrder_qty
        End Get
        Set(ByVal value As Double)
            If CObj(_fOnOrder_qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _fOnOrder_qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fOnOrder_qty) IsNot Nothing) Then
                _fOnOrder_qty = value
                _items = Nothing
                OnPropertyChanged("fOnOrder_qty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The field is _sales_Qty, but the key, column name and event name are "Sales_Qty". Renaming
    ''' the property means changing all of them together.
    ''' </summary>
    Public Overridable Property Sales_Qty() As Double
        Get
            Return _sales_Qty
        End Get
        Set(ByVal value As Double)
            If CObj(_sales_Qty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sales_Qty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Qty) IsNot Nothing) Then
                _sales_Qty = value
                _items = Nothing
                OnPropertyChanged("Sales_Qty")
            End If
        End Set
    End Property

    ''' <summary>
    ''' OnHand_PU, OnOrder_PU and Sales_Qty_PU are stored independently of fOnHand_qty,
    ''' fOnOrder_qty, Sales_Qty and PurchaseUnit_ConversionRate. Nothing here converts between them.
    ''' </summary>
    Public Overridable Property OnHand_PU() As Double
        Get
            Return _onHand_PU
        End Get
        Set(ByVal value As Double)
            If CObj(_onHand_PU) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _onHand_PU.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_onHand_PU) IsNot Nothing) Then
                _onHand_PU = value
                _items = Nothing
                OnPropertyChanged("OnHand_PU")
            End If
        End Set
    End Property

    Public Overridable Property OnOrder_PU() As Double
        Get
            Return _onOrder_PU
        End Get
        Set(ByVal value As Double)
            If CObj(_onOrder_PU) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _onOrder_PU.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_onOrder_PU) IsNot Nothing) Then
                _onOrder_PU = value
                _items = Nothing
                OnPropertyChanged("OnOrder_PU")
            End If
        End Set
    End Property

    Public Overridable Property Sales_Qty_PU() As Double
        Get
            Return _sales_Qty_PU
        End Get
        Set(ByVal value As Double)
            If CObj(_sales_Qty_PU) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sales_Qty_PU.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Qty_PU) IsNot Nothing) Then
                _sales_Qty_PU = value
                _items = Nothing
                OnPropertyChanged("Sales_Qty_PU")
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastOrder_PU is a String, so its setter uses the ordinal text comparison, and its loaders
    ''' fall back to Nothing or String.Empty.
    ''' </summary>
    Public Overridable Property LastOrder_PU() As String
        Get
            Return _lastOrder_PU
        End Get
        Set(ByVal value As String)
            If _lastOrder_PU Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _lastOrder_PU.Equals(value)) OrElse (value Is Nothing AndAlso _lastOrder_PU IsNot Nothing) Then
                _lastOrder_PU = value
                _items = Nothing
                OnPropertyChanged("LastOrder_PU")
            End If
        End Set
    End Property

    ''' <summary>
    ''' WeekEndingDate is a String, not a Date. Two spellings of the same day count as a change, and
    ''' its fallback is Nothing or String.Empty rather than DATETIME_NULL.
    ''' </summary>
    Public Overridable Property WeekEndingDate() As String
        Get
            Return _weekEndingDate
        End Get
        Set(ByVal value As String)
            If _weekEndingDate Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _weekEndingDate.Equals(value)) OrElse (value Is Nothing AndAlso _weekEndingDate IsNot Nothing) Then
                _weekEndingDate = value
                _items = Nothing
                OnPropertyChanged("WeekEndingDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' BuildToLevelQty, Usage and SafetyStock are Doubles that the class stores but does not
    ''' compute from other quantities.
    ''' </summary>
    Public Overridable Property BuildToLevelQty() As Double
        Get
            Return _buildToLevelQty
        End Get
        Set(ByVal value As Double)
            If CObj(_buildToLevelQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _buildToLevelQty.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_buildToLevelQty) IsNot Nothing) Then
                _buildToLevelQty = value
                _items = Nothing
                OnPropertyChanged("BuildToLevelQty")
            End If
        End Set
    End Property

    Public Overridable Property Usage() As Double
        Get
            Return _usage
        End Get
        Set(ByVal value As Double)
            If CObj(_usage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _usage.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_usage) IsNot Nothing) Then
                _usage = value
                _items = Nothing
                OnPropertyChanged("Usage")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SafetyStock is last in the field list, the loaders, Items and PropertyInformation. A new
    ''' property has to be added to all of these, and to Empty, to be carried through each path.
    ''' </summary>
    Public Overridable Property SafetyStock() As Double
        Get
            Return _safetyStock
        End Get
        Set(ByVal value As Double)
            If CObj(_safetyStock) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _safetyStock.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_safetyStock) IsNot Nothing) Then
                _safetyStock = value
                _items = Nothing
                OnPropertyChanged("SafetyStock")
            End If
        End Set
    End Property
#End Region


#Region "Constructors"

    ''' <summary>
    ''' Creates a new TransactionSalesOrderDetail instance.
    ''' </summary>
    ''' <remarks>
    ''' This constructor is not intended to be used directly at design time
    ''' </remarks>
    Public Sub New()
        ' Leaves every field at its type default: Nothing for strings, 0 for numbers and the
        ' default Date. These are not the Empty sentinels, so an instance made this way differs
        ' field by field from Empty.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new TransactionSalesOrderDetail instance initialized with given values.
    ''' </summary>
    ''' <param name="transactionSalesOrderDetailID">Database field type: int8</param>
    ''' <param name="iTransaction_typ">Database field type: int4</param>
    ''' <param name="iTransaction_num">Database field type: int4</param>
    ''' <param name="iDetail_num">Database field type: int4</param>
    ''' <param name="iStatus_typ">Database field type: int4</param>
    ''' <param name="sItem_cd">Database field type: char</param>
    ''' <param name="sLocation_cd">Database field type: char</param>
    ''' <param name="iApply_dt">Database field type: date</param>
    ''' <param name="iEntry_dt">Database field type: date</param>
    ''' <param name="sDescription">Database field type: char</param>
    ''' <param name="fOrdered_qty">Database field type: float8</param>
    ''' <param name="fShipped_qty">Database field type: float8</param>
    ''' <param name="fBackorder_qty">Database field type: float8</param>
    ''' <param name="fReturned_qty">Database field type: float8</param>
    ''' <param name="sSellUnit_cd">Database field type: char</param>
    ''' <param name="mSellUnitPrice_amt">Database field type: decimal</param>
    ''' <param name="mSellUnitExtended_amt">Database field type: decimal</param>
    ''' <param name="sUnit_cd">Database field type: char</param>
    ''' <param name="mUnitPrice_amt">Database field type: decimal</param>
    ''' <param name="mExtended_amt">Database field type: decimal</param>
    ''' <param name="sTax_cd">Database field type: char</param>
    ''' <param name="sJob_cd">Database field type: char</param>
    ''' <param name="sRevenueAcct_cd">Database field type: char</param>
    ''' <param name="mCost_amt">Database field type: decimal</param>
    ''' <param name="mTax_amt">Database field type: decimal</param>
    ''' <param name="fTax_pc">Database field type: float8</param>
    ''' <param name="mDiscount_amt">Database field type: decimal</param>
    ''' <param name="fDiscount_pc">Database field type: float8</param>
    ''' <param name="sIVUnit_cd">Database field type: char</param>
    ''' <param name="fInIVUnit_qty">Database field type: float8</param>
    ''' <param name="iItem_typ">Database field type: int4</param>
    ''' <param name="fConversionRate">Database field type: float8</param>
    ''' <param name="iLine_id">Database field type: int4</param>
    ''' <param name="iKit_id">Database field type: int4</param>
    ''' <param name="iSourceDetail_num">Database field type: int4</param>
    ''' <param name="entityID">Database field type: int8</param>
    ''' <param name="itemID">Database field type: int8</param>
    ''' <param name="salesOrderDate">Database field type: date</param>
    ''' <param name="purchaseUnit_cd">Database field type: char</param>
    ''' <param name="purchaseUnit_Qty">Database field type: float8</param>
    ''' <param name="purchaseUnit_ConversionRate">Database field type: float8</param>
    ''' <param name="iTaxableFlag">Database field type: int4</param>
    ''' <param name="vendorID">Database field type: int8</param>
    ''' <param name="sortOrder">Database field type: int4</param>
    ''' <param name="fOnHand_qty">Database field type: float8</param>
    ''' <param name="fOnOrder_qty">Database field type: float8</param>
    ''' <param name="sales_Qty">Database field type: float8</param>
    ''' <param name="onHand_PU">Database field type: float8</param>
    ''' <param name="onOrder_PU">Database field type: float8</param>
    ''' <param name="sales_Qty_PU">Database field type: float8</param>
    ''' <param name="lastOrder_PU">Database field type: char</param>
    ''' <param name="weekEndingDate">Database field type: char</param>
    ''' <param name="buildToLevelQty">Database field type: float8</param>
    ''' <param name="usage">Database field type: float8</param>
    ''' <param name="safetyStock">Database field type: float8</param>
    Public Sub New(ByVal headerTitle As String, ByVal headerColour As String, ByVal headerType As Int32, ByVal headerFontSize As String, ByVal headerVisible As Int32, ByVal transactionSalesOrderDetailID As Int64, ByVal iTransaction_typ As Int32, ByVal iTransaction_num As Int32, ByVal iDetail_num As Int32, ByVal iStatus_typ As Int32, ByVal sItem_cd As String, ByVal sLocation_cd As String, ByVal iApply_dt As Date, ByVal iEntry_dt As Date, ByVal sDescription As String, ByVal fOrdered_qty As Double, ByVal fShipped_qty As Double, ByVal fBackorder_qty As Double, ByVal fReturned_qty As Double, ByVal sSellUnit_cd As String, ByVal mSellUnitPrice_amt As Decimal, ByVal mSellUnitExtended_amt As Decimal, ByVal sUnit_cd As String, ByVal mUnitPrice_amt As Decimal, ByVal mExtended_amt As Decimal, ByVal sTax_cd As String, ByVal sJob_cd As String, ByVal sRevenueAcct_cd As String, ByVal mCost_amt As Decimal, ByVal mTax_amt As Decimal, ByVal fTax_pc As Double, ByVal mDiscount_amt As Decimal, ByVal fDiscount_pc As Double, ByVal sIVUnit_cd As String, ByVal fInIVUnit_qty As Double, ByVal iItem_typ As Int32, ByVal fConversionRate As Double, ByVal iLine_id As Int32, ByVal iKit_id As Int32, ByVal iSourceDetail_num As Int32, ByVal entityID As Int64, ByVal itemID As Int64, ByVal salesOrderDate As Date, ByVal purchaseUnit_cd As String, ByVal purchaseUnit_Qty As Double, ByVal purchaseUnit_ConversionRate As Double, ByVal iTaxableFlag As Int32, ByVal vendorID As Int64, ByVal sortOrder As Int32, ByVal fOnHand_qty As Double, ByVal fOnOrder_qty As Double, ByVal sales_Qty As Double, ByVal onHand_PU As Double, ByVal onOrder_PU As Double, ByVal sales_Qty_PU As Double, ByVal lastOrder_PU As String, ByVal weekEndingDate As String, ByVal buildToLevelQty As Double, ByVal usage As Double, ByVal safetyStock As Double)
        ' Writes every field directly, so no change event fires and _items stays Nothing until
        ' Items is first read. Values are stored exactly as passed: a Nothing string stays
        ' Nothing, and no sentinel is substituted.
        MyBase.New()
        ' Arguments follow the field order, with the five header values first. Swapping two
        ' arguments of the same type, such as two Int32 values, still compiles but stores each in
        ' the other's field.
        _headerTitle = headerTitle
        _headerColour = headerColour
        _headerType = headerType
        _headerFontSize = headerFontSize
        _headerVisible = headerVisible
        _transactionSalesOrderDetailID = transactionSalesOrderDetailID
        _iTransaction_typ = iTransaction_typ
        _iTransaction_num = iTransaction_num
        _iDetail_num = iDetail_num
        _iStatus_typ = iStatus_typ
        _sItem_cd = sItem_cd
        _sLocation_cd = sLocation_cd
        ' Dates are stored as passed. A caller that wants the no-value marker passes DATETIME_NULL
        ' itself, because this constructor does no translation.
        _iApply_dt = iApply_dt
        _iEntry_dt = iEntry_dt
        _sDescription = sDescription
        _fOrdered_qty = fOrdered_qty
        _fShipped_qty = fShipped_qty
        _fBackorder_qty = fBackorder_qty
        _fReturned_qty = fReturned_qty
        _sSellUnit_cd = sSellUnit_cd
        _mSellUnitPrice_amt = mSellUnitPrice_amt
        _mSellUnitExtended_amt = mSellUnitExtended_amt
        _sUnit_cd = sUnit_cd
        _mUnitPrice_amt = mUnitPrice_amt
        _mExtended_amt = mExtended_amt
        _sTax_cd = sTax_cd
        _sJob_cd = sJob_cd
        _sRevenueAcct_cd = sRevenueAcct_cd
        _mCost_amt = mCost_amt
        _mTax_amt = mTax_amt
        _fTax_pc = fTax_pc
        _mDiscount_amt = mDiscount_amt
        _fDiscount_pc = fDiscount_pc
        _sIVUnit_cd = sIVUnit_cd
        _fInIVUnit_qty = fInIVUnit_qty
        _iItem_typ = iItem_typ
        _fConversionRate = fConversionRate
        _iLine_id = iLine_id
        _iKit_id = iKit_id
        _iSourceDetail_num = iSourceDetail_num
        _entityID = entityID
        _itemID = itemID
        _salesOrderDate = salesOrderDate
        _purchaseUnit_cd = purchaseUnit_cd
        _purchaseUnit_Qty = purchaseUnit_Qty
        _purchaseUnit_ConversionRate = purchaseUnit_ConversionRate
        _iTaxableFlag = iTaxableFlag
        _vendorID = vendorID
        _sortOrder = sortOrder
        _fOnHand_qty = fOnHand_qty
        _fOnOrder_qty = fOnOrder_qty
        _sales_Qty = sales_Qty
        _onHand_PU = onHand_PU
        _onOrder_PU = onOrder_PU
        _sales_Qty_PU = sales_Qty_PU
        _lastOrder_PU = lastOrder_PU
        _weekEndingDate = weekEndingDate
        _buildToLevelQty = buildToLevelQty
        _usage = usage
        _safetyStock = safetyStock
    End Sub


    ''' <summary>
    ''' Creates a new TransactionSalesOrderDetail instance and loads its property values from the given DataRow.
    ''' </summary>
    ''' <param name="row">The DataRow instance to load property values from.</param>
    ''' <remarks>
    ''' This constructor is not intended to be used directly at design time
    ''' </remarks>
    Public Sub New(ByVal row As DataRow)
        ' Each field is read by column name through the DataHelper row helper, and the third
        ' argument is the fallback handed to it. Strings fall back to Nothing, numbers to their
        ' MinValue and dates to DATETIME_NULL, which matches the reader constructor but not the
        ' dictionary constructor, where strings get String.Empty.
        MyBase.New()
        ' Column names here are the property names as written, for example "EntityID" and
        ' "Sales_Qty", not the underscore-prefixed field names.
        _headerTitle = TryGetValueFromRow(Of String)(row, "HeaderTitle", Nothing)
        _headerColour = TryGetValueFromRow(Of String)(row, "HeaderColour", Nothing)
        _headerType = TryGetValueFromRow(Of Int32)(row, "HeaderType", Int32.MinValue)
        _headerFontSize = TryGetValueFromRow(Of String)(row, "HeaderFontSize", Nothing)
        _headerVisible = TryGetValueFromRow(Of Int32)(row, "HeaderVisible", Int32.MinValue)
        ' The ID column is read as Int64, matching the int8 column type the parameter
        ' documentation gives for it.
        _transactionSalesOrderDetailID = TryGetValueFromRow(Of Int64)(row, "TransactionSalesOrderDetailID", Int64.MinValue)
        _iTransaction_typ = TryGetValueFromRow(Of Int32)(row, "iTransaction_typ", Int32.MinValue)
        _iTransaction_num = TryGetValueFromRow(Of Int32)(row, "iTransaction_num", Int32.MinValue)
        _iDetail_num = TryGetValueFromRow(Of Int32)(row, "iDetail_num", Int32.MinValue)
        _iStatus_typ = TryGetValueFromRow(Of Int32)(row, "iStatus_typ", Int32.MinValue)
        _sItem_cd = TryGetValueFromRow(Of String)(row, "sItem_cd", Nothing)
        _sLocation_cd = TryGetValueFromRow(Of String)(row, "sLocation_cd", Nothing)
        ' Date columns fall back to DATETIME_NULL, so after this load a missing date and Empty's
        ' date are equal under the Date setter's tick comparison.
        _iApply_dt = TryGetValueFromRow(Of Date)(row, "iApply_dt", DATETIME_NULL)
        _iEntry_dt = TryGetValueFromRow(Of Date)(row, "iEntry_dt", DATETIME_NULL)
        _sDescription = TryGetValueFromRow(Of String)(row, "sDescription", Nothing)
        _fOrdered_qty = TryGetValueFromRow(Of Double)(row, "fOrdered_qty", Double.MinValue)
        _fShipped_qty = TryGetValueFromRow(Of Double)(row, "fShipped_qty", Double.MinValue)
        _fBackorder_qty = TryGetValueFromRow(Of Double)(row, "fBackorder_qty", Double.MinValue)
        _fReturned_qty = TryGetValueFromRow(Of Double)(row, "fReturned_qty", Double.MinValue)
        _sSellUnit_cd = TryGetValueFromRow(Of String)(row, "sSellUnit_cd", Nothing)
        _mSellUnitPrice_amt = TryGetValueFromRow(Of Decimal)(row, "mSellUnitPrice_amt", Decimal.MinValue)
        _mSellUnitExtended_amt = TryGetValueFromRow(Of Decimal)(row, "mSellUnitExtended_amt", Decimal.MinValue)
        _sUnit_cd = TryGetValueFromRow(Of String)(row, "sUnit_cd", Nothing)
        _mUnitPrice_amt = TryGetValueFromRow(Of Decimal)(row, "mUnitPrice_amt", Decimal.MinValue)
        _mExtended_amt = TryGetValueFromRow(Of Decimal)(row, "mExtended_amt", Decimal.MinValue)
        _sTax_cd = TryGetValueFromRow(Of String)(row, "sTax_cd", Nothing)
        _sJob_cd = TryGetValueFromRow(Of String)(row, "sJob_cd", Nothing)
        _sRevenueAcct_cd = TryGetValueFromRow(Of String)(row, "sRevenueAcct_cd", Nothing)
        _mCost_amt = TryGetValueFromRow(Of Decimal)(row, "mCost_amt", Decimal.MinValue)
        _mTax_amt = TryGetValueFromRow(Of Decimal)(row, "mTax_amt", Decimal.MinValue)
        _fTax_pc = TryGetValueFromRow(Of Double)(row, "fTax_pc", Double.MinValue)
        _mDiscount_amt = TryGetValueFromRow(Of Decimal)(row, "mDiscount_amt", Decimal.MinValue)
        _fDiscount_pc = TryGetValueFromRow(Of Double)(row, "fDiscount_pc", Double.MinValue)
        _sIVUnit_cd = TryGetValueFromRow(Of String)(row, "sIVUnit_cd", Nothing)
        _fInIVUnit_qty = TryGetValueFromRow(Of Double)(row, "fInIVUnit_qty", Double.MinValue)
        _iItem_typ = TryGetValueFromRow(Of Int32)(row, "iItem_typ", Int32.MinValue)
        _fConversionRate = TryGetValueFromRow(Of Double)(row, "fConversionRate", Double.MinValue)
        _iLine_id = TryGetValueFromRow(Of Int32)(row, "iLine_id", Int32.MinValue)
        _iKit_id = TryGetValueFromRow(Of Int32)(row, "iKit_id", Int32.MinValue)
        _iSourceDetail_num = TryGetValueFromRow(Of Int32)(row, "iSourceDetail_num", Int32.MinValue)
        _entityID = TryGetValueFromRow(Of Int64)(row, "EntityID", Int64.MinValue)
        _itemID = TryGetValueFromRow(Of Int64)(row, "ItemID", Int64.MinValue)
        _salesOrderDate = TryGetValueFromRow(Of Date)(row, "SalesOrderDate", DATETIME_NULL)
        _purchaseUnit_cd = TryGetValueFromRow(Of String)(row, "PurchaseUnit_cd", Nothing)
        _purchaseUnit_Qty = TryGetValueFromRow(Of Double)(row, "PurchaseUnit_Qty", Double.MinValue)
        _purchaseUnit_ConversionRate = TryGetValueFromRow(Of Double)(row, "PurchaseUnit_ConversionRate", Double.MinValue)
        _iTaxableFlag = TryGetValueFromRow(Of Int32)(row, "iTaxableFlag", Int32.MinValue)
        _vendorID = TryGetValueFromRow(Of Int64)(row, "VendorID", Int64.MinValue)
        _sortOrder = TryGetValueFromRow(Of Int32)(row, "SortOrder", Int32.MinValue)
        _fOnHand_qty = TryGetValueFromRow(Of Double)(row, "fOnHand_qty", Double.MinValue)
        _fOnOrder_qty = TryGetValueFromRow(Of Double)(row, "fOnOrder_qty", Double.MinValue)
        _sales_Qty = TryGetValueFromRow(Of Double)(row, "Sales_Qty", Double.MinValue)
        _onHand_PU = TryGetValueFromRow(Of Double)(row, "OnHand_PU", Double.MinValue)
        _onOrder_PU = TryGetValueFromRow(Of Double)(row, "OnOrder_PU", Double.MinValue)
        _sales_Qty_PU = TryGetValueFromRow(Of Double)(row, "Sales_Qty_PU", Double.MinValue)
        _lastOrder_PU = TryGetValueFromRow(Of String)(row, "LastOrder_PU", Nothing)
        _weekEndingDate = TryGetValueFromRow(Of String)(row, "WeekEndingDate", Nothing)
        _buildToLevelQty = TryGetValueFromRow(Of Double)(row, "BuildToLevelQty", Double.MinValue)
        _usage = TryGetValueFromRow(Of Double)(row, "Usage", Double.MinValue)
        _safetyStock = TryGetValueFromRow(Of Double)(row, "SafetyStock", Double.MinValue)
    End Sub

    ''' <summary>
    ''' Creates a new TransactionSalesOrderDetail instance and loads its property values from the current row of the given DataReader. The reader is closed after reading; use the overload that takes 'closeAfterRead' to keep it open.
    ''' </summary>
    ''' <param name="reader">The DataReader instance to load property values from. The reader will be closed by this constructor.</param>
    ''' <remarks>
    ''' This constructor is not intended to be used directly at design time
    ''' </remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead set to True, so once this returns the reader is closed and
        ' yields no further rows. Reading several rows from one reader needs the two-argument
        ' overload with False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new TransactionSalesOrderDetail instance and loads its property values from the current row of the given DataReader, specifying whether to close the DataReader after reading.
    ''' </summary>
    ''' <param name="reader">The DataReader instance to load property values from</param>
    ''' <param name="closeAfterRead">If true, the reader will be closed after the constructor loads the property values</param>
    ''' <remarks>
    ''' This constructor is not intended to be used directly at design time
    ''' </remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' This constructor never calls Read, so the reader must already be positioned on the row
        ' to load. The column names and fallbacks are the same as in the DataRow constructor.
        MyBase.New()
        _headerTitle = TryGetValueFromReader(Of String)(reader, "HeaderTitle", Nothing)
        _headerColour = TryGetValueFromReader(Of String)(reader, "HeaderColour", Nothing)
        _headerType = TryGetValueFromReader(Of Int32)(reader, "HeaderType", Int32.MinValue)
        _headerFontSize = TryGetValueFromReader(Of String)(reader, "HeaderFontSize", Nothing)
        _headerVisible = TryGetValueFromReader(Of Int32)(reader, "HeaderVisible", Int32.MinValue)
        ' Columns are looked up by name, so they may come in any order in the result set as long
        ' as the names match.
        _transactionSalesOrderDetailID = TryGetValueFromReader(Of Int64)(reader, "TransactionSalesOrderDetailID", Int64.MinValue)
        _iTransaction_typ = TryGetValueFromReader(Of Int32)(reader, "iTransaction_typ", Int32.MinValue)
        _iTransaction_num = TryGetValueFromReader(Of Int32)(reader, "iTransaction_num", Int32.MinValue)
        _iDetail_num = TryGetValueFromReader(Of Int32)(reader, "iDetail_num", Int32.MinValue)
        _iStatus_typ = TryGetValueFromReader(Of Int32)(reader, "iStatus_typ", Int32.MinValue)
        _sItem_cd = TryGetValueFromReader(Of String)(reader, "sItem_cd", Nothing)
        _sLocation_cd = TryGetValueFromReader(Of String)(reader, "sLocation_cd", Nothing)
        _iApply_dt = TryGetValueFromReader(Of Date)(reader, "iApply_dt", DATETIME_NULL)
        _iEntry_dt = TryGetValueFromReader(Of Date)(reader, "iEntry_dt", DATETIME_NULL)
        _sDescription = TryGetValueFromReader(Of String)(reader, "sDescription", Nothing)
        _fOrdered_qty = TryGetValueFromReader(Of Double)(reader, "fOrdered_qty", Double.MinValue)
        _fShipped_qty = TryGetValueFromReader(Of Double)(reader, "fShipped_qty", Double.MinValue)
        _fBackorder_qty = TryGetValueFromReader(Of Double)(reader, "fBackorder_qty", Double.MinValue)
        _fReturned_qty = TryGetValueFromReader(Of Double)(reader, "fReturned_qty", Double.MinValue)
        _sSellUnit_cd = TryGetValueFromReader(Of String)(reader, "sSellUnit_cd", Nothing)
        _mSellUnitPrice_amt = TryGetValueFromReader(Of Decimal)(reader, "mSellUnitPrice_amt", Decimal.MinValue)
        _mSellUnitExtended_amt = TryGetValueFromReader(Of Decimal)(reader, "mSellUnitExtended_amt", Decimal.MinValue)
        _sUnit_cd = TryGetValueFromReader(Of String)(reader, "sUnit_cd", Nothing)
        _mUnitPrice_amt = TryGetValueFromReader(Of Decimal)(reader, "mUnitPrice_amt", Decimal.MinValue)
        _mExtended_amt = TryGetValueFromReader(Of Decimal)(reader, "mExtended_amt", Decimal.MinValue)
        _sTax_cd = TryGetValueFromReader(Of String)(reader, "sTax_cd", Nothing)
        _sJob_cd = TryGetValueFromReader(Of String)(reader, "sJob_cd", Nothing)
        _sRevenueAcct_cd = TryGetValueFromReader(Of String)(reader, "sRevenueAcct_cd", Nothing)
        _mCost_amt = TryGetValueFromReader(Of Decimal)(reader, "mCost_amt", Decimal.MinValue)
        _mTax_amt = TryGetValueFromReader(Of Decimal)(reader, "mTax_amt", Decimal.MinValue)
        _fTax_pc = TryGetValueFromReader(Of Double)(reader, "fTax_pc", Double.MinValue)
        _mDiscount_amt = TryGetValueFromReader(Of Decimal)(reader, "mDiscount_amt", Decimal.MinValue)
        _fDiscount_pc = TryGetValueFromReader(Of Double)(reader, "fDiscount_pc", Double.MinValue)
        _sIVUnit_cd = TryGetValueFromReader(Of String)(reader, "sIVUnit_cd", Nothing)
        _fInIVUnit_qty = TryGetValueFromReader(Of Double)(reader, "fInIVUnit_qty", Double.MinValue)
        _iItem_typ = TryGetValueFromReader(Of Int32)(reader, "iItem_typ", Int32.MinValue)
        _fConversionRate = TryGetValueFromReader(Of Double)(reader, "fConversionRate", Double.MinValue)
        _iLine_id = TryGetValueFromReader(Of Int32)(reader, "iLine_id", Int32.MinValue)
        _iKit_id = TryGetValueFromReader(Of Int32)(reader, "iKit_id", Int32.MinValue)
        _iSourceDetail_num = TryGetValueFromReader(Of Int32)(reader, "iSourceDetail_num", Int32.MinValue)
        _entityID = TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _itemID = TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)
        ' SalesOrderDate is read as Date with the DATETIME_NULL fallback, while WeekEndingDate
        ' further down is read as String.
        _salesOrderDate = TryGetValueFromReader(Of Date)(reader, "SalesOrderDate", DATETIME_NULL)
        _purchaseUnit_cd = TryGetValueFromReader(Of String)(reader, "PurchaseUnit_cd", Nothing)
        _purchaseUnit_Qty = TryGetValueFromReader(Of Double)(reader, "PurchaseUnit_Qty", Double.MinValue)
        _purchaseUnit_ConversionRate = TryGetValueFromReader(Of Double)(reader, "PurchaseUnit_ConversionRate", Double.MinValue)
        _iTaxableFlag = TryGetValueFromReader(Of Int32)(reader, "iTaxableFlag", Int32.MinValue)
        _vendorID = TryGetValueFromReader(Of Int64)(reader, "VendorID", Int64.MinValue)
        _sortOrder = TryGetValueFromReader(Of Int32)(reader, "SortOrder", Int32.MinValue)
        _fOnHand_qty = TryGetValueFromReader(Of Double)(reader, "fOnHand_qty", Double.MinValue)
        _fOnOrder_qty = TryGetValueFromReader(Of Double)(reader, "fOnOrder_qty", Double.MinValue)
        _sales_Qty = TryGetValueFromReader(Of Double)(reader, "Sales_Qty", Double.MinValue)
        _onHand_PU = TryGetValueFromReader(Of Double)(reader, "OnHand_PU", Double.MinValue)
        _onOrder_PU = TryGetValueFromReader(Of Double)(reader, "OnOrder_PU", Double.MinValue)
        _sales_Qty_PU = TryGetValueFromReader(Of Double)(reader, "Sales_Qty_PU", Double.MinValue)
        _lastOrder_PU = TryGetValueFromReader(Of String)(reader, "LastOrder_PU", Nothing)
        _weekEndingDate = TryGetValueFromReader(Of String)(reader, "WeekEndingDate", Nothing)
        _buildToLevelQty = TryGetValueFromReader(Of Double)(reader, "BuildToLevelQty", Double.MinValue)
        _usage = TryGetValueFromReader(Of Double)(reader, "Usage", Double.MinValue)
        _safetyStock = TryGetValueFromReader(Of Double)(reader, "SafetyStock", Double.MinValue)
        ' Close runs only after every column has been read. If a read throws, execution leaves
        ' before this line and the reader stays open for the caller to close.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new TransactionSalesOrderDetail instance and loads its property values from the given dictionary.
    ''' </summary>
    ''' <param name="dictionary">An IDictionary instance to load property values from. Defined property names must map to defined dictionary key names.</param>
    ''' <remarks>
    ''' This constructor is not intended to be used directly at design time
    ''' </remarks>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Keys are the property names, the same keys Items produces, so another instance's Items
        ' dictionary supplies every key this constructor looks up. String fallbacks here are
        ' String.Empty, whereas the DataRow and reader constructors pass Nothing.
        MyBase.New()
        _headerTitle = TryGetValueFromDictionary(Of String)(dictionary, "HeaderTitle", String.Empty)
        _headerColour = TryGetValueFromDictionary(Of String)(dictionary, "HeaderColour", String.Empty)
        _headerType = TryGetValueFromDictionary(Of Int32)(dictionary, "HeaderType", Int32.MinValue)
        _headerFontSize = TryGetValueFromDictionary(Of String)(dictionary, "HeaderFontSize", String.Empty)
        _headerVisible = TryGetValueFromDictionary(Of Int32)(dictionary, "HeaderVisible", Int32.MinValue)
        _transactionSalesOrderDetailID = TryGetValueFromDictionary(Of Int64)(dictionary, "TransactionSalesOrderDetailID", Int64.MinValue)
        _iTransaction_typ = TryGetValueFromDictionary(Of Int32)(dictionary, "iTransaction_typ", Int32.MinValue)
        _iTransaction_num = TryGetValueFromDictionary(Of Int32)(dictionary, "iTransaction_num", Int32.MinValue)
        _iDetail_num = TryGetValueFromDictionary(Of Int32)(dictionary, "iDetail_num", Int32.MinValue)
        _iStatus_typ = TryGetValueFromDictionary(Of Int32)(dictionary, "iStatus_typ", Int32.MinValue)
        _sItem_cd = TryGetValueFromDictionary(Of String)(dictionary, "sItem_cd", String.Empty)
        _sLocation_cd = TryGetValueFromDictionary(Of String)(dictionary, "sLocation_cd", String.Empty)
        ' Date keys fall back to DATETIME_NULL, the same as in the other loaders; only the string
        ' fallback differs here.
        _iApply_dt = TryGetValueFromDictionary(Of Date)(dictionary, "iApply_dt", DATETIME_NULL)
        _iEntry_dt = TryGetValueFromDictionary(Of Date)(dictionary, "iEntry_dt", DATETIME_NULL)
        _sDescription = TryGetValueFromDictionary(Of String)(dictionary, "sDescription", String.Empty)
        _fOrdered_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fOrdered_qty", Double.MinValue)
        _fShipped_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fShipped_qty", Double.MinValue)
        _fBackorder_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fBackorder_qty", Double.MinValue)
        _fReturned_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fReturned_qty", Double.MinValue)
        _sSellUnit_cd = TryGetValueFromDictionary(Of String)(dictionary, "sSellUnit_cd", String.Empty)
        _mSellUnitPrice_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mSellUnitPrice_amt", Decimal.MinValue)
        _mSellUnitExtended_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mSellUnitExtended_amt", Decimal.MinValue)
        _sUnit_cd = TryGetValueFromDictionary(Of String)(dictionary, "sUnit_cd", String.Empty)
        _mUnitPrice_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mUnitPrice_amt", Decimal.MinValue)
        _mExtended_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mExtended_amt", Decimal.MinValue)
        _sTax_cd = TryGetValueFromDictionary(Of String)(dictionary, "sTax_cd", String.Empty)
        _sJob_cd = TryGetValueFromDictionary(Of String)(dictionary, "sJob_cd", String.Empty)
        _sRevenueAcct_cd = TryGetValueFromDictionary(Of String)(dictionary, "sRevenueAcct_cd", String.Empty)
        _mCost_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mCost_amt", Decimal.MinValue)
        _mTax_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mTax_amt", Decimal.MinValue)
        _fTax_pc = TryGetValueFromDictionary(Of Double)(dictionary, "fTax_pc", Double.MinValue)
        _mDiscount_amt = TryGetValueFromDictionary(Of Decimal)(dictionary, "mDiscount_amt", Decimal.MinValue)
        _fDiscount_pc = TryGetValueFromDictionary(Of Double)(dictionary, "fDiscount_pc", Double.MinValue)
        _sIVUnit_cd = TryGetValueFromDictionary(Of String)(dictionary, "sIVUnit_cd", String.Empty)
        _fInIVUnit_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fInIVUnit_qty", Double.MinValue)
        _iItem_typ = TryGetValueFromDictionary(Of Int32)(dictionary, "iItem_typ", Int32.MinValue)
        _fConversionRate = TryGetValueFromDictionary(Of Double)(dictionary, "fConversionRate", Double.MinValue)
        _iLine_id = TryGetValueFromDictionary(Of Int32)(dictionary, "iLine_id", Int32.MinValue)
        _iKit_id = TryGetValueFromDictionary(Of Int32)(dictionary, "iKit_id", Int32.MinValue)
        _iSourceDetail_num = TryGetValueFromDictionary(Of Int32)(dictionary, "iSourceDetail_num", Int32.MinValue)
        _entityID = TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _itemID = TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)
        _salesOrderDate = TryGetValueFromDictionary(Of Date)(dictionary, "SalesOrderDate", DATETIME_NULL)
        _purchaseUnit_cd = TryGetValueFromDictionary(Of String)(dictionary, "PurchaseUnit_cd", String.Empty)
        _purchaseUnit_Qty = TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseUnit_Qty", Double.MinValue)
        _purchaseUnit_ConversionRate = TryGetValueFromDictionary(Of Double)(dictionary, "PurchaseUnit_ConversionRate", Double.MinValue)
        _iTaxableFlag = TryGetValueFromDictionary(Of Int32)(dictionary, "iTaxableFlag", Int32.MinValue)
        _vendorID = TryGetValueFromDictionary(Of Int64)(dictionary, "VendorID", Int64.MinValue)
        _sortOrder = TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", Int32.MinValue)
        _fOnHand_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fOnHand_qty", Double.MinValue)
        _fOnOrder_qty = TryGetValueFromDictionary(Of Double)(dictionary, "fOnOrder_qty", Double.MinValue)
        _sales_Qty = TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Qty", Double.MinValue)
        _onHand_PU = TryGetValueFromDictionary(Of Double)(dictionary, "OnHand_PU", Double.MinValue)
        _onOrder_PU = TryGetValueFromDictionary(Of Double)(dictionary, "OnOrder_PU", Double.MinValue)
        _sales_Qty_PU = TryGetValueFromDictionary(Of Double)(dictionary, "Sales_Qty_PU", Double.MinValue)
        _lastOrder_PU = TryGetValueFromDictionary(Of String)(dictionary, "LastOrder_PU", String.Empty)
        _weekEndingDate = TryGetValueFromDictionary(Of String)(dictionary, "WeekEndingDate", String.Empty)
        _buildToLevelQty = TryGetValueFromDictionary(Of Double)(dictionary, "BuildToLevelQty", Double.MinValue)
        _usage = TryGetValueFromDictionary(Of Double)(dictionary, "Usage", Double.MinValue)
        _safetyStock = TryGetValueFromDictionary(Of Double)(dictionary, "SafetyStock", Double.MinValue)
    End Sub

#End Region


#Region "Items Property"

    ''' <summary>
    ''' Lazily built cache behind Items. It is Nothing after every constructor, filled on the first
    ''' read of Items, and reset to Nothing by every setter that actually changes a value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Provides a named list of property values for this instance. The collection's key values exactly match the defined property names.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is rebuilt only when the cache is Nothing. Value-type fields are
            ' boxed as they are added, so the dictionary is a snapshot; it reflects later changes
            ' only because each setter discards it.
            If _items Is Nothing Then
                ' Dictionary.Add throws ArgumentException on a repeated key, so a new entry must
                ' use a name not already in this list.
                _items = New Dictionary(Of String, Object)
                ' Keys are property names, not field names; for example, the field _sales_Qty goes
                ' in under "Sales_Qty". The dictionary constructor reads these same keys.
                _items.Add("HeaderTitle", _headerTitle)
                _items.Add("HeaderColour", _headerColour)
                _items.Add("HeaderType", _headerType)
                _items.Add("HeaderFontSize", _headerFontSize)
                _items.Add("HeaderVisible", _headerVisible)
                _items.Add("TransactionSalesOrderDetailID", _transactionSalesOrderDetailID)
                _items.Add("iTransaction_typ", _iTransaction_typ)
                _items.Add("iTransaction_num", _iTransaction_num)
                _items.Add("iDetail_num", _iDetail_num)
                _items.Add("iStatus_typ", _iStatus_typ)
                _items.Add("sItem_cd", _sItem_cd)
                _items.Add("sLocation_cd", _sLocation_cd)
                _items.Add("iApply_dt", _iApply_dt)
                _items.Add("iEntry_dt", _iEntry_dt)
                _items.Add("sDescription", _sDescription)
                _items.Add("fOrdered_qty", _fOrdered_qty)
                _items.Add("fShipped_qty", _fShipped_qty)
                _items.Add("fBackorder_qty", _fBackorder_qty)
                _items.Add("fReturned_qty", _fReturned_qty)
                _items.Add("sSellUnit_cd", _sSellUnit_cd)
                _items.Add("mSellUnitPrice_amt", _mSellUnitPrice_amt)
                _items.Add("mSellUnitExtended_amt", _mSellUnitExtended_amt)
                _items.Add("sUnit_cd", _sUnit_cd)
                _items.Add("mUnitPrice_amt", _mUnitPrice_amt)
                _items.Add("mExtended_amt", _mExtended_amt)
                _items.Add("sTax_cd", _sTax_cd)
                _items.Add("sJob_cd", _sJob_cd)
                _items.Add("sRevenueAcct_cd", _sRevenueAcct_cd)
                _items.Add("mCost_amt", _mCost_amt)
                _items.Add("mTax_amt", _mTax_amt)
                _items.Add("fTax_pc", _fTax_pc)
                _items.Add("mDiscount_amt", _mDiscount_amt)
                _items.Add("fDiscount_pc", _fDiscount_pc)
                _items.Add("sIVUnit_cd", _sIVUnit_cd)
                _items.Add("fInIVUnit_qty", _fInIVUnit_qty)
                _items.Add("iItem_typ", _iItem_typ)
                _items.Add("fConversionRate", _fConversionRate)
                _items.Add("iLine_id", _iLine_id)
                _items.Add("iKit_id", _iKit_id)
                _items.Add("iSourceDetail_num", _iSourceDetail_num)
                ' EntityID, ItemID and VendorID go in boxed as Int64, so a reader of this
                ' dictionary must unbox them as Int64, not Int32.
                _items.Add("EntityID", _entityID)
                _items.Add("ItemID", _itemID)
                _items.Add("SalesOrderDate", _salesOrderDate)
                _items.Add("PurchaseUnit_cd", _purchaseUnit_cd)
                _items.Add("PurchaseUnit_Qty", _purchaseUnit_Qty)
                _items.Add("PurchaseUnit_ConversionRate", _purchaseUnit_ConversionRate)
                _items.Add("iTaxableFlag", _iTaxableFlag)
                _items.Add("VendorID", _vendorID)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("fOnHand_qty", _fOnHand_qty)
                _items.Add("fOnOrder_qty", _fOnOrder_qty)
                _items.Add("Sales_Qty", _sales_Qty)
                _items.Add("OnHand_PU", _onHand_PU)
                _items.Add("OnOrder_PU", _onOrder_PU)
                _items.Add("Sales_Qty_PU", _sales_Qty_PU)
                _items.Add("LastOrder_PU", _lastOrder_PU)
                _items.Add("WeekEndingDate", _weekEndingDate)
                _items.Add("BuildToLevelQty", _buildToLevelQty)
                _items.Add("Usage", _usage)
                _items.Add("SafetyStock", _safetyStock)
            End If
            ' Returns the cached dictionary itself, not a copy. Entries a caller adds or changes
            ' in it do not reach the fields, and they stay visible to other Items readers until
            ' the next setter change discards the cache.
            Return _items
        End Get
    End Property

#End Region


#Region "PropertyInformation, ReaderPropertyInformation"

    ''' <summary>
    ''' Provides strongly-typed property information for the TransactionSalesOrderDetail class.
    ''' </summary>
    ''' <remarks>
    ''' Property information is useful for design-time binding and for validations.
    ''' </remarks>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on every call, looking up each property by name through
        ' reflection in the same order as the fields and Items.
        Dim properties As New PropertyInfoCollection
        ' Type.GetProperty returns Nothing when no public property has the given name, so a
        ' misspelled name below adds Nothing to the collection instead of failing at this point.
        Dim type As Type = GetType(TransactionSalesOrderDetail)
        With properties
            ' The names passed here must match the property declarations exactly, because
            ' GetProperty matches names case-sensitively by default; "headertitle" would find
            ' nothing.
            .Add(type.GetProperty("HeaderTitle"))
            .Add(type.GetProperty("HeaderColour"))
            .Add(type.GetProperty("HeaderType"))
            .Add(type.GetProperty("HeaderFontSize"))
            .Add(type.GetProperty("HeaderVisible"))
            .Add(type.GetProperty("TransactionSalesOrderDetailID"))
            .Add(type.GetProperty("iTransaction_typ"))
            .Add(type.GetProperty("iTransaction_num"))
            .Add(type.GetProperty("iDetail_num"))
            .Add(type.GetProperty("iStatus_typ"))
            .Add(type.GetProperty("sItem_cd"))
            .Add(type.GetProperty("sLocation_cd"))
            .Add(type.GetProperty("iApply_dt"))
            .Add(type.GetProperty("iEntry_dt"))
            .Add(type.GetProperty("sDescription"))
            .Add(type.GetProperty("fOrdered_qty"))
            .Add(type.GetProperty("fShipped_qty"))
            .Add(type.GetProperty("fBackorder_qty"))
            .Add(type.GetProperty("fReturned_qty"))
            .Add(type.GetProperty("sSellUnit_cd"))
            .Add(type.GetProperty("mSellUnitPrice_amt"))
            .Add(type.GetProperty("mSellUnitExtended_amt"))
            .Add(type.GetProperty("sUnit_cd"))
            .Add(type.GetProperty("mUnitPrice_amt"))
            .Add(type.GetProperty("mExtended_amt"))
            .Add(type.GetProperty("sTax_cd"))
            .Add(type.GetProperty("sJob_cd"))
            .Add(type.GetProperty("sRevenueAcct_cd"))
            .Add(type.GetProperty("mCost_amt"))
            .Add(type.GetProperty("mTax_amt"))
            .Add(type.GetProperty("fTax_pc"))
            .Add(type.GetProperty("mDiscount_amt"))
            .Add(type.GetProperty("fDiscount_pc"))
            .Add(type.GetProperty("sIVUnit_cd"))
            .Add(type.GetProperty("fInIVUnit_qty"))
            .Add(type.GetProperty("iItem_typ"))
            .Add(type.GetProperty("fConversionRate"))
            .Add(type.GetProperty("iLine_id"))
            .Add(type.GetProperty("iKit_id"))
            .Add(type.GetProperty("iSourceDetail_num"))
            .Add(type.GetProperty("EntityID"))
            .Add(type.GetProperty("ItemID"))
            .Add(type.GetProperty("SalesOrderDate"))
            .Add(type.GetProperty("PurchaseUnit_cd"))
            .Add(type.GetProperty("PurchaseUnit_Qty"))
            .Add(type.GetProperty("PurchaseUnit_ConversionRate"))
            .Add(type.GetProperty("iTaxableFlag"))
            .Add(type.GetProperty("VendorID"))
            .Add(type.GetProperty("SortOrder"))
            .Add(type.GetProperty("fOnHand_qty"))
            .Add(type.GetProperty("fOnOrder_qty"))
            .Add(type.GetProperty("Sales_Qty"))
            .Add(type.GetProperty("OnHand_PU"))
            .Add(type.GetProperty("OnOrder_PU"))
            .Add(type.GetProperty("Sales_Qty_PU"))
            .Add(type.GetProperty("LastOrder_PU"))
            .Add(type.GetProperty("WeekEndingDate"))
            .Add(type.GetProperty("BuildToLevelQty"))
            .Add(type.GetProperty("Usage"))
            .Add(type.GetProperty("SafetyStock"))
        End With
        ' Because the function is Shared Shadows, it hides any base class member of the same name.
        ' The list returned depends on the type named in the call, and
        ' TransactionSalesOrderDetail.PropertyInformation gives these properties.
        Return properties
    End Function

    ''' <summary>
    ''' Provides strongly-typed property information for the TransactionSalesOrderDetail class.
    ''' </summary>
    ''' <remarks>
    ''' Property information is useful for design-time binding and for validations.
    ''' </remarks>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns a fresh PropertyInformation list, so the properties described for reader loading
        ' are the same set, under the same names, as those described for binding. This matches the
        ' reader constructor, which reads columns named after the properties.
        Return PropertyInformation()
    End Function

#End Region


End Class

#End Region
