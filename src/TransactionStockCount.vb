' Holds one stock-count transaction row as an entity that reports changes: a count, adjustment and
' inventory quantities and amounts, several dates, a clerk, four stock-on-hand values with their
' units, and an optional unit cost and original apply date. Values come in through one of six
' constructors (none, full field list, data reader with or without closing, dictionary, or copy)
' and are kept in private fields. Every property setter writes its field only on a real change,
' clears the cached Items dictionary and raises a change event, so the next read of Items is
' rebuilt from the current fields. Unset values are marked with MinValue numbers, the
' DATETIME_NULL date, Nothing or empty strings, and Nothing for nullables, the same markers the
' shared Empty instance carries. PropertyInformation lists the same thirty-one properties, in the
' same order as the Items keys.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

''' <summary>
''' Summary definition for the TransactionStockCount entity
''' </summary>
<Serializable()> _
Public Class TransactionStockCount
    Inherits EntityBase

    '*************************************************'
    ' Private fields for the TransactionStockCount entity
    '*************************************************'
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Backing fields, one per public property. All constructors except the copy constructor write
    ''' these directly, which bypasses the setters and their change events. The attribute hides them
    ''' in the debugger, where the properties show the same values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionStockCountID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    ''' <summary>
    ''' FiscalYear is stored as text. Its unset value is Nothing or String.Empty depending on which
    ''' constructor built the object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fiscalYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodNo As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Long
    ''' <summary>
    ''' Quantities are Double and money values are Decimal throughout. Quantity fields use
    ''' Double.MinValue as their unset marker and amount fields use Decimal.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _adjust_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _adjust_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventory_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inventory_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockCountDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _clerkID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _clerkName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _createDate As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand1 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand2 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand3 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockOnHand4 As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockUnit1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockUnit2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockUnit3 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stockUnit4 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionStockCountLocationID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyAdjust_qty As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _applyAdjust_amt As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countTimeQty As Double
    ''' <summary>
    ''' These are the only two nullable fields. For them, Nothing rather than a MinValue is the
    ''' unset marker in every constructor and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _unitCost As Nullable(Of Decimal)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _originalApplyDate As Nullable(Of DateTime)
    '*************************************************'
    ' Class members for the TransactionStockCount entity
    '*************************************************'
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionStockCount

    '*************************************************'
    ' Public properties for the TransactionStockCount entity
    '*************************************************'
    Public Overridable Property TransactionStockCountID() As Long
        Get
            Return _transactionStockCountID
        End Get
        Set(ByVal value As Long)
            ' Each setter follows the same order: skip when unchanged, store, drop the cached
            ' Items dictionary so its next read is rebuilt from the fields, then raise the event.
            If Not _transactionStockCountID.Equals(value) Then
                _transactionStockCountID = value
                _items = Nothing
                OnPropertyChanged("TransactionStockCountID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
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

    Public Overridable Property FiscalYear() As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            ' Three cases count as a change: Nothing to a string, a string to a different string,
            ' and a string to Nothing. The middle clause calls Equals only when the stored value
            ' is not Nothing, because the first clause already short-circuits that case. Equals is
            ' ordinal and case-sensitive, so "kg" to "KG" is a change, and so is Nothing to an
            ' empty string.
            If (_fiscalYear Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _fiscalYear.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalYear IsNot Nothing) Then
                _fiscalYear = value
                _items = Nothing
                OnPropertyChanged("FiscalYear")
            End If
        End Set
    End Property

    ''' <summary>
    ''' StartDate and EndDate are not checked against each other, so an end before the start is
    ''' stored as given.
    ''' </summary>
    Public Overridable Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only. Assigning the same moment with a different Kind
            ' is treated as no change and raises nothing.
            If Not _startDate.Equals(value) Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    Public Overridable Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal value As DateTime)
            If Not _endDate.Equals(value) Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PeriodNo reads as Integer.MinValue when unset in the reading constructors and in Empty. The
    ''' parameterless constructor leaves it at 0 instead.
    ''' </summary>
    Public Overridable Property PeriodNo() As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Integer)
            If Not _periodNo.Equals(value) Then
                _periodNo = value
                _items = Nothing
                OnPropertyChanged("PeriodNo")
            End If
        End Set
    End Property

    Public Overridable Property ItemID() As Long
        Get
            Return _itemID
        End Get
        Set(ByVal value As Long)
            If Not _itemID.Equals(value) Then
                _itemID = value
                _items = Nothing
                OnPropertyChanged("ItemID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockCount, Adjust_qty, Inventory_qty, ApplyAdjust_qty and CountTimeQty are stored
    ''' separately. No property here computes one from another, so any relation between them is kept
    ''' only by whoever sets them.
    ''' </summary>
    Public Overridable Property StockCount() As Double
        Get
            Return _stockCount
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises the event
            ' only once. It also treats 0.0 and -0.0 as equal, so switching between them raises
            ' nothing and keeps the old sign.
            If Not _stockCount.Equals(value) Then
                _stockCount = value
                _items = Nothing
                OnPropertyChanged("StockCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adjust_amt, Inventory_amt and ApplyAdjust_amt are stored independently of UnitCost. Nothing
    ''' here multiplies a quantity by a unit cost.
    ''' </summary>
    Public Overridable Property Adjust_amt() As Decimal
        Get
            Return _adjust_amt
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores scale. Changing 1.0 to 1.00 keeps the stored 1.0, with its
            ' original scale, and raises no event.
            If Not _adjust_amt.Equals(value) Then
                _adjust_amt = value
                _items = Nothing
                OnPropertyChanged("Adjust_amt")
            End If
        End Set
    End Property

    Public Overridable Property Adjust_qty() As Double
        Get
            Return _adjust_qty
        End Get
        Set(ByVal value As Double)
            If Not _adjust_qty.Equals(value) Then
                _adjust_qty = value
                _items = Nothing
                OnPropertyChanged("Adjust_qty")
            End If
        End Set
    End Property

    Public Overridable Property Inventory_amt() As Decimal
        Get
            Return _inventory_amt
        End Get
        Set(ByVal value As Decimal)
            If Not _inventory_amt.Equals(value) Then
                _inventory_amt = value
                _items = Nothing
                OnPropertyChanged("Inventory_amt")
            End If
        End Set
    End Property

    Public Overridable Property Inventory_qty() As Double
        Get
            Return _inventory_qty
        End Get
        Set(ByVal value As Double)
            If Not _inventory_qty.Equals(value) Then
                _inventory_qty = value
                _items = Nothing
                OnPropertyChanged("Inventory_qty")
            End If
        End Set
    End Property

    Public Overridable Property StockCountDate() As DateTime
        Get
            Return _stockCountDate
        End Get
        Set(ByVal value As DateTime)
            If Not _stockCountDate.Equals(value) Then
                _stockCountDate = value
                _items = Nothing
                OnPropertyChanged("StockCountDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ApplyDate and OriginalApplyDate are independent: setting one never touches the other, and
    ''' only OriginalApplyDate can be left with no value at all.
    ''' </summary>
    Public Overridable Property ApplyDate() As DateTime
        Get
            Return _applyDate
        End Get
        Set(ByVal value As DateTime)
            If Not _applyDate.Equals(value) Then
                _applyDate = value
                _items = Nothing
                OnPropertyChanged("ApplyDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ClerkID and ClerkName are stored separately. Changing one neither updates nor checks the
    ''' other.
    ''' </summary>
    Public Overridable Property ClerkID() As Long
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Long)
            If Not _clerkID.Equals(value) Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property

    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal value As String)
            If (_clerkName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _clerkName.Equals(value)) OrElse (value Is Nothing AndAlso _clerkName IsNot Nothing) Then
                _clerkName = value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property

    Public Overridable Property CreateDate() As DateTime
        Get
            Return _createDate
        End Get
        Set(ByVal value As DateTime)
            If Not _createDate.Equals(value) Then
                _createDate = value
                _items = Nothing
                OnPropertyChanged("CreateDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The four StockOnHand and StockUnit pairs are independent properties. Nothing here ties a
    ''' quantity to its unit or requires a unit when its quantity is set.
    ''' </summary>
    Public Overridable Property StockOnHand1() As Double
        Get
            Return _stockOnHand1
        End Get
        Set(ByVal value As Double)
            If Not _stockOnHand1.Equals(value) Then
                _stockOnHand1 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand1")
            End If
        End Set
    End Property

    Public Overridable Property StockOnHand2() As Double
        Get
            Return _stockOnHand2
        End Get
        Set(ByVal value As Double)
            If Not _stockOnHand2.Equals(value) Then
                _stockOnHand2 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand2")
            End If
        End Set
    End Property

    Public Overridable Property StockOnHand3() As Double
        Get
            Return _stockOnHand3
        End Get
        Set(ByVal value As Double)
            If Not _stockOnHand3.Equals(value) Then
                _stockOnHand3 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand3")
            End If
        End Set
    End Property

    Public Overridable Property StockOnHand4() As Double
        Get
            Return _stockOnHand4
        End Get
        Set(ByVal value As Double)
            If Not _stockOnHand4.Equals(value) Then
                _stockOnHand4 = value
                _items = Nothing
                OnPropertyChanged("StockOnHand4")
            End If
        End Set
    End Property

    Public Overridable Property StockUnit1() As String
        Get
            Return _stockUnit1
        End Get
        Set(ByVal value As String)
            If (_stockUnit1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockUnit1.Equals(value)) OrElse (value Is Nothing AndAlso _stockUnit1 IsNot Nothing) Then
                _stockUnit1 = value
                _items = Nothing
                OnPropertyChanged("StockUnit1")
            End If
        End Set
    End Property

    Public Overridable Property StockUnit2() As String
        Get
            Return _stockUnit2
        End Get
        Set(ByVal value As String)
            If (_stockUnit2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockUnit2.Equals(value)) OrElse (value Is Nothing AndAlso _stockUnit2 IsNot Nothing) Then
                _stockUnit2 = value
                _items = Nothing
                OnPropertyChanged("StockUnit2")
            End If
        End Set
    End Property

    Public Overridable Property StockUnit3() As String
        Get
            Return _stockUnit3
        End Get
        Set(ByVal value As String)
            If (_stockUnit3 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockUnit3.Equals(value)) OrElse (value Is Nothing AndAlso _stockUnit3 IsNot Nothing) Then
                _stockUnit3 = value
                _items = Nothing
                OnPropertyChanged("StockUnit3")
            End If
        End Set
    End Property

    Public Overridable Property StockUnit4() As String
        Get
            Return _stockUnit4
        End Get
        Set(ByVal value As String)
            If (_stockUnit4 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stockUnit4.Equals(value)) OrElse (value Is Nothing AndAlso _stockUnit4 IsNot Nothing) Then
                _stockUnit4 = value
                _items = Nothing
                OnPropertyChanged("StockUnit4")
            End If
        End Set
    End Property

    Public Overridable Property TransactionStockCountLocationID() As Long
        Get
            Return _transactionStockCountLocationID
        End Get
        Set(ByVal value As Long)
            If Not _transactionStockCountLocationID.Equals(value) Then
                _transactionStockCountLocationID = value
                _items = Nothing
                OnPropertyChanged("TransactionStockCountLocationID")
            End If
        End Set
    End Property

    Public Overridable Property ApplyAdjust_qty() As Double
        Get
            Return _applyAdjust_qty
        End Get
        Set(ByVal value As Double)
            If Not _applyAdjust_qty.Equals(value) Then
                _applyAdjust_qty = value
                _items = Nothing
                OnPropertyChanged("ApplyAdjust_qty")
            End If
        End Set
    End Property

    Public Overridable Property ApplyAdjust_amt() As Decimal
        Get
            Return _applyAdjust_amt
        End Get
        Set(ByVal value As Decimal)
            If Not _applyAdjust_amt.Equals(value) Then
                _applyAdjust_amt = value
                _items = Nothing
                OnPropertyChanged("ApplyAdjust_amt")
            End If
        End Set
    End Property

    Public Overridable Property CountTimeQty() As Double
        Get
            Return _countTimeQty
        End Get
        Set(ByVal value As Double)
            If Not _countTimeQty.Equals(value) Then
                _countTimeQty = value
                _items = Nothing
                OnPropertyChanged("CountTimeQty")
            End If
        End Set
    End Property

    Public Overridable Property UnitCost() As Nullable(Of Decimal)
        Get
            Return _unitCost
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' The event is raised on Nothing to a value, and on a value to anything unequal,
            ' including Nothing, because boxing an empty Nullable yields Nothing and
            ' Decimal.Equals never matches that. Nothing to Nothing fails both clauses and raises
            ' nothing. Not binds tighter than AndAlso, which binds tighter than OrElse, so the
            ' first clause reads as "no old value and a new one". A boxed 1.00 still equals a
            ' stored 1.0.
            If Not _unitCost.HasValue AndAlso value.HasValue OrElse (_unitCost.HasValue AndAlso Not _unitCost.Value.Equals(value)) Then
                _unitCost = value
                _items = Nothing
                OnPropertyChanged("UnitCost")
            End If
        End Set
    End Property

    Public Overridable Property OriginalApplyDate() As Nullable(Of DateTime)
        Get
            Return _originalApplyDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            ' Same three-way test as UnitCost. A value to Nothing raises the event, while a new
            ' value with the same ticks does not.
            If Not _originalApplyDate.HasValue AndAlso value.HasValue OrElse (_originalApplyDate.HasValue AndAlso Not _originalApplyDate.Value.Equals(value)) Then
                _originalApplyDate = value
                _items = Nothing
                OnPropertyChanged("OriginalApplyDate")
            End If
        End Set
    End Property

    '*************************************************'
    ' Constructor for the TransactionStockCount entity
    '*************************************************'
    Public Sub New()
        ' Leaves every field at its type default: 0, Nothing, DateTime.MinValue or no value. It
        ' does not use the markers that Empty carries; for example ItemID starts at 0 here,
        ' whereas Empty.ItemID is Long.MinValue.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies each argument straight into its field with no checks and no change events. _items
    ''' stays Nothing, so the first read of Items reflects these values. Arguments follow the same
    ''' order as the Items keys and PropertyInformation.
    ''' </summary>
    Public Sub New(ByVal transactionStockCountID As Long, ByVal entityID As Long, ByVal fiscalYear As String, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal periodNo As Integer, ByVal itemID As Long, ByVal stockCount As Double, ByVal adjust_amt As Decimal, ByVal adjust_qty As Double, ByVal inventory_amt As Decimal, ByVal inventory_qty As Double, ByVal stockCountDate As DateTime, ByVal applyDate As DateTime, ByVal clerkID As Long, ByVal clerkName As String, ByVal createDate As DateTime, ByVal stockOnHand1 As Double, ByVal stockOnHand2 As Double, ByVal stockOnHand3 As Double, ByVal stockOnHand4 As Double, ByVal stockUnit1 As String, ByVal stockUnit2 As String, ByVal stockUnit3 As String, ByVal stockUnit4 As String, ByVal transactionStockCountLocationID As Long, ByVal applyAdjust_qty As Double, ByVal applyAdjust_amt As Decimal, ByVal countTimeQty As Double, ByVal unitCost As Nullable(Of Decimal), ByVal originalApplyDate As Nullable(Of DateTime))
        MyBase.New()
        _transactionStockCountID = transactionStockCountID
        _entityID = entityID
        _fiscalYear = fiscalYear
        _startDate = startDate
        _endDate = endDate
        _periodNo = periodNo
        _itemID = itemID
        _stockCount = stockCount
        _adjust_amt = adjust_amt
        _adjust_qty = adjust_qty
        _inventory_amt = inventory_amt
        _inventory_qty = inventory_qty
        _stockCountDate = stockCountDate
        _applyDate = applyDate
        _clerkID = clerkID
        _clerkName = clerkName
        _createDate = createDate
        _stockOnHand1 = stockOnHand1
        _stockOnHand2 = stockOnHand2
        _stockOnHand3 = stockOnHand3
        _stockOnHand4 = stockOnHand4
        _stockUnit1 = stockUnit1
        _stockUnit2 = stockUnit2
        _stockUnit3 = stockUnit3
        _stockUnit4 = stockUnit4
        _transactionStockCountLocationID = transactionStockCountLocationID
        _applyAdjust_qty = applyAdjust_qty
        _applyAdjust_amt = applyAdjust_amt
        _countTimeQty = countTimeQty
        _unitCost = unitCost
        _originalApplyDate = originalApplyDate
    End Sub

    ''' <summary>
    ''' Passes True, so the reader is closed after this one row. This suits single-row results; to
    ''' load several rows from one reader, use the overload below with closeAfterRead False and
    ''' close the reader afterwards.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row by column name. Each helper call names the column and passes
    ''' a fallback of the field's type; for numbers and dates the fallbacks match the markers in
    ''' Empty. This constructor does not advance the reader, so the caller must already have
    ''' positioned it on a row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _transactionStockCountID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionStockCountID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        ' Missing strings fall back to Nothing here, while the dictionary constructor and Empty
        ' use String.Empty. A blank FiscalYear can therefore be either one depending on where the
        ' object came from.
        _fiscalYear = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalYear", Nothing)
        ' Dates fall back to the shared DATETIME_NULL constant rather than to the DateTime
        ' default. An unset date from this path therefore matches that constant, not necessarily
        ' New DateTime().
        _startDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _periodNo = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PeriodNo", Integer.MinValue)
        _itemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _stockCount = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockCount", Double.MinValue)
        _adjust_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Adjust_amt", Decimal.MinValue)
        _adjust_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Adjust_qty", Double.MinValue)
        _inventory_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Inventory_amt", Decimal.MinValue)
        _inventory_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "Inventory_qty", Double.MinValue)
        _stockCountDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StockCountDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _applyDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ApplyDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _clerkID = DataHelper.TryGetValueFromReader(Of Long)(reader, "ClerkID", Long.MinValue)
        _clerkName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)
        _createDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "CreateDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _stockOnHand1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand1", Double.MinValue)
        _stockOnHand2 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand2", Double.MinValue)
        _stockOnHand3 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand3", Double.MinValue)
        _stockOnHand4 = DataHelper.TryGetValueFromReader(Of Double)(reader, "StockOnHand4", Double.MinValue)
        _stockUnit1 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockUnit1", Nothing)
        _stockUnit2 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockUnit2", Nothing)
        _stockUnit3 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockUnit3", Nothing)
        _stockUnit4 = DataHelper.TryGetValueFromReader(Of String)(reader, "StockUnit4", Nothing)
        _transactionStockCountLocationID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TransactionStockCountLocationID", Long.MinValue)
        _applyAdjust_qty = DataHelper.TryGetValueFromReader(Of Double)(reader, "ApplyAdjust_qty", Double.MinValue)
        _applyAdjust_amt = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "ApplyAdjust_amt", Decimal.MinValue)
        _countTimeQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "CountTimeQty", Double.MinValue)
        ' For the two nullable columns the fallback is Nothing, so an unset UnitCost has HasValue
        ' False rather than a marker number.
        _unitCost = DataHelper.TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "UnitCost", Nothing)
        _originalApplyDate = DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "OriginalApplyDate", Nothing)

        ' Closing happens only after every column has been read. With closeAfterRead False the
        ' reader is left open and still on the same row, and closing it remains the caller's job.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the object from a key/value map using the same key names that Items produces. No
    ''' change events are raised and _items stays Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _transactionStockCountID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionStockCountID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        ' Unlike the reader constructor, missing strings default to String.Empty here, which
        ' matches Empty.
        _fiscalYear = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalYear", String.Empty)
        _startDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _periodNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PeriodNo", Integer.MinValue)
        _itemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        _stockCount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockCount", Double.MinValue)
        _adjust_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Adjust_amt", Decimal.MinValue)
        _adjust_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Adjust_qty", Double.MinValue)
        _inventory_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Inventory_amt", Decimal.MinValue)
        _inventory_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Inventory_qty", Double.MinValue)
        _stockCountDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StockCountDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _applyDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ApplyDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _clerkID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ClerkID", Long.MinValue)
        _clerkName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClerkName", String.Empty)
        _createDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CreateDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _stockOnHand1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand1", Double.MinValue)
        _stockOnHand2 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand2", Double.MinValue)
        _stockOnHand3 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand3", Double.MinValue)
        _stockOnHand4 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "StockOnHand4", Double.MinValue)
        _stockUnit1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockUnit1", String.Empty)
        _stockUnit2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockUnit2", String.Empty)
        _stockUnit3 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockUnit3", String.Empty)
        _stockUnit4 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StockUnit4", String.Empty)
        _transactionStockCountLocationID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionStockCountLocationID", Long.MinValue)
        _applyAdjust_qty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ApplyAdjust_qty", Double.MinValue)
        _applyAdjust_amt = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ApplyAdjust_amt", Decimal.MinValue)
        _countTimeQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CountTimeQty", Double.MinValue)
        ' Nullable fields default to Nothing, as in the reader constructor.
        _unitCost = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "UnitCost", Nothing)
        _originalApplyDate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "OriginalApplyDate", Nothing)
    End Sub

    ''' <summary>
    ''' Assigns through the public setters rather than the fields. Each value that differs from the
    ''' new object's defaults raises a change event and clears _items; for example, a source ItemID
    ''' of 0 matches the default and raises nothing, while Long.MinValue raises ItemID. Overridden
    ''' setters in a subclass also run here, and a Nothing source throws NullReferenceException at
    ''' the first assignment.
    ''' </summary>
    Public Sub New(ByVal source As TransactionStockCount)
        TransactionStockCountID = source.TransactionStockCountID
        EntityID = source.EntityID
        ' String values go through the null-aware setter. A Nothing FiscalYear on the source
        ' leaves the new object's Nothing in place without raising an event.
        FiscalYear = source.FiscalYear
        StartDate = source.StartDate
        EndDate = source.EndDate
        PeriodNo = source.PeriodNo
        ItemID = source.ItemID
        StockCount = source.StockCount
        Adjust_amt = source.Adjust_amt
        Adjust_qty = source.Adjust_qty
        Inventory_amt = source.Inventory_amt
        Inventory_qty = source.Inventory_qty
        StockCountDate = source.StockCountDate
        ApplyDate = source.ApplyDate
        ClerkID = source.ClerkID
        ClerkName = source.ClerkName
        CreateDate = source.CreateDate
        StockOnHand1 = source.StockOnHand1
        StockOnHand2 = source.StockOnHand2
        StockOnHand3 = source.StockOnHand3
        StockOnHand4 = source.StockOnHand4
        StockUnit1 = source.StockUnit1
        StockUnit2 = source.StockUnit2
        StockUnit3 = source.StockUnit3
        StockUnit4 = source.StockUnit4
        TransactionStockCountLocationID = source.TransactionStockCountLocationID
        ApplyAdjust_qty = source.ApplyAdjust_qty
        ApplyAdjust_amt = source.ApplyAdjust_amt
        CountTimeQty = source.CountTimeQty
        ' A source with no UnitCost copies as no value and raises nothing, since the new object
        ' also starts without one.
        UnitCost = source.UnitCost
        OriginalApplyDate = source.OriginalApplyDate

    End Sub

    '*************************************************'
    ' Properites for the TransactionStockCount entity
    '*************************************************'

    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built lazily on first read and then reused until a setter clears it. Values are
            ' taken from the fields at build time, so replacing an entry in the returned
            ' dictionary never changes a property, and such edits are lost at the next real
            ' property change. Keys follow the field declaration order.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionStockCountID", _transactionStockCountID)
                _items.Add("EntityID", _entityID)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("ItemID", _itemID)
                _items.Add("StockCount", _stockCount)
                _items.Add("Adjust_amt", _adjust_amt)
                _items.Add("Adjust_qty", _adjust_qty)
                _items.Add("Inventory_amt", _inventory_amt)
                _items.Add("Inventory_qty", _inventory_qty)
                _items.Add("StockCountDate", _stockCountDate)
                _items.Add("ApplyDate", _applyDate)
                _items.Add("ClerkID", _clerkID)
                _items.Add("ClerkName", _clerkName)
                _items.Add("CreateDate", _createDate)
                _items.Add("StockOnHand1", _stockOnHand1)
                _items.Add("StockOnHand2", _stockOnHand2)
                _items.Add("StockOnHand3", _stockOnHand3)
                _items.Add("StockOnHand4", _stockOnHand4)
                _items.Add("StockUnit1", _stockUnit1)
                _items.Add("StockUnit2", _stockUnit2)
                _items.Add("StockUnit3", _stockUnit3)
                _items.Add("StockUnit4", _stockUnit4)
                _items.Add("TransactionStockCountLocationID", _transactionStockCountLocationID)
                _items.Add("ApplyAdjust_qty", _applyAdjust_qty)
                _items.Add("ApplyAdjust_amt", _applyAdjust_amt)
                _items.Add("CountTimeQty", _countTimeQty)
                ' Nullable values are boxed when added. An unset UnitCost therefore appears as
                ' Nothing in the dictionary, and a set one appears as a plain Decimal.
                _items.Add("UnitCost", _unitCost)
                _items.Add("OriginalApplyDate", _originalApplyDate)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates one shared instance whose properties all hold their unset markers. Every
    ''' caller receives the same object, so a change made through one reference is seen by every
    ''' later reader of Empty.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As TransactionStockCount
        Get
            If _empty Is Nothing Then
                ' Values are assigned through the setters on a fresh object, so each one that
                ' differs from its type default is stored, clears _items and raises a change
                ' event. UnitCost and OriginalApplyDate start as Nothing and are set to Nothing,
                ' so those two raise nothing.
                _empty = New TransactionStockCount
                With _empty
                    .TransactionStockCountID = Long.MinValue
                    .EntityID = Long.MinValue
                    ' Strings use String.Empty here, which matches the dictionary constructor
                    ' rather than the Nothing used by the reader constructor.
                    .FiscalYear = String.Empty
                    .StartDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .EndDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .PeriodNo = Integer.MinValue
                    .ItemID = Long.MinValue
                    .StockCount = Double.MinValue
                    .Adjust_amt = Decimal.MinValue
                    .Adjust_qty = Double.MinValue
                    .Inventory_amt = Decimal.MinValue
                    .Inventory_qty = Double.MinValue
                    .StockCountDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .ApplyDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .ClerkID = Long.MinValue
                    .ClerkName = String.Empty
                    .CreateDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                    .StockOnHand1 = Double.MinValue
                    .StockOnHand2 = Double.MinValue
                    .StockOnHand3 = Double.MinValue
                    .StockOnHand4 = Double.MinValue
                    .StockUnit1 = String.Empty
                    .StockUnit2 = String.Empty
                    .StockUnit3 = String.Empty
                    .StockUnit4 = String.Empty
                    .TransactionStockCountLocationID = Long.MinValue
                    .ApplyAdjust_qty = Double.MinValue
                    .ApplyAdjust_amt = Decimal.MinValue
                    .CountTimeQty = Double.MinValue
                    .UnitCost = Nothing
                    .OriginalApplyDate = Nothing
                End With
            End If
            ' Later calls skip construction and return the cached object.
            Return _empty
        End Get
    End Property


    '*************************************************'
    ' PropertyInformation provides default information
    ' about the properties of this class.
    '*************************************************'
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Builds a new collection by reflection on every call. GetProperty returns Nothing for a
        ' name that no longer exists, so these strings must be kept in step with the property
        ' names when any property is renamed.
        Dim objType As Type = GetType(TransactionStockCount)
        Dim propertyInformationCollection As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection

        propertyInformationCollection.Add(objType.GetProperty("TransactionStockCountID"))
        propertyInformationCollection.Add(objType.GetProperty("EntityID"))
        propertyInformationCollection.Add(objType.GetProperty("FiscalYear"))
        propertyInformationCollection.Add(objType.GetProperty("StartDate"))
        propertyInformationCollection.Add(objType.GetProperty("EndDate"))
        propertyInformationCollection.Add(objType.GetProperty("PeriodNo"))
        propertyInformationCollection.Add(objType.GetProperty("ItemID"))
        propertyInformationCollection.Add(objType.GetProperty("StockCount"))
        propertyInformationCollection.Add(objType.GetProperty("Adjust_amt"))
        propertyInformationCollection.Add(objType.GetProperty("Adjust_qty"))
        propertyInformationCollection.Add(objType.GetProperty("Inventory_amt"))
        propertyInformationCollection.Add(objType.GetProperty("Inventory_qty"))
        propertyInformationCollection.Add(objType.GetProperty("StockCountDate"))
        propertyInformationCollection.Add(objType.GetProperty("ApplyDate"))
        propertyInformationCollection.Add(objType.GetProperty("ClerkID"))
        propertyInformationCollection.Add(objType.GetProperty("ClerkName"))
        propertyInformationCollection.Add(objType.GetProperty("CreateDate"))
        propertyInformationCollection.Add(objType.GetProperty("StockOnHand1"))
        propertyInformationCollection.Add(objType.GetProperty("StockOnHand2"))
        propertyInformationCollection.Add(objType.GetProperty("StockOnHand3"))
        propertyInformationCollection.Add(objType.GetProperty("StockOnHand4"))
        propertyInformationCollection.Add(objType.GetProperty("StockUnit1"))
        propertyInformationCollection.Add(objType.GetProperty("StockUnit2"))
        propertyInformationCollection.Add(objType.GetProperty("StockUnit3"))
        propertyInformationCollection.Add(objType.GetProperty("StockUnit4"))
        propertyInformationCollection.Add(objType.GetProperty("TransactionStockCountLocationID"))
        propertyInformationCollection.Add(objType.GetProperty("ApplyAdjust_qty"))
        propertyInformationCollection.Add(objType.GetProperty("ApplyAdjust_amt"))
        propertyInformationCollection.Add(objType.GetProperty("CountTimeQty"))
        propertyInformationCollection.Add(objType.GetProperty("UnitCost"))
        propertyInformationCollection.Add(objType.GetProperty("OriginalApplyDate"))

        ' The collection holds thirty-one entries, in the same order as the field declarations and
        ' the Items keys.
        Return propertyInformationCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Returns a new collection from PropertyInformation, so the reader-facing list and the
        ' general list always match in names and order.
        Return PropertyInformation()
    End Function


End Class
