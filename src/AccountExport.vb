' Holds one account export row: sales totals with and without GST, the GST amount, adjustments
' (discount, compliment, free, waste, voucher, rounding), entity codes, and ten paired
' general-ledger account names and numbers. Four constructors fill the fields: one takes the
' values directly, one reads a data reader row, one reads a dictionary, and one copies another
' instance through its properties. Every property setter discards the cached _items dictionary, so
' the overridden Items property rebuilds its name-to-value map from the fields on the next read.
' Empty returns one shared instance whose fields hold MinValue sentinels and empty strings. The
' reader and dictionary constructors use the same numeric sentinels when a value is absent.
Option Strict On
Option Explicit On
Imports RENVATEC.Utilities
Imports System.Data


''' <summary>
''' Because the class is marked serializable, binary serialization writes every instance field,
''' including the cached _items dictionary once it has been built. XML serialization works through
''' the public read/write properties instead, and skips Items because of its XmlIgnore attribute.
''' </summary>
<Serializable()> _
Public Class AccountExport
    Inherits MxBusinessObject

    ''' <summary>
    ''' Leaves every field at its type default: zero for numbers, Nothing for strings and the
    ''' default Date for TransactionDate. These are not the sentinels used by Empty and the reader
    ''' and dictionary constructors. Empty builds on this constructor and then overwrites each
    ''' field, and a public parameterless constructor is what XmlSerializer needs to recreate the
    ''' object.
    ''' </summary>
    Public Sub New()
        ' The other constructors leave this call out, but Visual Basic inserts the same
        ' parameterless base call for them implicitly, so every construction path initialises
        ' MxBusinessObject the same way.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Takes every value by position and writes the backing fields directly, so no setter runs and
    ''' _items stays Nothing until Items is first read. Nothing is checked: Nothing strings,
    ''' negative amounts and MinValue sentinels are all stored as given. Many neighbouring
    ''' parameters share a type, so swapping two Decimal or String arguments still compiles and puts
    ''' each value in the other field. The order is: GST-inclusive sales pair, GST amount,
    ''' adjustments, rounding, GST-exclusive pair, InOutDel, voucher, the flag byte, the five codes,
    ''' ten names, then ten numbers.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, _
                    ByVal transactionDate As Date, _
                    ByVal sales_Incl_GST_INCL As Decimal, _
                    ByVal sales_Excl_GST_INCL As Decimal, _
                    ByVal gSTAmount As Decimal, _
                    ByVal discount As Decimal, _
                    ByVal compliment As Decimal, _
                    ByVal free As Decimal, _
                    ByVal waste As Decimal, _
                    ByVal rounding As Double, _
                    ByVal sales_Incl_GST_EXCL As Decimal, _
                    ByVal sales_Excl_GST_EXCL As Decimal, _
                    ByVal inOutDel As Integer, _
                    ByVal voucher As Decimal, _
                    ByVal accountTransaction As Byte, _
                    ByVal eCompanyNumber As String, _
                    ByVal eCountryCode As String, _
                    ByVal eBrandID As String, _
                    ByVal eCostCenter As String, _
                    ByVal eStateCode As String, _
                    ByVal glSalesDefaultAccountName As String, _
                    ByVal glCashClearingAccountName As String, _
                    ByVal glRoundingAccountName As String, _
                    ByVal glDiscountAccountName As String, _
                    ByVal glCardClearingAccountName As String, _
                    ByVal glSalesVoucherAccountName As String, _
                    ByVal glGSTAccountName As String, _
                    ByVal glSalesCateringAccountName As String, _
                    ByVal glUnredeemedVoucherAccountName As String, _
                    ByVal glDebtorClearingAccountName As String, _
                    ByVal glSalesDefaultAccountNumber As String, _
                    ByVal glCashClearingAccountNumber As String, _
                    ByVal glRoundingAccountNumber As String, _
                    ByVal glDiscountAccountNumber As String, _
                    ByVal glCardClearingAccountNumber As String, _
                    ByVal glSalesVoucherAccountNumber As String, _
                    ByVal glGSTAccountNumber As String, _
                    ByVal glSalesCateringAccountNumber As String, _
                    ByVal glUnRedeemedVoucherAccountNumber As String, _
                    ByVal glDebtorClearingAccountNumber As String)
        ' Assigning fields rather than properties is enough here, because a new object has no
        ' cached Items snapshot to invalidate.
        _entityID = entityID
        _transactionDate = transactionDate
        _sales_Incl_GST_INCL = sales_Incl_GST_INCL
        _sales_Excl_GST_INCL = sales_Excl_GST_INCL
        _gSTAmount = gSTAmount
        _discount = discount
        _compliment = compliment
        _free = free
        _waste = waste
        ' Rounding is the only amount typed Double rather than Decimal. A value such as 0.1 is
        ' therefore held as the nearest binary fraction, not exactly one tenth as the Decimal
        ' fields around it would hold it.
        _rounding = rounding
        _sales_Incl_GST_EXCL = sales_Incl_GST_EXCL
        _sales_Excl_GST_EXCL = sales_Excl_GST_EXCL
        _inOutDel = inOutDel
        _voucher = voucher
        ' The Byte type limits AccountTransaction to 0 through 255. A wider value must be
        ' converted by the caller before this constructor is reached.
        _accountTransaction = accountTransaction
        _eCompanyNumber = eCompanyNumber
        _eCountryCode = eCountryCode
        _eBrandID = eBrandID
        _eCostCenter = eCostCenter
        _eStateCode = eStateCode
        _glSalesDefaultAccountName = glSalesDefaultAccountName
        _glCashClearingAccountName = glCashClearingAccountName
        _glRoundingAccountName = glRoundingAccountName
        _glDiscountAccountName = glDiscountAccountName
        _glCardClearingAccountName = glCardClearingAccountName
        _glSalesVoucherAccountName = glSalesVoucherAccountName
        _glGSTAccountName = glGSTAccountName
        _glSalesCateringAccountName = glSalesCateringAccountName
        _glUnredeemedVoucherAccountName = glUnredeemedVoucherAccountName
        _glDebtorClearingAccountName = glDebtorClearingAccountName
        _glSalesDefaultAccountNumber = glSalesDefaultAccountNumber
        _glCashClearingAccountNumber = glCashClearingAccountNumber
        _glRoundingAccountNumber = glRoundingAccountNumber
        _glDiscountAccountNumber = glDiscountAccountNumber
        _glCardClearingAccountNumber = glCardClearingAccountNumber
        _glSalesVoucherAccountNumber = glSalesVoucherAccountNumber
        _glGSTAccountNumber = glGSTAccountNumber
        _glSalesCateringAccountNumber = glSalesCateringAccountNumber
        _glUnRedeemedVoucherAccountNumber = glUnRedeemedVoucherAccountNumber
        _glDebtorClearingAccountNumber = glDebtorClearingAccountNumber
    End Sub

    ''' <summary>
    ''' Reads the reader's current row, so the caller must already have moved the reader onto a row.
    ''' When closeAfterRead is True (the default), the reader is closed at the end, so only one
    ''' object can come from it. Pass False to build one object per row while looping over a
    ''' multi-row result.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each column is fetched by name, and the third argument is the fallback given for that
        ' column. For EntityID the fallback is Long.MinValue (-9223372036854775808), the same
        ' value Empty uses, so a loaded ID can be compared with Empty.EntityID.
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        ' The date fallback is MxConstants.DATETIME_NULL, which is also what Empty stores, rather
        ' than the Date default left by the parameterless constructor.
        _transactionDate = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        ' Every Decimal amount falls back to Decimal.MinValue. A sum over many rows must first
        ' exclude rows carrying that sentinel, or the total will be dominated by it.
        _sales_Incl_GST_INCL = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Sales_Incl_GST_INCL", Decimal.MinValue)
        _sales_Excl_GST_INCL = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Sales_Excl_GST_INCL", Decimal.MinValue)
        _gSTAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "GSTAmount", Decimal.MinValue)
        _discount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Discount", Decimal.MinValue)
        _compliment = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Compliment", Decimal.MinValue)
        _free = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Free", Decimal.MinValue)
        _waste = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Waste", Decimal.MinValue)
        ' Rounding is read as Double with Double.MinValue as its fallback, matching its Double
        ' field rather than the Decimal pattern of the other amounts.
        _rounding = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Rounding", Double.MinValue)
        _sales_Incl_GST_EXCL = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Sales_Incl_GST_EXCL", Decimal.MinValue)
        _sales_Excl_GST_EXCL = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Sales_Excl_GST_EXCL", Decimal.MinValue)
        ' InOutDel falls back to Integer.MinValue (-2147483648), again the value Empty uses.
        _inOutDel = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "InOutDel", Integer.MinValue)
        _voucher = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Voucher", Decimal.MinValue)
        ' CType(0, Byte) equals Byte.MinValue, so this follows the same sentinel pattern. However,
        ' a fallback here cannot be told apart from a row that really stores 0.
        _accountTransaction = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "AccountTransaction", CType(0, Byte))
        ' Strings from a reader fall back to Nothing, whereas the dictionary constructor and Empty
        ' use String.Empty. Code that calls methods such as Trim or Length on these values must
        ' allow for Nothing when the object came from a reader.
        _eCompanyNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCompanyNumber", Nothing)
        _eCountryCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCountryCode", Nothing)
        _eBrandID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eBrandID", Nothing)
        _eCostCenter = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eCostCenter", Nothing)
        _eStateCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "eStateCode", Nothing)
        _glSalesDefaultAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glSalesDefaultAccountName", Nothing)
        _glCashClearingAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glCashClearingAccountName", Nothing)
        _glRoundingAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glRoundingAccountName", Nothing)
        _glDiscountAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glDiscountAccountName", Nothing)
        _glCardClearingAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glCardClearingAccountName", Nothing)
        _glSalesVoucherAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glSalesVoucherAccountName", Nothing)
        _glGSTAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glGSTAccountName", Nothing)
        _glSalesCateringAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glSalesCateringAccountName", Nothing)
        _glUnredeemedVoucherAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glUnredeemedVoucherAccountName", Nothing)
        _glDebtorClearingAccountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glDebtorClearingAccountName", Nothing)
        _glSalesDefaultAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glSalesDefaultAccountNumber", Nothing)
        _glCashClearingAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glCashClearingAccountNumber", Nothing)
        _glRoundingAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glRoundingAccountNumber", Nothing)
        _glDiscountAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glDiscountAccountNumber", Nothing)
        _glCardClearingAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glCardClearingAccountNumber", Nothing)
        _glSalesVoucherAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glSalesVoucherAccountNumber", Nothing)
        _glGSTAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glGSTAccountNumber", Nothing)
        _glSalesCateringAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glSalesCateringAccountNumber", Nothing)
        _glUnRedeemedVoucherAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glUnRedeemedVoucherAccountNumber", Nothing)
        _glDebtorClearingAccountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "glDebtorClearingAccountNumber", Nothing)
        ' Closing happens only after every column has been read. Moving this block earlier would
        ' make the remaining lookups run against a closed reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The keys looked up here match, one for one and with the same spelling and case, the keys
    ''' that Items writes. So New AccountExport(other.Items) produces an object with the same field
    ''' values. A key absent from the dictionary gets the fallback given on its line.
    ''' </summary>
    Public Sub New(ByVal dictionary As Collections.IDictionary)

        ' The numeric fallbacks match those of the reader constructor: MinValue for Long, Decimal,
        ' Integer and Double, DATETIME_NULL for the date, and 0 for the byte.
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _sales_Incl_GST_INCL = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Incl_GST_INCL", Decimal.MinValue)
        _sales_Excl_GST_INCL = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Excl_GST_INCL", Decimal.MinValue)
        _gSTAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "GSTAmount", Decimal.MinValue)
        _discount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Discount", Decimal.MinValue)
        _compliment = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Compliment", Decimal.MinValue)
        _free = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Free", Decimal.MinValue)
        _waste = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Waste", Decimal.MinValue)
        _rounding = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Rounding", Double.MinValue)
        _sales_Incl_GST_EXCL = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Incl_GST_EXCL", Decimal.MinValue)
        _sales_Excl_GST_EXCL = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales_Excl_GST_EXCL", Decimal.MinValue)
        _inOutDel = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "InOutDel", Integer.MinValue)
        _voucher = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Voucher", Decimal.MinValue)
        _accountTransaction = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "AccountTransaction", CType(0, Byte))
        ' Unlike the reader constructor, string fallbacks here are String.Empty. A missing code
        ' from a dictionary therefore reads as "" rather than Nothing.
        _eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCompanyNumber", String.Empty)
        _eCountryCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCountryCode", String.Empty)
        _eBrandID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eBrandID", String.Empty)
        _eCostCenter = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eCostCenter", String.Empty)
        _eStateCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "eStateCode", String.Empty)
        _glSalesDefaultAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glSalesDefaultAccountName", String.Empty)
        _glCashClearingAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glCashClearingAccountName", String.Empty)
        _glRoundingAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glRoundingAccountName", String.Empty)
        _glDiscountAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glDiscountAccountName", String.Empty)
        _glCardClearingAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glCardClearingAccountName", String.Empty)
        _glSalesVoucherAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glSalesVoucherAccountName", String.Empty)
        _glGSTAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glGSTAccountName", String.Empty)
        _glSalesCateringAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glSalesCateringAccountName", String.Empty)
        _glUnredeemedVoucherAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glUnredeemedVoucherAccountName", String.Empty)
        _glDebtorClearingAccountName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glDebtorClearingAccountName", String.Empty)
        _glSalesDefaultAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glSalesDefaultAccountNumber", String.Empty)
        _glCashClearingAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glCashClearingAccountNumber", String.Empty)
        _glRoundingAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glRoundingAccountNumber", String.Empty)
        _glDiscountAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glDiscountAccountNumber", String.Empty)
        _glCardClearingAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glCardClearingAccountNumber", String.Empty)
        _glSalesVoucherAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glSalesVoucherAccountNumber", String.Empty)
        _glGSTAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glGSTAccountNumber", String.Empty)
        _glSalesCateringAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glSalesCateringAccountNumber", String.Empty)
        _glUnRedeemedVoucherAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glUnRedeemedVoucherAccountNumber", String.Empty)
        _glDebtorClearingAccountNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "glDebtorClearingAccountNumber", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the public properties, so each setter runs and clears _items, which is still
    ''' Nothing on the new object. A Nothing source throws NullReferenceException at the first read
    ''' of source.EntityID, before any field is set.
    ''' </summary>
    Public Sub New(ByVal source As AccountExport)
        ' Value types are copied, so later changes to the source's numbers or date do not reach
        ' this copy.
        EntityID = source.EntityID
        TransactionDate = source.TransactionDate
        Sales_Incl_GST_INCL = source.Sales_Incl_GST_INCL
        Sales_Excl_GST_INCL = source.Sales_Excl_GST_INCL
        GSTAmount = source.GSTAmount
        Discount = source.Discount
        Compliment = source.Compliment
        Free = source.Free
        Waste = source.Waste
        ' Both sides are Double, so Rounding is copied bit for bit with no Decimal conversion.
        Rounding = source.Rounding
        Sales_Incl_GST_EXCL = source.Sales_Incl_GST_EXCL
        Sales_Excl_GST_EXCL = source.Sales_Excl_GST_EXCL
        InOutDel = source.InOutDel
        Voucher = source.Voucher
        AccountTransaction = source.AccountTransaction
        ' String references are shared with the source. Since .NET strings are immutable, a later
        ' assignment to either object's property replaces only that object's reference.
        eCompanyNumber = source.eCompanyNumber
        eCountryCode = source.eCountryCode
        eBrandID = source.eBrandID
        eCostCenter = source.eCostCenter
        eStateCode = source.eStateCode
        glSalesDefaultAccountName = source.glSalesDefaultAccountName
        glCashClearingAccountName = source.glCashClearingAccountName
        glRoundingAccountName = source.glRoundingAccountName
        glDiscountAccountName = source.glDiscountAccountName
        glCardClearingAccountName = source.glCardClearingAccountName
        glSalesVoucherAccountName = source.glSalesVoucherAccountName
        glGSTAccountName = source.glGSTAccountName
        glSalesCateringAccountName = source.glSalesCateringAccountName
        glUnredeemedVoucherAccountName = source.glUnredeemedVoucherAccountName
        glDebtorClearingAccountName = source.glDebtorClearingAccountName
        glSalesDefaultAccountNumber = source.glSalesDefaultAccountNumber
        glCashClearingAccountNumber = source.glCashClearingAccountNumber
        glRoundingAccountNumber = source.glRoundingAccountNumber
        glDiscountAccountNumber = source.glDiscountAccountNumber
        glCardClearingAccountNumber = source.glCardClearingAccountNumber
        glSalesVoucherAccountNumber = source.glSalesVoucherAccountNumber
        glGSTAccountNumber = source.glGSTAccountNumber
        glSalesCateringAccountNumber = source.glSalesCateringAccountNumber
        glUnRedeemedVoucherAccountNumber = source.glUnRedeemedVoucherAccountNumber
        glDebtorClearingAccountNumber = source.glDebtorClearingAccountNumber
    End Sub

    ''' <summary>
    ''' Backing fields for the properties below. Items reads them directly when it builds its
    ''' snapshot, and constructors other than the copy constructor write them without going through
    ''' setters.
    ''' </summary>
    Private _entityID As Long
    Private _transactionDate As Date
    ''' <summary>
    ''' Money amounts are Decimal, which keeps base-ten values such as 0.10 exact through addition
    ''' and subtraction.
    ''' </summary>
    Private _sales_Incl_GST_INCL, _sales_Excl_GST_INCL, _gSTAmount, _discount, _compliment As Decimal
    Private _free, _waste As Decimal
    ''' <summary>
    ''' The single Double among the amounts. Mixing it with the Decimal fields in arithmetic needs
    ''' an explicit conversion because Option Strict is on.
    ''' </summary>
    Private _rounding As Double
    Private _sales_Incl_GST_EXCL, _sales_Excl_GST_EXCL As Decimal
    Private _inOutDel As Integer
    Private _voucher As Decimal
    ''' <summary>
    ''' A single byte, whose sentinel and default are both 0.
    ''' </summary>
    Private _accountTransaction As Byte
    ''' <summary>
    ''' The five e-prefixed codes are free-form strings with no length or format check anywhere in
    ''' this class.
    ''' </summary>
    Private _eCompanyNumber As String
    Private _eCountryCode As String
    Private _eBrandID As String
    Private _eCostCenter As String
    Private _eStateCode As String
    ''' <summary>
    ''' Ten account names. Each is paired by its name stem with one of the ten account numbers
    ''' declared from _glSalesDefaultAccountNumber down.
    ''' </summary>
    Private _glSalesDefaultAccountName As String
    Private _glCashClearingAccountName As String
    Private _glRoundingAccountName As String
    Private _glDiscountAccountName As String
    Private _glCardClearingAccountName As String
    Private _glSalesVoucherAccountName As String
    Private _glGSTAccountName As String
    Private _glSalesCateringAccountName As String
    Private _glUnredeemedVoucherAccountName As String
    Private _glDebtorClearingAccountName As String
    Private _glSalesDefaultAccountNumber As String
    Private _glCashClearingAccountNumber As String
    Private _glRoundingAccountNumber As String
    Private _glDiscountAccountNumber As String
    Private _glCardClearingAccountNumber As String
    Private _glSalesVoucherAccountNumber As String
    Private _glGSTAccountNumber As String
    Private _glSalesCateringAccountNumber As String
    Private _glUnRedeemedVoucherAccountNumber As String
    Private _glDebtorClearingAccountNumber As String

    ''' <summary>
    ''' Every property follows this shape: the getter returns the field, and the setter stores the
    ''' value and then drops the Items cache.
    ''' </summary>
    Public Property EntityID() As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal Value As Long)
            Me._entityID = Value
            ' Clearing _items makes the next Items read rebuild from current fields. For example,
            ' if Items("EntityID") gave 5 and EntityID is then set to 7, the next Items call
            ' returns a new dictionary holding 7. A dictionary obtained before the change keeps 5.
            Me._items = Nothing
        End Set
    End Property

    Public Property TransactionDate() As Date
        Get
            Return Me._transactionDate
        End Get
        Set(ByVal Value As Date)
            Me._transactionDate = Value
            ' The cache is dropped even when the new date equals the old one, so assigning an
            ' unchanged value still forces a rebuild.
            Me._items = Nothing
        End Set
    End Property

    Public Property Sales_Incl_GST_INCL() As Decimal
        Get
            Return Me._sales_Incl_GST_INCL
        End Get
        Set(ByVal Value As Decimal)
            Me._sales_Incl_GST_INCL = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property Sales_Excl_GST_INCL() As Decimal
        Get
            Return Me._sales_Excl_GST_INCL
        End Get
        Set(ByVal Value As Decimal)
            Me._sales_Excl_GST_INCL = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property GSTAmount() As Decimal
        Get
            Return Me._gSTAmount
        End Get
        Set(ByVal Value As Decimal)
            Me._gSTAmount = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property Discount() As Decimal
        Get
            Return Me._discount
        End Get
        Set(ByVal Value As Decimal)
            Me._discount = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property Compliment() As Decimal
        Get
            Return Me._compliment
        End Get
        Set(ByVal Value As Decimal)
            Me._compliment = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property Free() As Decimal
        Get
            Return Me._free
        End Get
        Set(ByVal Value As Decimal)
            Me._free = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property Waste() As Decimal
        Get
            Return Me._waste
        End Get
        Set(ByVal Value As Decimal)
            Me._waste = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property Rounding() As Double
        Get
            Return Me._rounding
        End Get
        Set(ByVal Value As Double)
            Me._rounding = Value
            ' Items stores this value as a boxed Double, so a consumer reading Items("Rounding")
            ' must cast to Double, not Decimal.
            Me._items = Nothing
        End Set
    End Property

    Public Property Sales_Incl_GST_EXCL() As Decimal
        Get
            Return Me._sales_Incl_GST_EXCL
        End Get
        Set(ByVal Value As Decimal)
            Me._sales_Incl_GST_EXCL = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property Sales_Excl_GST_EXCL() As Decimal
        Get
            Return Me._sales_Excl_GST_EXCL
        End Get
        Set(ByVal Value As Decimal)
            Me._sales_Excl_GST_EXCL = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property InOutDel() As Integer
        Get
            Return Me._inOutDel
        End Get
        Set(ByVal Value As Integer)
            Me._inOutDel = Value
            ' No range is enforced. Integer.MinValue is the sentinel used elsewhere in the class,
            ' so callers should not store it as a real value.
            Me._items = Nothing
        End Set
    End Property

    Public Property Voucher() As Decimal
        Get
            Return Me._voucher
        End Get
        Set(ByVal Value As Decimal)
            Me._voucher = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property AccountTransaction() As Byte
        Get
            Return Me._accountTransaction
        End Get
        Set(ByVal Value As Byte)
            Me._accountTransaction = Value
            ' Any Byte is accepted. Setting 0 makes the value equal to the Empty sentinel.
            Me._items = Nothing
        End Set
    End Property

    Public Property eCompanyNumber() As String
        Get
            Return Me._eCompanyNumber
        End Get
        Set(ByVal Value As String)
            Me._eCompanyNumber = Value
            ' Nothing is accepted and stored unchanged, and Items will then hold Nothing under the
            ' "eCompanyNumber" key.
            Me._items = Nothing
        End Set
    End Property

    Public Property eCountryCode() As String
        Get
            Return Me._eCountryCode
        End Get
        Set(ByVal Value As String)
            Me._eCountryCode = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property eBrandID() As String
        Get
            Return Me._eBrandID
        End Get
        Set(ByVal Value As String)
            Me._eBrandID = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property eCostCenter() As String
        Get
            Return Me._eCostCenter
        End Get
        Set(ByVal Value As String)
            Me._eCostCenter = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property eStateCode() As String
        Get
            Return Me._eStateCode
        End Get
        Set(ByVal Value As String)
            Me._eStateCode = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glSalesDefaultAccountName() As String
        Get
            Return Me._glSalesDefaultAccountName
        End Get
        Set(ByVal Value As String)
            Me._glSalesDefaultAccountName = Value
            ' Name and number are separate properties with no link between them. Changing
            ' glSalesDefaultAccountName leaves glSalesDefaultAccountNumber unchanged.
            Me._items = Nothing
        End Set
    End Property

    Public Property glCashClearingAccountName() As String
        Get
            Return Me._glCashClearingAccountName
        End Get
        Set(ByVal Value As String)
            Me._glCashClearingAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glRoundingAccountName() As String
        Get
            Return Me._glRoundingAccountName
        End Get
        Set(ByVal Value As String)
            Me._glRoundingAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glDiscountAccountName() As String
        Get
            Return Me._glDiscountAccountName
        End Get
        Set(ByVal Value As String)
            Me._glDiscountAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glCardClearingAccountName() As String
        Get
            Return Me._glCardClearingAccountName
        End Get
        Set(ByVal Value As String)
            Me._glCardClearingAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glSalesVoucherAccountName() As String
        Get
            Return Me._glSalesVoucherAccountName
        End Get
        Set(ByVal Value As String)
            Me._glSalesVoucherAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glGSTAccountName() As String
        Get
            Return Me._glGSTAccountName
        End Get
        Set(ByVal Value As String)
            Me._glGSTAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glSalesCateringAccountName() As String
        Get
            Return Me._glSalesCateringAccountName
        End Get
        Set(ByVal Value As String)
            Me._glSalesCateringAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glUnredeemedVoucherAccountName() As String
        Get
            Return Me._glUnredeemedVoucherAccountName
        End Get
        Set(ByVal Value As String)
            Me._glUnredeemedVoucherAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glDebtorClearingAccountName() As String
        Get
            Return Me._glDebtorClearingAccountName
        End Get
        Set(ByVal Value As String)
            Me._glDebtorClearingAccountName = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glSalesDefaultAccountNumber() As String
        Get
            Return Me._glSalesDefaultAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glSalesDefaultAccountNumber = Value
            ' Account numbers are held as strings, so leading zeros and non-digit characters are
            ' kept as given.
            Me._items = Nothing
        End Set
    End Property

    Public Property glCashClearingAccountNumber() As String
        Get
            Return Me._glCashClearingAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glCashClearingAccountNumber = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glRoundingAccountNumber() As String
        Get
            Return Me._glRoundingAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glRoundingAccountNumber = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glDiscountAccountNumber() As String
        Get
            Return Me._glDiscountAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glDiscountAccountNumber = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glCardClearingAccountNumber() As String
        Get
            Return Me._glCardClearingAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glCardClearingAccountNumber = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glSalesVoucherAccountNumber() As String
        Get
            Return Me._glSalesVoucherAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glSalesVoucherAccountNumber = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glGSTAccountNumber() As String
        Get
            Return Me._glGSTAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glGSTAccountNumber = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glSalesCateringAccountNumber() As String
        Get
            Return Me._glSalesCateringAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glSalesCateringAccountNumber = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glUnRedeemedVoucherAccountNumber() As String
        Get
            Return Me._glUnRedeemedVoucherAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glUnRedeemedVoucherAccountNumber = Value
            Me._items = Nothing
        End Set
    End Property

    Public Property glDebtorClearingAccountNumber() As String
        Get
            Return Me._glDebtorClearingAccountNumber
        End Get
        Set(ByVal Value As String)
            Me._glDebtorClearingAccountNumber = Value
            ' Like every other setter, this invalidates the whole Items snapshot, not just its own
            ' key.
            Me._items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Shared across all callers in the application domain and created on the first read of Empty.
    ''' </summary>
    Private Shared _empty As AccountExport
    ''' <summary>
    ''' Nothing means no snapshot exists. Items fills it, and every property setter resets it to
    ''' Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from trying to write this dictionary, which it cannot
    ''' serialize. The property overrides the base MxBusinessObject member of the same name.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary only when the cache is empty, so repeated reads between
            ' changes return the same object without rebuilding.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                ' Each Add copies the field's current value into the dictionary, boxing value
                ' types, so later field changes never alter an already built dictionary.
                ' Dictionary.Add throws ArgumentException on a repeated key, so every new field
                ' added here needs a distinct key.
                _items.Add("EntityID", _entityID)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("Sales_Incl_GST_INCL", _sales_Incl_GST_INCL)
                _items.Add("Sales_Excl_GST_INCL", _sales_Excl_GST_INCL)
                _items.Add("GSTAmount", _gSTAmount)
                _items.Add("Discount", _discount)
                _items.Add("Compliment", _compliment)
                _items.Add("Free", _free)
                _items.Add("Waste", _waste)
                ' Rounding is boxed as Double, while every other amount is boxed as Decimal.
                _items.Add("Rounding", _rounding)
                _items.Add("Sales_Incl_GST_EXCL", _sales_Incl_GST_EXCL)
                _items.Add("Sales_Excl_GST_EXCL", _sales_Excl_GST_EXCL)
                _items.Add("InOutDel", _inOutDel)
                _items.Add("Voucher", _voucher)
                _items.Add("AccountTransaction", _accountTransaction)
                ' String entries are whatever the field holds, so a reader-built object with a
                ' missing column puts Nothing here.
                _items.Add("eCompanyNumber", _eCompanyNumber)
                _items.Add("eCountryCode", _eCountryCode)
                _items.Add("eBrandID", _eBrandID)
                _items.Add("eCostCenter", _eCostCenter)
                _items.Add("eStateCode", _eStateCode)
                _items.Add("glSalesDefaultAccountName", _glSalesDefaultAccountName)
                _items.Add("glCashClearingAccountName", _glCashClearingAccountName)
                _items.Add("glRoundingAccountName", _glRoundingAccountName)
                _items.Add("glDiscountAccountName", _glDiscountAccountName)
                _items.Add("glCardClearingAccountName", _glCardClearingAccountName)
                _items.Add("glSalesVoucherAccountName", _glSalesVoucherAccountName)
                _items.Add("glGSTAccountName", _glGSTAccountName)
                _items.Add("glSalesCateringAccountName", _glSalesCateringAccountName)
                _items.Add("glUnredeemedVoucherAccountName", _glUnredeemedVoucherAccountName)
                _items.Add("glDebtorClearingAccountName", _glDebtorClearingAccountName)
                _items.Add("glSalesDefaultAccountNumber", _glSalesDefaultAccountNumber)
                _items.Add("glCashClearingAccountNumber", _glCashClearingAccountNumber)
                _items.Add("glRoundingAccountNumber", _glRoundingAccountNumber)
                _items.Add("glDiscountAccountNumber", _glDiscountAccountNumber)
                _items.Add("glCardClearingAccountNumber", _glCardClearingAccountNumber)
                _items.Add("glSalesVoucherAccountNumber", _glSalesVoucherAccountNumber)
                _items.Add("glGSTAccountNumber", _glGSTAccountNumber)
                _items.Add("glSalesCateringAccountNumber", _glSalesCateringAccountNumber)
                _items.Add("glUnRedeemedVoucherAccountNumber", _glUnRedeemedVoucherAccountNumber)
                _items.Add("glDebtorClearingAccountNumber", _glDebtorClearingAccountNumber)
            End If
            ' Returns the live cached instance. A caller that adds or changes entries in it alters
            ' what later Items reads return until a setter clears the cache, but never changes the
            ' fields themselves.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Returns the same shared instance on every call. Assigning a property on the returned object
    ''' changes it for every other user of Empty, so callers should copy it with the copy
    ''' constructor before editing.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AccountExport
        Get
            ' The instance is built on the first call and then reused. The sentinels chosen below
            ' match the numeric fallbacks of the reader and dictionary constructors.
            If _empty Is Nothing Then
                '--- Populate the object with data.
                Dim emptyInstance As New AccountExport
                ' Assignments go through the property setters, so each one clears _items. On a new
                ' instance that cache is already Nothing, so the clearing has no effect.
                With emptyInstance
                    .EntityID = Long.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    ' Decimal.MinValue is -79228162514264337593543950335, far below any real
                    ' amount, which lets a comparison with Empty.Sales_Incl_GST_INCL detect a
                    ' missing value.
                    .Sales_Incl_GST_INCL = Decimal.MinValue
                    .Sales_Excl_GST_INCL = Decimal.MinValue
                    .GSTAmount = Decimal.MinValue
                    .Discount = Decimal.MinValue
                    .Compliment = Decimal.MinValue
                    .Free = Decimal.MinValue
                    .Waste = Decimal.MinValue
                    .Rounding = Double.MinValue
                    .Sales_Incl_GST_EXCL = Decimal.MinValue
                    .Sales_Excl_GST_EXCL = Decimal.MinValue
                    .InOutDel = Integer.MinValue
                    .Voucher = Decimal.MinValue
                    ' The byte sentinel is 0, the same as the type default, so
                    ' Empty.AccountTransaction cannot mark a field as missing the way the other
                    ' sentinels do.
                    .AccountTransaction = CType(0, Byte)
                    ' Strings use String.Empty here, so Empty compares equal to dictionary-built
                    ' defaults but not to the Nothing left by the reader constructor.
                    .eCompanyNumber = String.Empty
                    .eCountryCode = String.Empty
                    .eBrandID = String.Empty
                    .eCostCenter = String.Empty
                    .eStateCode = String.Empty
                    .glSalesDefaultAccountName = String.Empty
                    .glCashClearingAccountName = String.Empty
                    .glRoundingAccountName = String.Empty
                    .glDiscountAccountName = String.Empty
                    .glCardClearingAccountName = String.Empty
                    .glSalesVoucherAccountName = String.Empty
                    .glGSTAccountName = String.Empty
                    .glSalesCateringAccountName = String.Empty
                    .glUnredeemedVoucherAccountName = String.Empty
                    .glDebtorClearingAccountName = String.Empty
                    .glSalesDefaultAccountNumber = String.Empty
                    .glCashClearingAccountNumber = String.Empty
                    .glRoundingAccountNumber = String.Empty
                    .glDiscountAccountNumber = String.Empty
                    .glCardClearingAccountNumber = String.Empty
                    .glSalesVoucherAccountNumber = String.Empty
                    .glGSTAccountNumber = String.Empty
                    .glSalesCateringAccountNumber = String.Empty
                    .glUnRedeemedVoucherAccountNumber = String.Empty
                    .glDebtorClearingAccountNumber = String.Empty
                End With
                ' The shared field is set only after every property has been filled, so a later
                ' call never receives a partly populated instance.
                _empty = emptyInstance
            End If
            ' Every call after the first skips construction and hands back this same reference.
            Return _empty
        End Get
    End Property

End Class
