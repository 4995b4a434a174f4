Imports System.Data.SqlClient
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Partial Public Class RewardsScheme
    Inherits EntityBase

#Region " Members "

#End Region

#Region " Construction "

    ''' <summary>
    ''' Leaves every field at its CLR default: 0, Nothing, False and DateTime.MinValue. These
    ''' are not the MinValue and String.Empty fallbacks that the other constructors and Empty
    ''' use. For example, RewardsSchemeID is 0 here but Long.MinValue on Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the properties. No PropertyChanged is
    ''' raised, and _items stays Nothing until Items is first read. Arguments are stored as
    ''' given, Nothing strings included.
    ''' </summary>
    Public Sub New( _
      ByVal rewardsSchemeID As Long, _
      ByVal rewardType As String, _
      ByVal schemeActive As Byte, _
      ByVal schemeName As String, _
      ByVal maxLimit As Double, _
      ByVal validityCode As String, _
      ByVal startDate As DateTime, _
      ByVal endDate As DateTime, _
      ByVal dayOfWeek As String, _
      ByVal note As String, _
      ByVal defaultAdd As Integer, _
      ByVal rewardScheme As String, _
      ByVal conversionRate As Double, _
      ByVal redeemConversionRate As Double, _
      ByVal fixedValue As Double, _
      ByVal timeOfDayStart As String, _
      ByVal timeOfDayEnd As String, _
      ByVal products As String, _
      ByVal quantity1 As Double, _
      ByVal value1 As Double, _
      ByVal nOfOneOfn As Double, _
      ByVal onlyShowIfValid As Byte, _
      ByVal schemeSubType As String, _
      ByVal schemeMessage As String, _
      ByVal defaultScheme As Byte, _
      ByVal currencyID As Long, _
      ByVal voucherLogoNumber As Integer, _
      ByVal memberPeriod As Short, _
      ByVal memberSpendCount As Integer, _
      ByVal memberVisitCount As Integer, _
      ByVal memberSecondarySpendCount As Integer, _
      ByVal memberSecondaryVisitCount As Integer, _
      ByVal memberSecondarySampleSize As Integer, _
      ByVal anniversaryType As String, _
      ByVal anniversaryOffset As Integer, _
      ByVal anniversaryLength As Integer, _
      ByVal entityOnly As Boolean, _
      ByVal voucherExpiry As Integer, _
      ByVal voucherLimit As Integer, _
      ByVal voucherLimitPeriod As Short, _
      ByVal voucherAction As String, _
      ByVal pointsLimit As Double, _
      ByVal voucherFormat As String, _
      ByVal upsellVisits As Integer, _
      ByVal upsellDays As Integer, _
      ByVal allCustomers As Boolean)
        ' The fields are assigned in the parameter order, which is also the order used by the
        ' reader and dictionary constructors, Items, Empty and PropertyInformation. Callers pass
        ' all 46 values by position, so two neighbouring parameters of the same type can be
        ' swapped without a compile error. Named arguments avoid that.
        Me._rewardsSchemeID = rewardsSchemeID
        Me._rewardType = rewardType
        Me._schemeActive = schemeActive
        Me._schemeName = schemeName
        Me._maxLimit = maxLimit
        Me._validityCode = validityCode
        ' startDate and endDate are stored without being compared. Nothing here requires the start
        ' to fall before the end, and either one may hold any DateTime.
        Me._startDate = startDate
        Me._endDate = endDate
        Me._dayOfWeek = dayOfWeek
        Me._note = note
        Me._defaultAdd = defaultAdd
        Me._rewardScheme = rewardScheme
        ' conversionRate and redeemConversionRate are adjacent Double parameters. A call that
        ' passes 1.5 and 0.5 intending the reverse order still compiles, and it stores 1.5 as the
        ' conversion rate.
        Me._conversionRate = conversionRate
        Me._redeemConversionRate = redeemConversionRate
        Me._fixedValue = fixedValue
        ' timeOfDayStart and timeOfDayEnd are plain strings. No time format is parsed or checked
        ' on the way in.
        Me._timeOfDayStart = timeOfDayStart
        Me._timeOfDayEnd = timeOfDayEnd
        Me._products = products
        ' quantity1, value1 and nOfOneOfn are three Doubles in a row, another run where a
        ' positional mistake passes the compiler unnoticed.
        Me._quantity1 = quantity1
        Me._value1 = value1
        Me._nOfOneOfn = nOfOneOfn
        Me._onlyShowIfValid = onlyShowIfValid
        Me._schemeSubType = schemeSubType
        Me._schemeMessage = schemeMessage
        ' schemeActive, onlyShowIfValid and defaultScheme are Byte, not Boolean. Any value from 0
        ' to 255 is stored as given.
        Me._defaultScheme = defaultScheme
        Me._currencyID = currencyID
        Me._voucherLogoNumber = voucherLogoNumber
        ' memberPeriod and voucherLimitPeriod are Short, so their range is -32768 to 32767.
        Me._memberPeriod = memberPeriod
        Me._memberSpendCount = memberSpendCount
        Me._memberVisitCount = memberVisitCount
        Me._memberSecondarySpendCount = memberSecondarySpendCount
        Me._memberSecondaryVisitCount = memberSecondaryVisitCount
        Me._memberSecondarySampleSize = memberSecondarySampleSize
        Me._anniversaryType = anniversaryType
        Me._anniversaryOffset = anniversaryOffset
        Me._anniversaryLength = anniversaryLength
        ' entityOnly and allCustomers are the only Boolean parameters. Their value False is also
        ' the CLR default that the parameterless constructor leaves in place.
        Me._entityOnly = entityOnly
        Me._voucherExpiry = voucherExpiry
        Me._voucherLimit = voucherLimit
        Me._voucherLimitPeriod = voucherLimitPeriod
        Me._voucherAction = voucherAction
        Me._pointsLimit = pointsLimit
        Me._voucherFormat = voucherFormat
        Me._upsellVisits = upsellVisits
        Me._upsellDays = upsellDays
        ' Nothing follows the last field. Unlike the reader overload, this constructor closes
        ' nothing and runs no checks.
        Me._allCustomers = allCustomers
    End Sub

    ''' <summary>
    ''' Passes True, so the reader is closed after this one row. To build several schemes from
    ''' one reader, use the two-argument overload with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' All column handling and fallbacks come from the two-argument constructor. This overload
        ' only fixes the closing choice.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the row the reader is on now. This constructor never calls Read, so the caller
    ''' must advance the reader first. Column names match property names exactly, which is why
    ''' ReaderPropertyInformation can reuse PropertyInformation. The third arguments equal
    ''' Empty's values, except that strings get Nothing here rather than String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each column is requested by name, so the query's column order does not matter, and any
        ' extra columns it returns are not read. The ID fallback is Long.MinValue,
        ' -9223372036854775808, which is the same value Empty sets.
        Me._rewardsSchemeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "RewardsSchemeID", Long.MinValue)
        ' Strings read from the row fall back to Nothing. VB's = operator treats Nothing and "" as
        ' equal, but String.Equals and Object.Equals do not, so whether a reader-built and a
        ' dictionary-built scheme match on these strings depends on how the caller compares them.
        Me._rewardType = DataHelper.TryGetValueFromReader(Of String)(reader, "RewardType", Nothing)
        ' Byte.MinValue is 0, so the Byte fallback of 0 is also Byte.MinValue. A stored 0 cannot
        ' be told apart from a fallback 0.
        Me._schemeActive = DataHelper.TryGetValueFromReader(Of Byte)(reader, "SchemeActive", 0)
        Me._schemeName = DataHelper.TryGetValueFromReader(Of String)(reader, "SchemeName", Nothing)
        Me._maxLimit = DataHelper.TryGetValueFromReader(Of Double)(reader, "MaxLimit", Double.MinValue)
        Me._validityCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ValidityCode", Nothing)
        ' Both dates fall back to MxConstants.DATETIME_NULL, the same constant the dictionary
        ' constructor and Empty use. Unlike the strings, date fallbacks agree across all three
        ' ways of building a scheme.
        Me._startDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "EndDate", MxConstants.DATETIME_NULL)
        Me._dayOfWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "DayOfWeek", Nothing)
        Me._note = DataHelper.TryGetValueFromReader(Of String)(reader, "Note", Nothing)
        ' Integer.MinValue is -2147483648. A test such as DefaultAdd > 0 treats it as not
        ' positive. Subtracting from it raises OverflowException under VB's default integer
        ' checks.
        Me._defaultAdd = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DefaultAdd", Integer.MinValue)
        Me._rewardScheme = DataHelper.TryGetValueFromReader(Of String)(reader, "RewardScheme", Nothing)
        ' Double.MinValue is the most negative finite Double, about -1.8E+308, not the smallest
        ' positive one. ConversionRate > 0 is False for it, and multiplying it by 2 gives negative
        ' infinity rather than an exception.
        Me._conversionRate = DataHelper.TryGetValueFromReader(Of Double)(reader, "ConversionRate", Double.MinValue)
        Me._redeemConversionRate = DataHelper.TryGetValueFromReader(Of Double)(reader, "RedeemConversionRate", Double.MinValue)
        Me._fixedValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "FixedValue", Double.MinValue)
        Me._timeOfDayStart = DataHelper.TryGetValueFromReader(Of String)(reader, "TimeOfDayStart", Nothing)
        Me._timeOfDayEnd = DataHelper.TryGetValueFromReader(Of String)(reader, "TimeOfDayEnd", Nothing)
        Me._products = DataHelper.TryGetValueFromReader(Of String)(reader, "Products", Nothing)
        Me._quantity1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "Quantity1", Double.MinValue)
        Me._value1 = DataHelper.TryGetValueFromReader(Of Double)(reader, "Value1", Double.MinValue)
        ' "nOfOneOfn" starts in lower case and is requested with that exact spelling. The same
        ' spelling is the dictionary key, the Items key and the property name.
        Me._nOfOneOfn = DataHelper.TryGetValueFromReader(Of Double)(reader, "nOfOneOfn", Double.MinValue)
        Me._onlyShowIfValid = DataHelper.TryGetValueFromReader(Of Byte)(reader, "OnlyShowIfValid", 0)
        Me._schemeSubType = DataHelper.TryGetValueFromReader(Of String)(reader, "SchemeSubType", Nothing)
        Me._schemeMessage = DataHelper.TryGetValueFromReader(Of String)(reader, "SchemeMessage", Nothing)
        Me._defaultScheme = DataHelper.TryGetValueFromReader(Of Byte)(reader, "DefaultScheme", 0)
        ' CurrencyID shares the Long.MinValue fallback with RewardsSchemeID.
        Me._currencyID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CurrencyID", Long.MinValue)
        Me._voucherLogoNumber = DataHelper.TryGetValueFromReader(Of Integer)(reader, "VoucherLogoNumber", Integer.MinValue)
        ' Short.MinValue, -32768, is the fallback for MemberPeriod here and for VoucherLimitPeriod
        ' further down.
        Me._memberPeriod = DataHelper.TryGetValueFromReader(Of Short)(reader, "MemberPeriod", Short.MinValue)
        Me._memberSpendCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "MemberSpendCount", Integer.MinValue)
        Me._memberVisitCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "MemberVisitCount", Integer.MinValue)
        Me._memberSecondarySpendCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "MemberSecondarySpendCount", Integer.MinValue)
        Me._memberSecondaryVisitCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "MemberSecondaryVisitCount", Integer.MinValue)
        Me._memberSecondarySampleSize = DataHelper.TryGetValueFromReader(Of Integer)(reader, "MemberSecondarySampleSize", Integer.MinValue)
        Me._anniversaryType = DataHelper.TryGetValueFromReader(Of String)(reader, "AnniversaryType", Nothing)
        Me._anniversaryOffset = DataHelper.TryGetValueFromReader(Of Integer)(reader, "AnniversaryOffset", Integer.MinValue)
        Me._anniversaryLength = DataHelper.TryGetValueFromReader(Of Integer)(reader, "AnniversaryLength", Integer.MinValue)
        ' For EntityOnly and AllCustomers the fallback False is also the CLR default, so a False
        ' read from the row looks the same as a fallback.
        Me._entityOnly = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EntityOnly", False)
        Me._voucherExpiry = DataHelper.TryGetValueFromReader(Of Integer)(reader, "VoucherExpiry", Integer.MinValue)
        Me._voucherLimit = DataHelper.TryGetValueFromReader(Of Integer)(reader, "VoucherLimit", Integer.MinValue)
        Me._voucherLimitPeriod = DataHelper.TryGetValueFromReader(Of Short)(reader, "VoucherLimitPeriod", Short.MinValue)
        Me._voucherAction = DataHelper.TryGetValueFromReader(Of String)(reader, "VoucherAction", Nothing)
        Me._pointsLimit = DataHelper.TryGetValueFromReader(Of Double)(reader, "PointsLimit", Double.MinValue)
        Me._voucherFormat = DataHelper.TryGetValueFromReader(Of String)(reader, "VoucherFormat", Nothing)
        Me._upsellVisits = DataHelper.TryGetValueFromReader(Of Integer)(reader, "UpsellVisits", Integer.MinValue)
        Me._upsellDays = DataHelper.TryGetValueFromReader(Of Integer)(reader, "UpsellDays", Integer.MinValue)
        ' AllCustomers is the last column read. A new column's read must go above the close so
        ' that it runs before the reader may be closed.
        Me._allCustomers = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AllCustomers", False)
        ' Reached only after every column above has been read. An exception from any of those
        ' reads skips this line, and closing the reader is then left to the caller.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Uses the same key names and numeric fallbacks as the reader constructor. The string
    ''' fallback here is String.Empty, not Nothing. A scheme built from a dictionary and one
    ''' built from a reader can therefore differ on those strings, and the string setters count
    ''' "" against Nothing as a change.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys are the same 46 property names that Items produces. Items returns a
        ' Dictionary(Of String, Object), which implements the non-generic IDictionary, so one
        ' scheme's Items can be passed here to build another scheme.
        Me._rewardsSchemeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsSchemeID", Long.MinValue)
        Me._rewardType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RewardType", String.Empty)
        Me._schemeActive = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "SchemeActive", 0)
        Me._schemeName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SchemeName", String.Empty)
        Me._maxLimit = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MaxLimit", Double.MinValue)
        Me._validityCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ValidityCode", String.Empty)
        ' Dates use MxConstants.DATETIME_NULL, as in the reader constructor, so only the string
        ' fallbacks differ between the two sources.
        Me._startDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        Me._endDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        Me._dayOfWeek = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DayOfWeek", String.Empty)
        Me._note = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Note", String.Empty)
        Me._defaultAdd = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DefaultAdd", Integer.MinValue)
        Me._rewardScheme = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RewardScheme", String.Empty)
        Me._conversionRate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ConversionRate", Double.MinValue)
        Me._redeemConversionRate = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "RedeemConversionRate", Double.MinValue)
        Me._fixedValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FixedValue", Double.MinValue)
        Me._timeOfDayStart = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TimeOfDayStart", String.Empty)
        Me._timeOfDayEnd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TimeOfDayEnd", String.Empty)
        Me._products = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Products", String.Empty)
        Me._quantity1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity1", Double.MinValue)
        Me._value1 = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Value1", Double.MinValue)
        Me._nOfOneOfn = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "nOfOneOfn", Double.MinValue)
        Me._onlyShowIfValid = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "OnlyShowIfValid", 0)
        Me._schemeSubType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SchemeSubType", String.Empty)
        Me._schemeMessage = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SchemeMessage", String.Empty)
        Me._defaultScheme = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "DefaultScheme", 0)
        Me._currencyID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CurrencyID", Long.MinValue)
        Me._voucherLogoNumber = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "VoucherLogoNumber", Integer.MinValue)
        Me._memberPeriod = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "MemberPeriod", Short.MinValue)
        Me._memberSpendCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "MemberSpendCount", Integer.MinValue)
        Me._memberVisitCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "MemberVisitCount", Integer.MinValue)
        Me._memberSecondarySpendCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "MemberSecondarySpendCount", Integer.MinValue)
        Me._memberSecondaryVisitCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "MemberSecondaryVisitCount", Integer.MinValue)
        Me._memberSecondarySampleSize = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "MemberSecondarySampleSize", Integer.MinValue)
        Me._anniversaryType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AnniversaryType", String.Empty)
        Me._anniversaryOffset = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "AnniversaryOffset", Integer.MinValue)
        Me._anniversaryLength = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "AnniversaryLength", Integer.MinValue)
        Me._entityOnly = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EntityOnly", False)
        Me._voucherExpiry = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "VoucherExpiry", Integer.MinValue)
        Me._voucherLimit = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "VoucherLimit", Integer.MinValue)
        Me._voucherLimitPeriod = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "VoucherLimitPeriod", Short.MinValue)
        Me._voucherAction = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VoucherAction", String.Empty)
        Me._pointsLimit = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PointsLimit", Double.MinValue)
        Me._voucherFormat = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VoucherFormat", String.Empty)
        Me._upsellVisits = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "UpsellVisits", Integer.MinValue)
        Me._upsellDays = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "UpsellDays", Integer.MinValue)
        ' Nothing is closed or released, and the dictionary reference is not stored. After this
        ' returns, the caller still owns the dictionary and may change it without affecting this
        ' scheme.
        Me._allCustomers = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllCustomers", False)
    End Sub

#End Region

#Region " Public Methods "

#Region " Properties "

    ''' <summary>
    ''' XmlIgnore keeps this computed dictionary out of XML serialization output.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter sets _items back to Nothing. Keys are the
            ' property names. Value-type fields are boxed copies taken at build time, so later
            ' field changes reach the dictionary only through a rebuild. The same instance is
            ' returned on each read. A caller that edits it changes what later readers see
            ' until the next rebuild, but the fields are not changed.
            If Me._items Is Nothing Then
                ' The dictionary uses the default String comparer, so keys are case-sensitive.
                ' Items("rewardsschemeid") throws KeyNotFoundException, while
                ' Items("RewardsSchemeID") returns the boxed Long.
                Me._items = New Dictionary(Of String, Object)
                ' Dictionary.Add throws ArgumentException on a repeated key. A property added
                ' to this list twice fails on the first read of Items.
                Me._items.Add("RewardsSchemeID", Me._rewardsSchemeID)
                ' Dictionary accepts Nothing as a value. String fields that hold Nothing, as they
                ' can after the reader constructor, are added as Nothing entries rather than
                ' skipped, so every key is present in every build.
                Me._items.Add("RewardType", Me._rewardType)
                ' Byte fields are boxed as Byte. DirectCast(Items("SchemeActive"), Integer) throws
                ' InvalidCastException, because DirectCast cannot unbox to a different type, while
                ' CInt or CType converts the value.
                Me._items.Add("SchemeActive", Me._schemeActive)
                Me._items.Add("SchemeName", Me._schemeName)
                Me._items.Add("MaxLimit", Me._maxLimit)
                Me._items.Add("ValidityCode", Me._validityCode)
                ' DateTime values are boxed as well. A date changed after the build is not
                ' reflected in the entry until the dictionary is rebuilt.
                Me._items.Add("StartDate", Me._startDate)
                Me._items.Add("EndDate", Me._endDate)
                Me._items.Add("DayOfWeek", Me._dayOfWeek)
                Me._items.Add("Note", Me._note)
                Me._items.Add("DefaultAdd", Me._defaultAdd)
                Me._items.Add("RewardScheme", Me._rewardScheme)
                Me._items.Add("ConversionRate", Me._conversionRate)
                Me._items.Add("RedeemConversionRate", Me._redeemConversionRate)
                Me._items.Add("FixedValue", Me._fixedValue)
                Me._items.Add("TimeOfDayStart", Me._timeOfDayStart)
                Me._items.Add("TimeOfDayEnd", Me._timeOfDayEnd)
                Me._items.Add("Products", Me._products)
                Me._items.Add("Quantity1", Me._quantity1)
                Me._items.Add("Value1", Me._value1)
                Me._items.Add("nOfOneOfn", Me._nOfOneOfn)
                Me._items.Add("OnlyShowIfValid", Me._onlyShowIfValid)
                Me._items.Add("SchemeSubType", Me._schemeSubType)
                Me._items.Add("SchemeMessage", Me._schemeMessage)
                Me._items.Add("DefaultScheme", Me._defaultScheme)
                ' CurrencyID is boxed as Long, like RewardsSchemeID, so it must be unboxed with
                ' the matching type.
                Me._items.Add("CurrencyID", Me._currencyID)
                Me._items.Add("VoucherLogoNumber", Me._voucherLogoNumber)
                ' MemberPeriod, and VoucherLimitPeriod below, are boxed as Short, not Integer.
                Me._items.Add("MemberPeriod", Me._memberPeriod)
                Me._items.Add("MemberSpendCount", Me._memberSpendCount)
                Me._items.Add("MemberVisitCount", Me._memberVisitCount)
                Me._items.Add("MemberSecondarySpendCount", Me._memberSecondarySpendCount)
                Me._items.Add("MemberSecondaryVisitCount", Me._memberSecondaryVisitCount)
                Me._items.Add("MemberSecondarySampleSize", Me._memberSecondarySampleSize)
                Me._items.Add("AnniversaryType", Me._anniversaryType)
                Me._items.Add("AnniversaryOffset", Me._anniversaryOffset)
                Me._items.Add("AnniversaryLength", Me._anniversaryLength)
                Me._items.Add("EntityOnly", Me._entityOnly)
                Me._items.Add("VoucherExpiry", Me._voucherExpiry)
                Me._items.Add("VoucherLimit", Me._voucherLimit)
                Me._items.Add("VoucherLimitPeriod", Me._voucherLimitPeriod)
                Me._items.Add("VoucherAction", Me._voucherAction)
                Me._items.Add("PointsLimit", Me._pointsLimit)
                Me._items.Add("VoucherFormat", Me._voucherFormat)
                Me._items.Add("UpsellVisits", Me._upsellVisits)
                Me._items.Add("UpsellDays", Me._upsellDays)
                ' AllCustomers is the 46th key. The key list matches, in count and order, the
                ' fields every constructor sets, and a new field needs an entry here as well.
                Me._items.Add("AllCustomers", Me._allCustomers)
            End If
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' One instance, created on first read and then shared by every caller. Its setters are
    ''' public, so assigning a property on Empty changes it for all later callers. Strings are
    ''' String.Empty here, as in the dictionary constructor, not Nothing as in the reader
    ''' constructor.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As RewardsScheme
        Get
            ' Only the first read builds the instance. _empty is Shared, so the one object lives
            ' for the life of the application domain and is shared by every user of the class.
            If _empty Is Nothing Then
                ' The instance starts from the parameterless constructor, so any field not set
                ' below would keep its CLR default rather than an Empty value. All 46 properties
                ' are set, so none keep it.
                Dim emptyInstance As New RewardsScheme()
                ' Set through the properties rather than the fields. Each value that differs
                ' from the New() default raises PropertyChanged on the new instance. For
                ' example, Long.MinValue differs from 0 and String.Empty differs from Nothing,
                ' but SchemeActive = 0 raises nothing.
                With emptyInstance
                    ' Long.MinValue matches the ID fallback of the reader and dictionary
                    ' constructors, so that fallback compares equal to Empty.RewardsSchemeID.
                    .RewardsSchemeID = Long.MinValue
                    .RewardType = String.Empty
                    .SchemeActive = 0
                    .SchemeName = String.Empty
                    ' MaxLimit and the other Double properties get Double.MinValue. Floating-point
                    ' equality holds for this exact stored value, so x = Double.MinValue reliably
                    ' detects it, unlike results of arithmetic.
                    .MaxLimit = Double.MinValue
                    .ValidityCode = String.Empty
                    ' StartDate and EndDate receive the same constant that both constructors use
                    ' as the date fallback.
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .DayOfWeek = String.Empty
                    .Note = String.Empty
                    .DefaultAdd = Integer.MinValue
                    .RewardScheme = String.Empty
                    .ConversionRate = Double.MinValue
                    .RedeemConversionRate = Double.MinValue
                    .FixedValue = Double.MinValue
                    .TimeOfDayStart = String.Empty
                    .TimeOfDayEnd = String.Empty
                    .Products = String.Empty
                    .Quantity1 = Double.MinValue
                    .Value1 = Double.MinValue
                    .nOfOneOfn = Double.MinValue
                    .OnlyShowIfValid = 0
                    .SchemeSubType = String.Empty
                    .SchemeMessage = String.Empty
                    .DefaultScheme = 0
                    ' CurrencyID uses Long.MinValue, the same value as RewardsSchemeID above.
                    .CurrencyID = Long.MinValue
                    .VoucherLogoNumber = Integer.MinValue
                    .MemberPeriod = Short.MinValue
                    .MemberSpendCount = Integer.MinValue
                    .MemberVisitCount = Integer.MinValue
                    .MemberSecondarySpendCount = Integer.MinValue
                    .MemberSecondaryVisitCount = Integer.MinValue
                    .MemberSecondarySampleSize = Integer.MinValue
                    .AnniversaryType = String.Empty
                    .AnniversaryOffset = Integer.MinValue
                    .AnniversaryLength = Integer.MinValue
                    ' EntityOnly and AllCustomers are set to False, the value already on the
                    ' instance from the parameterless constructor.
                    .EntityOnly = False
                    .VoucherExpiry = Integer.MinValue
                    .VoucherLimit = Integer.MinValue
                    .VoucherLimitPeriod = Short.MinValue
                    .VoucherAction = String.Empty
                    .PointsLimit = Double.MinValue
                    .VoucherFormat = String.Empty
                    .UpsellVisits = Integer.MinValue
                    .UpsellDays = Integer.MinValue
                    .AllCustomers = False
                End With
                ' The shared field is assigned only after every property has been set. If a setter
                ' threw partway through, _empty would stay Nothing, and the next read would start
                ' again with a new instance instead of keeping a half-filled one.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' DebuggerBrowsable Never hides this backing field from debugger variable windows. The Empty
    ''' property still shows the same object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As RewardsScheme

#End Region

    ''' <summary>
    ''' Builds a new collection on each call, so callers can change it without affecting one
    ''' another. Properties are looked up by name, in declaration order. Type.GetProperty
    ''' returns Nothing for a name that no longer matches a public property, and this method
    ''' adds that Nothing without checking.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Each call creates its own PropertyInfoCollection, so callers never share one list.
        Dim returnCollection As New PropertyInfoCollection
        ' GetType(RewardsScheme) names this class even when the method is reached through a
        ' derived type. Properties declared only in a derived class are not listed.
        Dim type As Type = GetType(RewardsScheme)
        ' GetProperty(String) matches the name case-sensitively among public instance and shared
        ' properties. It throws AmbiguousMatchException when more than one property has that name.
        returnCollection.Add(type.GetProperty("RewardsSchemeID"))
        returnCollection.Add(type.GetProperty("RewardType"))
        returnCollection.Add(type.GetProperty("SchemeActive"))
        returnCollection.Add(type.GetProperty("SchemeName"))
        returnCollection.Add(type.GetProperty("MaxLimit"))
        returnCollection.Add(type.GetProperty("ValidityCode"))
        returnCollection.Add(type.GetProperty("StartDate"))
        returnCollection.Add(type.GetProperty("EndDate"))
        returnCollection.Add(type.GetProperty("DayOfWeek"))
        returnCollection.Add(type.GetProperty("Note"))
        returnCollection.Add(type.GetProperty("DefaultAdd"))
        returnCollection.Add(type.GetProperty("RewardScheme"))
        returnCollection.Add(type.GetProperty("ConversionRate"))
        returnCollection.Add(type.GetProperty("RedeemConversionRate"))
        returnCollection.Add(type.GetProperty("FixedValue"))
        returnCollection.Add(type.GetProperty("TimeOfDayStart"))
        returnCollection.Add(type.GetProperty("TimeOfDayEnd"))
        returnCollection.Add(type.GetProperty("Products"))
        returnCollection.Add(type.GetProperty("Quantity1"))
        returnCollection.Add(type.GetProperty("Value1"))
        ' The lookup is case-sensitive, so "NOfOneOfn" would return Nothing instead of this
        ' property.
        returnCollection.Add(type.GetProperty("nOfOneOfn"))
        returnCollection.Add(type.GetProperty("OnlyShowIfValid"))
        returnCollection.Add(type.GetProperty("SchemeSubType"))
        returnCollection.Add(type.GetProperty("SchemeMessage"))
        returnCollection.Add(type.GetProperty("DefaultScheme"))
        returnCollection.Add(type.GetProperty("CurrencyID"))
        returnCollection.Add(type.GetProperty("VoucherLogoNumber"))
        returnCollection.Add(type.GetProperty("MemberPeriod"))
        returnCollection.Add(type.GetProperty("MemberSpendCount"))
        returnCollection.Add(type.GetProperty("MemberVisitCount"))
        returnCollection.Add(type.GetProperty("MemberSecondarySpendCount"))
        returnCollection.Add(type.GetProperty("MemberSecondaryVisitCount"))
        returnCollection.Add(type.GetProperty("MemberSecondarySampleSize"))
        returnCollection.Add(type.GetProperty("AnniversaryType"))
        returnCollection.Add(type.GetProperty("AnniversaryOffset"))
        returnCollection.Add(type.GetProperty("AnniversaryLength"))
        returnCollection.Add(type.GetProperty("EntityOnly"))
        returnCollection.Add(type.GetProperty("VoucherExpiry"))
        returnCollection.Add(type.GetProperty("VoucherLimit"))
        returnCollection.Add(type.GetProperty("VoucherLimitPeriod"))
        returnCollection.Add(type.GetProperty("VoucherAction"))
        returnCollection.Add(type.GetProperty("PointsLimit"))
        returnCollection.Add(type.GetProperty("VoucherFormat"))
        returnCollection.Add(type.GetProperty("UpsellVisits"))
        returnCollection.Add(type.GetProperty("UpsellDays"))
        ' AllCustomers closes the list, giving 46 entries in the same order as Items and the
        ' constructors. A property added to the class must also be added here before code that
        ' uses this list can see it.
        returnCollection.Add(type.GetProperty("AllCustomers"))
        Return returnCollection
    End Function

    ''' <summary>
    ''' The reader constructor reads columns named exactly like the properties, so one list
    ''' serves both.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Each call returns a fresh collection, because PropertyInformation builds a new one every
        ' time. If the reader constructor's column set changes and this call does not, the two
        ' lists no longer match.
        Return RewardsScheme.PropertyInformation()
    End Function


#End Region

#Region " Private Methods "

#End Region

End Class
