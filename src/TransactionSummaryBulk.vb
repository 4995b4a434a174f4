' Holds one transaction summary row as a flat set of typed private fields, each exposed through an
' overridable property, and moves that row between a data reader, a dictionary, another instance
' and a name-to-value dictionary. A constructor fills the fields. The reader and dictionary
' constructors pass each numeric type's MinValue, MxConstants.DATETIME_NULL or Nothing as the
' third argument, and the shared Empty instance holds the same kind of markers for a record with
' no data. Items builds a dictionary keyed by property name from the fields on first read and
' caches it in _items. Every setter discards that cache. PropertyInformation returns reflection
' metadata for the same properties, in the same order that Items adds them.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Reflection

Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Extensions

''' <summary>
''' Marked Serializable, so binary serialization writes every instance field. That includes the
''' cached _items dictionary when it has been built, because that field carries no NonSerialized
''' attribute. Items overrides a member of MxBusinessObject, so the base class can read this
''' record's values without knowing its fields.
''' </summary>
<Serializable()> _
Public Class TransactionSummaryBulk
    Inherits MxBusinessObject
    
#Region " Declarations "
    
    ''' <summary>
    ''' Every field in this region backs exactly one property of the same name. DebuggerBrowsable
    ''' Never hides the raw fields in debugger variable windows, so only the properties show while
    ''' debugging. A new column needs a field, a property, a line in each of the four constructors,
    ''' a key in Items, a value in Empty and an entry in PropertyInformation, or the paths drift
    ''' apart.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionSummaryID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityTypeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ownerEntityID As Long
    ''' <summary>
    ''' This string field comes out of the reader constructor as whatever the helper returns for a
    ''' typed Nothing argument. The dictionary constructor passes String.Empty instead, and Empty
    ''' sets String.Empty, so the two loading paths can leave different values for the same absent
    ''' input.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fiscalYear As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodNo As Integer
    ''' <summary>
    ''' The item count is a Double, not an integer type, so fractional counts can be stored. The
    ''' constructors and Empty use Double.MinValue as the marker here, not zero.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesItemCount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Incl_GST_INCL As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Excl_GST_INCL As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _gSTAmount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discount As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compliment As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _free As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _waste As Decimal
    ''' <summary>
    ''' Rounding is a Double, while every other money-like amount in the class is a Decimal.
    ''' Arithmetic that mixes it with those fields needs an explicit conversion in one direction.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rounding As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _monthName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSTransactionID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _clerkIDName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _registerNumber As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateAdded As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pollPOSID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerInformationID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rewardsSchemeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _processComplete As Integer
    ''' <summary>
    ''' The nullable Date fields (this one, _processLoyaltyDate, the three service times and
    ''' _businessDay) use Nothing as their no-value state. They never use MxConstants.DATETIME_NULL.
    ''' Code testing them must check HasValue rather than compare against that constant.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _processCompleteDate As Date?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Incl_GST_EXCL As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales_Excl_GST_EXCL As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noOfCovers As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _processLoyalty As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _processLoyaltyDate As Date?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherInfo1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _currentDayNumber As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _currentShiftNumber As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherInfo2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _otherInfo3 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inOutDel As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _serviceTime1 As Date?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _serviceTime2 As Date?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _serviceTime3 As Date?
    ''' <summary>
    ''' The Byte type gives this field a range of 0 to 255. The constructors and Empty all use 0
    ''' here. Byte.MinValue is itself 0, so the marker cannot be told apart from a genuine stored 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _countAsTransaction As Byte
    ''' <summary>
    ''' The Short type limits this count to -32768 through 32767. Short.MinValue, -32768, is the
    ''' marker passed by both loading constructors and set by Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionCount As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _businessDay As Date?
    ''' <summary>
    ''' A nullable Byte, so it holds 0 to 255 or Nothing. Nothing is its marker in every constructor
    ''' and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _revenueCentreID As Byte?

    ''' <summary>
    ''' Cache for the Items dictionary. It is Nothing until Items is first read. Every property
    ''' setter sets it back to Nothing so the next read rebuilds it from the current fields. The
    ''' constructors that assign fields directly leave it at its initial Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String,Object)
    
#End Region ' Declarations

#Region " Properties "

    ''' <summary>
    ''' Every property in this region follows the same pattern: the getter returns the backing
    ''' field, and the setter stores the value and then drops the _items cache. The properties are
    ''' Overridable. An override that stores the value elsewhere without calling MyBase leaves the
    ''' field and Items showing the old value.
    ''' </summary>
    Public Overridable Property TransactionSummaryID As Long
        Get
            Return _transactionSummaryID
        End Get
        Set(ByVal value As Long)
            _transactionSummaryID = value
            ' Clearing the cache here is what keeps Items consistent. Without it, a caller that
            ' read Items, set this property to 42 and read Items again would still see the old ID.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EntityTypeID As Long
        Get
            Return _entityTypeID
        End Get
        Set(ByVal value As Long)
            _entityTypeID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property OwnerEntityID As Long
        Get
            Return _ownerEntityID
        End Get
        Set(ByVal value As Long)
            _ownerEntityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property FiscalYear As String
        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            _fiscalYear = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' StartDate, EndDate, TransactionDate and DateAdded are non-nullable Dates. They use
    ''' MxConstants.DATETIME_NULL as their no-value marker in the loading constructors and in Empty,
    ''' rather than Nothing.
    ''' </summary>
    Public Overridable Property StartDate As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            _startDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EndDate As Date
        Get
            Return _endDate
        End Get
        Set(ByVal value As Date)
            _endDate = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' A 32-bit Integer. Integer.MinValue (-2147483648) is the marker the loading constructors pass
    ''' and Empty assigns.
    ''' </summary>
    Public Overridable Property PeriodNo As Integer
        Get
            Return _periodNo
        End Get
        Set(ByVal value As Integer)
            _periodNo = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Double, including fractions and Double.MinValue. The setter does no range
    ''' checking, so callers must keep values meaningful themselves.
    ''' </summary>
    Public Overridable Property SalesItemCount As Double
        Get
            Return _salesItemCount
        End Get
        Set(ByVal value As Double)
            _salesItemCount = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' The four Sales_ amount properties are separate Decimal values with no arithmetic linking
    ''' them in this class. Setting one never updates the others or GSTAmount.
    ''' </summary>
    Public Overridable Property Sales_Incl_GST_INCL As Decimal
        Get
            Return _sales_Incl_GST_INCL
        End Get
        Set(ByVal value As Decimal)
            _sales_Incl_GST_INCL = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Sales_Excl_GST_INCL As Decimal
        Get
            Return _sales_Excl_GST_INCL
        End Get
        Set(ByVal value As Decimal)
            _sales_Excl_GST_INCL = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Nothing in this class derives GSTAmount from the sales properties or checks
    ''' it against them.
    ''' </summary>
    Public Overridable Property GSTAmount As Decimal
        Get
            Return _gSTAmount
        End Get
        Set(ByVal value As Decimal)
            _gSTAmount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TransactionDate As Date
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As Date)
            _transactionDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Discount As Decimal
        Get
            Return _discount
        End Get
        Set(ByVal value As Decimal)
            _discount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Compliment As Decimal
        Get
            Return _compliment
        End Get
        Set(ByVal value As Decimal)
            _compliment = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Free As Decimal
        Get
            Return _free
        End Get
        Set(ByVal value As Decimal)
            _free = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Waste As Decimal
        Get
            Return _waste
        End Get
        Set(ByVal value As Decimal)
            _waste = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Rounding As Double
        Get
            Return _rounding
        End Get
        Set(ByVal value As Double)
            _rounding = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' A plain string set by the caller or the loader. It is not computed from TransactionDate or
    ''' any other date field here.
    ''' </summary>
    Public Overridable Property MonthName As String
        Get
            Return _monthName
        End Get
        Set(ByVal value As String)
            _monthName = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property POSTransactionID As Long
        Get
            Return _pOSTransactionID
        End Get
        Set(ByVal value As Long)
            _pOSTransactionID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ClerkIDName As String
        Get
            Return _clerkIDName
        End Get
        Set(ByVal value As String)
            _clerkIDName = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Integer-typed, so it takes negative values and Integer.MinValue, which the loading
    ''' constructors and Empty use as the marker.
    ''' </summary>
    Public Overridable Property RegisterNumber As Integer
        Get
            Return _registerNumber
        End Get
        Set(ByVal value As Integer)
            _registerNumber = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property DateAdded As Date
        Get
            Return _dateAdded
        End Get
        Set(ByVal value As Date)
            _dateAdded = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PollPOSID As Long
        Get
            Return _pollPOSID
        End Get
        Set(ByVal value As Long)
            _pollPOSID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CustomerInformationID As Long
        Get
            Return _customerInformationID
        End Get
        Set(ByVal value As Long)
            _customerInformationID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property RewardsSchemeID As Long
        Get
            Return _rewardsSchemeID
        End Get
        Set(ByVal value As Long)
            _rewardsSchemeID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Stored as an Integer rather than a Boolean, so any integer value is accepted.
    ''' Integer.MinValue is the marker from the loaders and Empty. The class never links it with
    ''' ProcessCompleteDate.
    ''' </summary>
    Public Overridable Property ProcessComplete As Integer
        Get
            Return _processComplete
        End Get
        Set(ByVal value As Integer)
            _processComplete = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Nullable. Setting Nothing is allowed and is the state Empty and the loaders use when no date
    ''' is present.
    ''' </summary>
    Public Overridable Property ProcessCompleteDate As Date?
        Get
            Return _processCompleteDate
        End Get
        Set(ByVal value As Date?)
            _processCompleteDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Sales_Incl_GST_EXCL As Decimal
        Get
            Return _sales_Incl_GST_EXCL
        End Get
        Set(ByVal value As Decimal)
            _sales_Incl_GST_EXCL = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Sales_Excl_GST_EXCL As Decimal
        Get
            Return _sales_Excl_GST_EXCL
        End Get
        Set(ByVal value As Decimal)
            _sales_Excl_GST_EXCL = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property NoOfCovers As Double
        Get
            Return _noOfCovers
        End Get
        Set(ByVal value As Double)
            _noOfCovers = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Like ProcessComplete, this is a free Integer paired with a separate nullable date. The two
    ''' are not kept in step by this class.
    ''' </summary>
    Public Overridable Property ProcessLoyalty As Integer
        Get
            Return _processLoyalty
        End Get
        Set(ByVal value As Integer)
            _processLoyalty = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ProcessLoyaltyDate As Date?
        Get
            Return _processLoyaltyDate
        End Get
        Set(ByVal value As Date?)
            _processLoyaltyDate = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property OtherInfo1 As String
        Get
            Return _otherInfo1
        End Get
        Set(ByVal value As String)
            _otherInfo1 = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' These day and shift counters are Long values with Long.MinValue as their marker. The class
    ''' does not increment or reset them.
    ''' </summary>
    Public Overridable Property CurrentDayNumber As Long
        Get
            Return _currentDayNumber
        End Get
        Set(ByVal value As Long)
            _currentDayNumber = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property CurrentShiftNumber As Long
        Get
            Return _currentShiftNumber
        End Get
        Set(ByVal value As Long)
            _currentShiftNumber = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property OtherInfo2 As String
        Get
            Return _otherInfo2
        End Get
        Set(ByVal value As String)
            _otherInfo2 = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property OtherInfo3 As String
        Get
            Return _otherInfo3
        End Get
        Set(ByVal value As String)
            _otherInfo3 = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted. Integer.MinValue is the marker from both loaders and Empty.
    ''' </summary>
    Public Overridable Property InOutDel As Integer
        Get
            Return _inOutDel
        End Get
        Set(ByVal value As Integer)
            _inOutDel = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' ServiceTime1 to ServiceTime3 are independent nullable dates. No ordering between them is
    ''' enforced, so ServiceTime2 may be earlier than ServiceTime1 or set while ServiceTime1 is
    ''' Nothing.
    ''' </summary>
    Public Overridable Property ServiceTime1 As Date?
        Get
            Return _serviceTime1
        End Get
        Set(ByVal value As Date?)
            _serviceTime1 = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ServiceTime2 As Date?
        Get
            Return _serviceTime2
        End Get
        Set(ByVal value As Date?)
            _serviceTime2 = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ServiceTime3 As Date?
        Get
            Return _serviceTime3
        End Get
        Set(ByVal value As Date?)
            _serviceTime3 = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Passing a value outside 0 to 255 to this setter from wider integer code needs a conversion
    ''' first. Under Option Strict a narrowing conversion must be explicit, and out-of-range values
    ''' overflow.
    ''' </summary>
    Public Overridable Property CountAsTransaction As Byte
        Get
            Return _countAsTransaction
        End Get
        Set(ByVal value As Byte)
            _countAsTransaction = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Short-typed, so an Integer assigned from caller code must fit in -32768 to 32767 or the
    ''' conversion overflows before the setter runs.
    ''' </summary>
    Public Overridable Property TransactionCount As Short
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Short)
            _transactionCount = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property BusinessDay As Date?
        Get
            Return _businessDay
        End Get
        Set(ByVal value As Date?)
            _businessDay = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Nullable Byte. Assigning Nothing clears it, and that is the value Empty and both loaders use
    ''' when there is none.
    ''' </summary>
    Public Overridable Property RevenueCentreID As Byte?
        Get
            Return _revenueCentreID
        End Get
        Set(ByVal value As Byte?)
            _revenueCentreID = value
            _items = Nothing
        End Set
    End Property

#End Region ' Properties

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its CLR default: 0 for numbers, Nothing for strings and nullables, and
    ''' Date.MinValue for plain dates. For example, New
    ''' TransactionSummaryBulk().TransactionSummaryID is 0, while Empty.TransactionSummaryID is
    ''' Long.MinValue. A default-constructed record therefore does not compare equal to Empty field
    ''' by field.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes every field positionally, in the declaration order. Because adjacent parameters share
    ''' types (many Long, Decimal and Date? runs), swapping two arguments compiles silently. The
    ''' fields are assigned directly rather than through the setters, which is enough because _items
    ''' has not been built yet.
    ''' </summary>
    Public Sub New(ByVal transactionSummaryID As Long,ByVal entityID As Long,ByVal entityTypeID As Long,ByVal ownerEntityID As Long,ByVal fiscalYear As String,ByVal startDate As Date,ByVal endDate As Date,ByVal periodNo As Integer,ByVal salesItemCount As Double,ByVal sales_Incl_GST_INCL As Decimal,ByVal sales_Excl_GST_INCL As Decimal,ByVal gSTAmount As Decimal,ByVal transactionDate As Date,ByVal discount As Decimal,ByVal compliment As Decimal,ByVal free As Decimal,ByVal waste As Decimal,ByVal rounding As Double,ByVal monthName As String,ByVal pOSTransactionID As Long,ByVal clerkIDName As String,ByVal registerNumber As Integer,ByVal dateAdded As Date,ByVal pollPOSID As Long,ByVal customerInformationID As Long,ByVal rewardsSchemeID As Long,ByVal processComplete As Integer,ByVal processCompleteDate As Date?,ByVal sales_Incl_GST_EXCL As Decimal,ByVal sales_Excl_GST_EXCL As Decimal,ByVal noOfCovers As Double,ByVal processLoyalty As Integer,ByVal processLoyaltyDate As Date?,ByVal otherInfo1 As String,ByVal currentDayNumber As Long,ByVal currentShiftNumber As Long,ByVal otherInfo2 As String,ByVal otherInfo3 As String,ByVal inOutDel As Integer,ByVal serviceTime1 As Date?,ByVal serviceTime2 As Date?,ByVal serviceTime3 As Date?,ByVal countAsTransaction As Byte,ByVal transactionCount As short,ByVal businessDay As Date?,ByVal revenueCentreID As Byte?)
        MyBase.New()
        _transactionSummaryID = transactionSummaryID
        _entityID = entityID
        _entityTypeID = entityTypeID
        _ownerEntityID = ownerEntityID
        _fiscalYear = fiscalYear
        _startDate = startDate
        _endDate = endDate
        _periodNo = periodNo
        _salesItemCount = salesItemCount
        _sales_Incl_GST_INCL = sales_Incl_GST_INCL
        _sales_Excl_GST_INCL = sales_Excl_GST_INCL
        _gSTAmount = gSTAmount
        _transactionDate = transactionDate
        _discount = discount
        _compliment = compliment
        _free = free
        _waste = waste
        _rounding = rounding
        _monthName = monthName
        _pOSTransactionID = pOSTransactionID
        _clerkIDName = clerkIDName
        _registerNumber = registerNumber
        _dateAdded = dateAdded
        _pollPOSID = pollPOSID
        _customerInformationID = customerInformationID
        _rewardsSchemeID = rewardsSchemeID
        _processComplete = processComplete
        _processCompleteDate = processCompleteDate
        _sales_Incl_GST_EXCL = sales_Incl_GST_EXCL
        _sales_Excl_GST_EXCL = sales_Excl_GST_EXCL
        _noOfCovers = noOfCovers
        _processLoyalty = processLoyalty
        _processLoyaltyDate = processLoyaltyDate
        _otherInfo1 = otherInfo1
        _currentDayNumber = currentDayNumber
        _currentShiftNumber = currentShiftNumber
        _otherInfo2 = otherInfo2
        _otherInfo3 = otherInfo3
        _inOutDel = inOutDel
        _serviceTime1 = serviceTime1
        _serviceTime2 = serviceTime2
        _serviceTime3 = serviceTime3
        _countAsTransaction = countAsTransaction
        _transactionCount = transactionCount
        _businessDay = businessDay
        _revenueCentreID = revenueCentreID
    End Sub
    
    ''' <summary>
    ''' Reads only the current row of the reader, so the caller must already have advanced it onto a
    ''' row. With closeAfterRead left at True the reader is closed afterwards. A loop that builds
    ''' one object per row from a single reader must pass False, or the second Read fails on a
    ''' closed reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead as boolean = true)
        MyBase.New()
        ' Each call names the source column by the same string used as the Items key. The third
        ' argument is a value of the field's own type, here Long.MinValue, matching what Empty
        ' assigns to this field.
        _transactionSummaryID = MxDataUtility.TryGetValueFromReader(reader, "TransactionSummaryID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _entityTypeID = MxDataUtility.TryGetValueFromReader(reader, "EntityTypeID", Long.MinValue)
        _ownerEntityID = MxDataUtility.TryGetValueFromReader(reader, "OwnerEntityID", Long.MinValue)
        ' CType(Nothing, String) gives the third argument a definite String type instead of an
        ' untyped Nothing. The Date? and Byte? lines below use the same idiom so the argument
        ' carries the nullable type.
        _fiscalYear = MxDataUtility.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        _startDate = MxDataUtility.TryGetValueFromReader(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromReader(reader, "EndDate", MxConstants.DATETIME_NULL)
        _periodNo = MxDataUtility.TryGetValueFromReader(reader, "PeriodNo", Integer.MinValue)
        _salesItemCount = MxDataUtility.TryGetValueFromReader(reader, "SalesItemCount", Double.MinValue)
        _sales_Incl_GST_INCL = MxDataUtility.TryGetValueFromReader(reader, "Sales_Incl_GST_INCL", Decimal.MinValue)
        _sales_Excl_GST_INCL = MxDataUtility.TryGetValueFromReader(reader, "Sales_Excl_GST_INCL", Decimal.MinValue)
        _gSTAmount = MxDataUtility.TryGetValueFromReader(reader, "GSTAmount", Decimal.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromReader(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _discount = MxDataUtility.TryGetValueFromReader(reader, "Discount", Decimal.MinValue)
        _compliment = MxDataUtility.TryGetValueFromReader(reader, "Compliment", Decimal.MinValue)
        _free = MxDataUtility.TryGetValueFromReader(reader, "Free", Decimal.MinValue)
        _waste = MxDataUtility.TryGetValueFromReader(reader, "Waste", Decimal.MinValue)
        _rounding = MxDataUtility.TryGetValueFromReader(reader, "Rounding", Double.MinValue)
        _monthName = MxDataUtility.TryGetValueFromReader(reader, "MonthName", CType(Nothing, String))
        _pOSTransactionID = MxDataUtility.TryGetValueFromReader(reader, "POSTransactionID", Long.MinValue)
        _clerkIDName = MxDataUtility.TryGetValueFromReader(reader, "ClerkIDName", CType(Nothing, String))
        _registerNumber = MxDataUtility.TryGetValueFromReader(reader, "RegisterNumber", Integer.MinValue)
        _dateAdded = MxDataUtility.TryGetValueFromReader(reader, "DateAdded", MxConstants.DATETIME_NULL)
        _pollPOSID = MxDataUtility.TryGetValueFromReader(reader, "PollPOSID", Long.MinValue)
        _customerInformationID = MxDataUtility.TryGetValueFromReader(reader, "CustomerInformationID", Long.MinValue)
        _rewardsSchemeID = MxDataUtility.TryGetValueFromReader(reader, "RewardsSchemeID", Long.MinValue)
        _processComplete = MxDataUtility.TryGetValueFromReader(reader, "ProcessComplete", Integer.MinValue)
        ' Nullable dates pass a typed Nothing rather than MxConstants.DATETIME_NULL, keeping their
        ' no-value state as Nothing.
        _processCompleteDate = MxDataUtility.TryGetValueFromReader(reader, "ProcessCompleteDate", CType(Nothing, Date?))
        _sales_Incl_GST_EXCL = MxDataUtility.TryGetValueFromReader(reader, "Sales_Incl_GST_EXCL", Decimal.MinValue)
        _sales_Excl_GST_EXCL = MxDataUtility.TryGetValueFromReader(reader, "Sales_Excl_GST_EXCL", Decimal.MinValue)
        _noOfCovers = MxDataUtility.TryGetValueFromReader(reader, "NoOfCovers", Double.MinValue)
        _processLoyalty = MxDataUtility.TryGetValueFromReader(reader, "ProcessLoyalty", Integer.MinValue)
        _processLoyaltyDate = MxDataUtility.TryGetValueFromReader(reader, "ProcessLoyaltyDate", CType(Nothing, Date?))
        _otherInfo1 = MxDataUtility.TryGetValueFromReader(reader, "OtherInfo1", CType(Nothing, String))
        _currentDayNumber = MxDataUtility.TryGetValueFromReader(reader, "CurrentDayNumber", Long.MinValue)
        _currentShiftNumber = MxDataUtility.TryGetValueFromReader(reader, "CurrentShiftNumber", Long.MinValue)
        _otherInfo2 = MxDataUtility.TryGetValueFromReader(reader, "OtherInfo2", CType(Nothing, String))
        _otherInfo3 = MxDataUtility.TryGetValueFromReader(reader, "OtherInfo3", CType(Nothing, String))
        _inOutDel = MxDataUtility.TryGetValueFromReader(reader, "InOutDel", Integer.MinValue)
        _serviceTime1 = MxDataUtility.TryGetValueFromReader(reader, "ServiceTime1", CType(Nothing, Date?))
        _serviceTime2 = MxDataUtility.TryGetValueFromReader(reader, "ServiceTime2", CType(Nothing, Date?))
        _serviceTime3 = MxDataUtility.TryGetValueFromReader(reader, "ServiceTime3", CType(Nothing, Date?))
        ' CByte(0) types the argument as Byte. A bare 0 would be an Integer and would not match
        ' the Byte field.
        _countAsTransaction = MxDataUtility.TryGetValueFromReader(reader, "CountAsTransaction", CByte(0))
        _transactionCount = MxDataUtility.TryGetValueFromReader(reader, "TransactionCount", Short.MinValue)
        _businessDay = MxDataUtility.TryGetValueFromReader(reader, "BusinessDay", CType(Nothing, Date?))
        _revenueCentreID = MxDataUtility.TryGetValueFromReader(reader, "RevenueCentreID", CType(Nothing, Byte?))
        ' The reader is closed only after every column has been read. Moving this earlier would
        ' make the remaining lookups run against a closed reader.
        If (closeAfterRead) Then 
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the reader constructor key for key, but reads from an IDictionary. The keys must
    ''' match the property names exactly as written, in the same case Items uses. A dictionary
    ''' produced by Items can therefore be passed back in to rebuild an equivalent record.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _transactionSummaryID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _entityTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityTypeID", Long.MinValue)
        _ownerEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "OwnerEntityID", Long.MinValue)
        ' String fields pass String.Empty here, where the reader constructor passes a typed
        ' Nothing. The same absent value can end up as an empty string on this path and as
        ' whatever the helper yields for Nothing on the reader path.
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _startDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _periodNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNo", Integer.MinValue)
        _salesItemCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemCount", Double.MinValue)
        _sales_Incl_GST_INCL = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Incl_GST_INCL", Decimal.MinValue)
        _sales_Excl_GST_INCL = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST_INCL", Decimal.MinValue)
        _gSTAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "GSTAmount", Decimal.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _discount = MxDataUtility.TryGetValueFromDictionary(dictionary, "Discount", Decimal.MinValue)
        _compliment = MxDataUtility.TryGetValueFromDictionary(dictionary, "Compliment", Decimal.MinValue)
        _free = MxDataUtility.TryGetValueFromDictionary(dictionary, "Free", Decimal.MinValue)
        _waste = MxDataUtility.TryGetValueFromDictionary(dictionary, "Waste", Decimal.MinValue)
        _rounding = MxDataUtility.TryGetValueFromDictionary(dictionary, "Rounding", Double.MinValue)
        _monthName = MxDataUtility.TryGetValueFromDictionary(dictionary, "MonthName", String.Empty)
        _pOSTransactionID = MxDataUtility.TryGetValueFromDictionary(dictionary, "POSTransactionID", Long.MinValue)
        _clerkIDName = MxDataUtility.TryGetValueFromDictionary(dictionary, "ClerkIDName", String.Empty)
        _registerNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "RegisterNumber", Integer.MinValue)
        _dateAdded = MxDataUtility.TryGetValueFromDictionary(dictionary, "DateAdded", MxConstants.DATETIME_NULL)
        _pollPOSID = MxDataUtility.TryGetValueFromDictionary(dictionary, "PollPOSID", Long.MinValue)
        _customerInformationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Long.MinValue)
        _rewardsSchemeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "RewardsSchemeID", Long.MinValue)
        _processComplete = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProcessComplete", Integer.MinValue)
        _processCompleteDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProcessCompleteDate", CType(Nothing, Date?))
        _sales_Incl_GST_EXCL = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Incl_GST_EXCL", Decimal.MinValue)
        _sales_Excl_GST_EXCL = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST_EXCL", Decimal.MinValue)
        _noOfCovers = MxDataUtility.TryGetValueFromDictionary(dictionary, "NoOfCovers", Double.MinValue)
        _processLoyalty = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProcessLoyalty", Integer.MinValue)
        _processLoyaltyDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "ProcessLoyaltyDate", CType(Nothing, Date?))
        _otherInfo1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "OtherInfo1", String.Empty)
        _currentDayNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "CurrentDayNumber", Long.MinValue)
        _currentShiftNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "CurrentShiftNumber", Long.MinValue)
        _otherInfo2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "OtherInfo2", String.Empty)
        _otherInfo3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "OtherInfo3", String.Empty)
        _inOutDel = MxDataUtility.TryGetValueFromDictionary(dictionary, "InOutDel", Integer.MinValue)
        _serviceTime1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ServiceTime1", CType(Nothing, Date?))
        _serviceTime2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ServiceTime2", CType(Nothing, Date?))
        _serviceTime3 = MxDataUtility.TryGetValueFromDictionary(dictionary, "ServiceTime3", CType(Nothing, Date?))
        ' As in the reader path, CByte(0) keeps the argument Byte-typed for the Byte field.
        _countAsTransaction = MxDataUtility.TryGetValueFromDictionary(dictionary, "CountAsTransaction", CByte(0))
        _transactionCount = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionCount", Short.MinValue)
        _businessDay = MxDataUtility.TryGetValueFromDictionary(dictionary, "BusinessDay", CType(Nothing, Date?))
        _revenueCentreID = MxDataUtility.TryGetValueFromDictionary(dictionary, "RevenueCentreID", CType(Nothing, Byte?))
    End Sub

    ''' <summary>
    ''' Copies each value through the public properties. A Nothing source throws a
    ''' NullReferenceException at the first line. Strings are shared by reference, which has no
    ''' effect on either object because .NET strings are immutable. Each setter call clears _items,
    ''' so the new instance starts with no cached dictionary.
    ''' </summary>
    Public Sub New(ByVal source As TransactionSummaryBulk)
        MyBase.New()
        ' Using the setters rather than the fields means a subclass that overrides a property sees
        ' its own setter run during the copy.
        TransactionSummaryID = source.TransactionSummaryID
        EntityID = source.EntityID
        EntityTypeID = source.EntityTypeID
        OwnerEntityID = source.OwnerEntityID
        FiscalYear = source.FiscalYear
        StartDate = source.StartDate
        EndDate = source.EndDate
        PeriodNo = source.PeriodNo
        SalesItemCount = source.SalesItemCount
        Sales_Incl_GST_INCL = source.Sales_Incl_GST_INCL
        Sales_Excl_GST_INCL = source.Sales_Excl_GST_INCL
        GSTAmount = source.GSTAmount
        TransactionDate = source.TransactionDate
        Discount = source.Discount
        Compliment = source.Compliment
        Free = source.Free
        Waste = source.Waste
        Rounding = source.Rounding
        MonthName = source.MonthName
        POSTransactionID = source.POSTransactionID
        ClerkIDName = source.ClerkIDName
        RegisterNumber = source.RegisterNumber
        DateAdded = source.DateAdded
        PollPOSID = source.PollPOSID
        CustomerInformationID = source.CustomerInformationID
        RewardsSchemeID = source.RewardsSchemeID
        ProcessComplete = source.ProcessComplete
        ProcessCompleteDate = source.ProcessCompleteDate
        Sales_Incl_GST_EXCL = source.Sales_Incl_GST_EXCL
        Sales_Excl_GST_EXCL = source.Sales_Excl_GST_EXCL
        NoOfCovers = source.NoOfCovers
        ProcessLoyalty = source.ProcessLoyalty
        ProcessLoyaltyDate = source.ProcessLoyaltyDate
        OtherInfo1 = source.OtherInfo1
        CurrentDayNumber = source.CurrentDayNumber
        CurrentShiftNumber = source.CurrentShiftNumber
        OtherInfo2 = source.OtherInfo2
        OtherInfo3 = source.OtherInfo3
        InOutDel = source.InOutDel
        ServiceTime1 = source.ServiceTime1
        ServiceTime2 = source.ServiceTime2
        ServiceTime3 = source.ServiceTime3
        CountAsTransaction = source.CountAsTransaction
        TransactionCount = source.TransactionCount
        BusinessDay = source.BusinessDay
        RevenueCentreID = source.RevenueCentreID
    End Sub

#End Region ' Constructors

#Region " Public Methods "

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from emitting this dictionary, so XML output carries only the
    ''' individual properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only when no cached one exists. After that, reads return the
            ' same object until a setter clears _items. Building it costs one Add per property, so
            ' repeated reads without changes are cheap.
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                
                ' Keys are the property names in declaration order. Add throws if a key repeats,
                ' so a new entry must use a name not already present. Value-type fields are boxed
                ' as they are added, so the dictionary holds the values as they were when it was
                ' built.
                _items.Add("TransactionSummaryID", _transactionSummaryID)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityTypeID", _entityTypeID)
                _items.Add("OwnerEntityID", _ownerEntityID)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("PeriodNo", _periodNo)
                _items.Add("SalesItemCount", _salesItemCount)
                _items.Add("Sales_Incl_GST_INCL", _sales_Incl_GST_INCL)
                _items.Add("Sales_Excl_GST_INCL", _sales_Excl_GST_INCL)
                _items.Add("GSTAmount", _gSTAmount)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("Discount", _discount)
                _items.Add("Compliment", _compliment)
                _items.Add("Free", _free)
                _items.Add("Waste", _waste)
                _items.Add("Rounding", _rounding)
                _items.Add("MonthName", _monthName)
                _items.Add("POSTransactionID", _pOSTransactionID)
                _items.Add("ClerkIDName", _clerkIDName)
                _items.Add("RegisterNumber", _registerNumber)
                _items.Add("DateAdded", _dateAdded)
                _items.Add("PollPOSID", _pollPOSID)
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("RewardsSchemeID", _rewardsSchemeID)
                _items.Add("ProcessComplete", _processComplete)
                _items.Add("ProcessCompleteDate", _processCompleteDate)
                _items.Add("Sales_Incl_GST_EXCL", _sales_Incl_GST_EXCL)
                _items.Add("Sales_Excl_GST_EXCL", _sales_Excl_GST_EXCL)
                _items.Add("NoOfCovers", _noOfCovers)
                _items.Add("ProcessLoyalty", _processLoyalty)
                _items.Add("ProcessLoyaltyDate", _processLoyaltyDate)
                _items.Add("OtherInfo1", _otherInfo1)
                _items.Add("CurrentDayNumber", _currentDayNumber)
                _items.Add("CurrentShiftNumber", _currentShiftNumber)
                _items.Add("OtherInfo2", _otherInfo2)
                _items.Add("OtherInfo3", _otherInfo3)
                _items.Add("InOutDel", _inOutDel)
                _items.Add("ServiceTime1", _serviceTime1)
                _items.Add("ServiceTime2", _serviceTime2)
                _items.Add("ServiceTime3", _serviceTime3)
                _items.Add("CountAsTransaction", _countAsTransaction)
                _items.Add("TransactionCount", _transactionCount)
                _items.Add("BusinessDay", _businessDay)
                _items.Add("RevenueCentreID", _revenueCentreID)
            End If
            ' The caller receives the cached dictionary itself, not a copy. Entries a caller adds
            ' or changes stay in it until the next property set discards it, and those edits never
            ' flow back into the fields.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Backing store for the shared Empty record. It stays Nothing until Empty is first read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionSummaryBulk
    ''' <summary>
    ''' Returns one shared marker record whose fields hold the class's no-value values. The same
    ''' instance is returned on every call after the first, so a change made through its setters is
    ''' seen by every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty As TransactionSummaryBulk
        Get
            ' The record is built only on first access and kept for the life of the application
            ' domain.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New TransactionSummaryBulk
                With emptyInstance
                    
                    ' Each numeric field gets its type's MinValue, for example Long.MinValue
                    ' (-9223372036854775808) here. Plain dates get MxConstants.DATETIME_NULL,
                    ' strings get String.Empty, and nullables get Nothing. Comparing a loaded
                    ' field against the matching Empty field tests for the marker.
                    .TransactionSummaryID = long.MinValue
                    .EntityID = long.MinValue
                    .EntityTypeID = long.MinValue
                    .OwnerEntityID = long.MinValue
                    ' String.Empty here matches the dictionary constructor, not the reader
                    ' constructor, which passes a typed Nothing for strings.
                    .FiscalYear = String.Empty
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .PeriodNo = integer.MinValue
                    .SalesItemCount = double.MinValue
                    .Sales_Incl_GST_INCL = Decimal.MinValue
                    .Sales_Excl_GST_INCL = Decimal.MinValue
                    .GSTAmount = Decimal.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .Discount = Decimal.MinValue
                    .Compliment = Decimal.MinValue
                    .Free = Decimal.MinValue
                    .Waste = Decimal.MinValue
                    .Rounding = double.MinValue
                    .MonthName = String.Empty
                    .POSTransactionID = long.MinValue
                    .ClerkIDName = String.Empty
                    .RegisterNumber = integer.MinValue
                    .DateAdded = MxConstants.DATETIME_NULL
                    .PollPOSID = long.MinValue
                    .CustomerInformationID = long.MinValue
                    .RewardsSchemeID = long.MinValue
                    .ProcessComplete = integer.MinValue
                    ' Nullable dates are cleared with Nothing, so
                    ' Empty.ProcessCompleteDate.HasValue is False.
                    .ProcessCompleteDate = Nothing
                    .Sales_Incl_GST_EXCL = Decimal.MinValue
                    .Sales_Excl_GST_EXCL = Decimal.MinValue
                    .NoOfCovers = double.MinValue
                    .ProcessLoyalty = integer.MinValue
                    .ProcessLoyaltyDate = Nothing
                    .OtherInfo1 = String.Empty
                    .CurrentDayNumber = long.MinValue
                    .CurrentShiftNumber = long.MinValue
                    .OtherInfo2 = String.Empty
                    .OtherInfo3 = String.Empty
                    .InOutDel = integer.MinValue
                    .ServiceTime1 = Nothing
                    .ServiceTime2 = Nothing
                    .ServiceTime3 = Nothing
                    ' Zero is also Byte.MinValue, so this follows the same MinValue rule as the
                    ' other numeric fields.
                    .CountAsTransaction = 0
                    .TransactionCount = short.MinValue
                    .BusinessDay = Nothing
                    .RevenueCentreID = Nothing
                End With
                ' The shared field is assigned only after every property is set, so other code
                ' never sees a half-filled Empty through _empty.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns PropertyInfo objects for every data property, looked up by name, in the same order
    ''' as the Items keys. Each call builds a new collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim answer As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(TransactionSummaryBulk)
        
        ' GetProperty returns Nothing when no public property has that name. Renaming a property
        ' without updating its string here adds a Nothing entry instead of failing.
        ' GetType(TransactionSummaryBulk) is fixed, so the lookup is against this class even when
        ' a subclass is in use.
        answer.Add(t.GetProperty("TransactionSummaryID"))
        answer.Add(t.GetProperty("EntityID"))
        answer.Add(t.GetProperty("EntityTypeID"))
        answer.Add(t.GetProperty("OwnerEntityID"))
        answer.Add(t.GetProperty("FiscalYear"))
        answer.Add(t.GetProperty("StartDate"))
        answer.Add(t.GetProperty("EndDate"))
        answer.Add(t.GetProperty("PeriodNo"))
        answer.Add(t.GetProperty("SalesItemCount"))
        answer.Add(t.GetProperty("Sales_Incl_GST_INCL"))
        answer.Add(t.GetProperty("Sales_Excl_GST_INCL"))
        answer.Add(t.GetProperty("GSTAmount"))
        answer.Add(t.GetProperty("TransactionDate"))
        answer.Add(t.GetProperty("Discount"))
        answer.Add(t.GetProperty("Compliment"))
        answer.Add(t.GetProperty("Free"))
        answer.Add(t.GetProperty("Waste"))
        answer.Add(t.GetProperty("Rounding"))
        answer.Add(t.GetProperty("MonthName"))
        answer.Add(t.GetProperty("POSTransactionID"))
        answer.Add(t.GetProperty("ClerkIDName"))
        answer.Add(t.GetProperty("RegisterNumber"))
        answer.Add(t.GetProperty("DateAdded"))
        answer.Add(t.GetProperty("PollPOSID"))
        answer.Add(t.GetProperty("CustomerInformationID"))
        answer.Add(t.GetProperty("RewardsSchemeID"))
        answer.Add(t.GetProperty("ProcessComplete"))
        answer.Add(t.GetProperty("ProcessCompleteDate"))
        answer.Add(t.GetProperty("Sales_Incl_GST_EXCL"))
        answer.Add(t.GetProperty("Sales_Excl_GST_EXCL"))
        answer.Add(t.GetProperty("NoOfCovers"))
        answer.Add(t.GetProperty("ProcessLoyalty"))
        answer.Add(t.GetProperty("ProcessLoyaltyDate"))
        answer.Add(t.GetProperty("OtherInfo1"))
        answer.Add(t.GetProperty("CurrentDayNumber"))
        answer.Add(t.GetProperty("CurrentShiftNumber"))
        answer.Add(t.GetProperty("OtherInfo2"))
        answer.Add(t.GetProperty("OtherInfo3"))
        answer.Add(t.GetProperty("InOutDel"))
        answer.Add(t.GetProperty("ServiceTime1"))
        answer.Add(t.GetProperty("ServiceTime2"))
        answer.Add(t.GetProperty("ServiceTime3"))
        answer.Add(t.GetProperty("CountAsTransaction"))
        answer.Add(t.GetProperty("TransactionCount"))
        answer.Add(t.GetProperty("BusinessDay"))
        answer.Add(t.GetProperty("RevenueCentreID"))
        ' The collection holds one entry per property listed above.
        Return answer
    End Function
    
    ''' <summary>
    ''' Returns exactly the same list as PropertyInformation, built fresh on each call. The
    ''' reader-based description currently matches the full property set.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Delegating here means a change to the property list needs editing only once.
        Return PropertyInformation()
    End Function
#End Region ' Public Methods
    
End Class
