' Holds one rewards scheme as a serializable EntityBase whose public properties each wrap a
' private backing field. Every setter follows the same pattern: it compares the incoming value
' with the stored one, and only when they differ does it store the value, set _items to Nothing
' and call the inherited OnPropertyChanged with the property's own name. Assigning an equal value
' therefore does nothing: listeners are not notified and _items is kept. Value-type properties
' decide what counts as different through their type's Equals, and string properties use a
' null-aware ordinal comparison. No setter checks ranges or how one property relates to another,
' and getters return the field exactly as stored.
#Region " Imports "

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

#End Region

<Serializable()> _
Partial Public Class RewardsScheme
    Inherits EntityBase

#Region " Members "

    ''' <summary>
    ''' Dictionary keyed by string that starts as Nothing. Every setter drops it after a real
    ''' change, so whatever it holds matches only the property values that were current when it was
    ''' filled, and an assignment that changes nothing leaves it intact. The class is marked
    ''' Serializable and this field has no NonSerialized attribute, so a formatter that honours
    ''' those attributes serializes its contents with the rest of the object.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

    ''' <summary>
    ''' The property is Overridable, so a derived override that does not call the base setter skips
    ''' both the _items reset and the change notification; overrides need to delegate here to keep
    ''' that pattern.
    ''' </summary>
    Public Overridable Property RewardsSchemeID() As Long
        Get
            Return Me._rewardsSchemeID
        End Get
        Set(ByVal Value As Long)
            ' Long.Equals compares by value and a new instance holds 0, so assigning 0 raises no
            ' notification, while assigning 5 twice notifies only on the first call.
            If Not Me._rewardsSchemeID.Equals(Value) Then
                ' The field is written before OnPropertyChanged so that a handler reading
                ' RewardsSchemeID inside the notification already sees the new value.
                Me._rewardsSchemeID = Value
                ' The cache is cleared before OnPropertyChanged, so anything that reads Items
                ' during that call gets the new value.
                Me._items = Nothing
                Me.OnPropertyChanged("RewardsSchemeID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' A class-level Dim is Private. DebuggerBrowsableState.Never hides this field from the
    ''' debugger's variable windows, so only the property is shown there; every backing field below
    ''' is treated the same way.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _rewardsSchemeID As Long

    Public Overridable Property RewardType() As String
        Get
            Return Me._rewardType
        End Get
        Set(ByVal Value As String)
            ' The three OrElse clauses cover Nothing to text, text to different text, and text to
            ' Nothing. Short-circuiting means Equals is only called on _rewardType once it is
            ' known not to be Nothing, so reordering the clauses could call Equals on Nothing. For
            ' example, a field of Nothing with Value "A" matches the first clause, "A" with "A"
            ' matches none, and "A" with Nothing matches the third.
            If (Me._rewardType Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._rewardType.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._rewardType IsNot Nothing) Then
                Me._rewardType = Value
                Me._items = Nothing
                ' Raised only after both the field and _items have been updated, so a handler
                ' never sees the old value together with the old cache.
                Me.OnPropertyChanged("RewardType")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _rewardType As String

    ''' <summary>
    ''' Stored as a Byte rather than a Boolean. Any value from 0 to 255 is accepted without a check,
    ''' so 1 and 2 are different values and changing from one to the other raises a notification.
    ''' </summary>
    Public Overridable Property SchemeActive() As Byte
        Get
            Return Me._schemeActive
        End Get
        Set(ByVal Value As Byte)
            If Not Me._schemeActive.Equals(Value) Then
                Me._schemeActive = Value
                Me._items = Nothing
                Me.OnPropertyChanged("SchemeActive")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _schemeActive As Byte

    Public Overridable Property SchemeName() As String
        Get
            Return Me._schemeName
        End Get
        Set(ByVal Value As String)
            ' String.Equals(String) is ordinal and case-sensitive, so changing "Gold" to "gold"
            ' counts as a change, drops _items and notifies.
            If (Me._schemeName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._schemeName.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._schemeName IsNot Nothing) Then
                Me._schemeName = Value
                Me._items = Nothing
                Me.OnPropertyChanged("SchemeName")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _schemeName As String

    ''' <summary>
    ''' Double.Equals treats two NaN values as equal and treats 0.0 as equal to -0.0. Assigning NaN
    ''' again therefore raises no second notification, and switching between positive and negative
    ''' zero raises none at all.
    ''' </summary>
    Public Overridable Property MaxLimit() As Double
        Get
            Return Me._maxLimit
        End Get
        Set(ByVal Value As Double)
            ' There is no lower bound, so a negative or zero limit is stored exactly as given.
            If Not Me._maxLimit.Equals(Value) Then
                Me._maxLimit = Value
                Me._items = Nothing
                Me.OnPropertyChanged("MaxLimit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _maxLimit As Double

    ''' <summary>
    ''' Kept as an opaque string; nothing here parses or checks its format.
    ''' </summary>
    Public Overridable Property ValidityCode() As String
        Get
            Return Me._validityCode
        End Get
        Set(ByVal Value As String)
            If (Me._validityCode Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._validityCode.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._validityCode IsNot Nothing) Then
                Me._validityCode = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ValidityCode")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _validityCode As String

    ''' <summary>
    ''' DateTime.Equals compares Ticks only and ignores Kind. Assigning the same instant with a
    ''' different Kind is therefore treated as no change, and the previously stored Kind is kept.
    ''' </summary>
    Public Overridable Property StartDate() As DateTime
        Get
            Return Me._startDate
        End Get
        Set(ByVal Value As DateTime)
            If Not Me._startDate.Equals(Value) Then
                Me._startDate = Value
                Me._items = Nothing
                Me.OnPropertyChanged("StartDate")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _startDate As DateTime

    ''' <summary>
    ''' Nothing here requires EndDate to fall after StartDate. The two can be set in either order,
    ''' and a state where EndDate is earlier is accepted.
    ''' </summary>
    Public Overridable Property EndDate() As DateTime
        Get
            Return Me._endDate
        End Get
        Set(ByVal Value As DateTime)
            If Not Me._endDate.Equals(Value) Then
                Me._endDate = Value
                Me._items = Nothing
                Me.OnPropertyChanged("EndDate")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _endDate As DateTime

    ''' <summary>
    ''' Kept as free text, not as a System.DayOfWeek value. Inside this class the unqualified name
    ''' DayOfWeek resolves to this property, so code here that needs the enum must write
    ''' System.DayOfWeek.
    ''' </summary>
    Public Overridable Property DayOfWeek() As String
        Get
            Return Me._dayOfWeek
        End Get
        Set(ByVal Value As String)
            If (Me._dayOfWeek Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._dayOfWeek.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._dayOfWeek IsNot Nothing) Then
                Me._dayOfWeek = Value
                Me._items = Nothing
                Me.OnPropertyChanged("DayOfWeek")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _dayOfWeek As String

    ''' <summary>
    ''' Uses the same null-aware string test, so clearing the note by assigning Nothing raises a
    ''' notification when the note held text.
    ''' </summary>
    Public Overridable Property Note() As String
        Get
            Return Me._note
        End Get
        Set(ByVal Value As String)
            If (Me._note Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._note.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._note IsNot Nothing) Then
                Me._note = Value
                Me._items = Nothing
                Me.OnPropertyChanged("Note")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _note As String

    ''' <summary>
    ''' Integer.Equals compares by value, and the default is 0, so a first assignment of 0 raises
    ''' nothing.
    ''' </summary>
    Public Overridable Property DefaultAdd() As Integer
        Get
            Return Me._defaultAdd
        End Get
        Set(ByVal Value As Integer)
            If Not Me._defaultAdd.Equals(Value) Then
                Me._defaultAdd = Value
                Me._items = Nothing
                Me.OnPropertyChanged("DefaultAdd")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _defaultAdd As Integer

    ''' <summary>
    ''' A plain string that differs from the class name by one letter; this class does not tie it to
    ''' RewardsSchemeID or SchemeName.
    ''' </summary>
    Public Overridable Property RewardScheme() As String
        Get
            Return Me._rewardScheme
        End Get
        Set(ByVal Value As String)
            If (Me._rewardScheme Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._rewardScheme.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._rewardScheme IsNot Nothing) Then
                Me._rewardScheme = Value
                Me._items = Nothing
                Me.OnPropertyChanged("RewardScheme")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _rewardScheme As String

    ''' <summary>
    ''' No check is made against zero or negative values, and setting this rate leaves
    ''' RedeemConversionRate unchanged.
    ''' </summary>
    Public Overridable Property ConversionRate() As Double
        Get
            Return Me._conversionRate
        End Get
        Set(ByVal Value As Double)
            If Not Me._conversionRate.Equals(Value) Then
                Me._conversionRate = Value
                Me._items = Nothing
                Me.OnPropertyChanged("ConversionRate")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _conversionRate As Double

    ''' <summary>
    ''' Independent of ConversionRate. Each rate has its own change check and notification, so
    ''' changing both raises two notifications and resets _items twice.
    ''' </summary>
    Public Overridable Property RedeemConversionRate() As Double
        Get
            Return Me._redeemConversionRate
        End Get
        Set(ByVal Value As Double)
            If Not Me._redeemConversionRate.Equals(Value) Then
                Me._redeemConversionRate = Value
                Me._items = Nothing
                Me.OnPropertyChanged("RedeemConversionRate")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _redeemConversionRate As Double

    ''' <summary>
    ''' Follows the same Double.Equals rules as the other Double properties, including NaN comparing
    ''' equal to itself.
    ''' </summary>
    Public Overridable Property FixedValue() As Double
        Get
            Return Me._fixedValue
        End Get
        Set(ByVal Value As Double)
            If Not Me._fixedValue.Equals(Value) Then
                Me._fixedValue = Value
                Me._items = Nothing
                Me.OnPropertyChanged("FixedValue")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _fixedValue As Double

    ''' <summary>
    ''' Kept as text and compared whole-string. For example, "9:00" and "09:00" are different
    ''' values, so switching between them notifies even though both may be read as the same time.
    ''' </summary>
    Public Overridable Property TimeOfDayStart() As String
        Get
            Return Me._timeOfDayStart
        End Get
        Set(ByVal Value As String)
            If (Me._timeOfDayStart Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._timeOfDayStart.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._timeOfDayStart IsNot Nothing) Then
                Me._timeOfDayStart = Value
                Me._items = Nothing
                Me.OnPropertyChanged("TimeOfDayStart")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _timeOfDayStart As String

    ''' <summary>
    ''' No ordering check against TimeOfDayStart, and neither value is parsed here.
    ''' </summary>
    Public Overridable Property TimeOfDayEnd() As String
        Get
            Return Me._timeOfDayEnd
        End Get
        Set(ByVal Value As String)
            If (Me._timeOfDayEnd Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._timeOfDayEnd.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._timeOfDayEnd IsNot Nothing) Then
                Me._timeOfDayEnd = Value
                Me._items = Nothing
                Me.OnPropertyChanged("TimeOfDayEnd")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _timeOfDayEnd As String

    ''' <summary>
    ''' Held as one string, and any list inside it is neither split nor validated. Reordering the
    ''' same entries therefore counts as a change because the whole string is compared.
    ''' </summary>
    Public Overridable Property Products() As String
        Get
            Return Me._products
        End Get
        Set(ByVal Value As String)
            If (Me._products Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._products.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._products IsNot Nothing) Then
                Me._products = Value
                Me._items = Nothing
                Me.OnPropertyChanged("Products")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _products As String

    ''' <summary>
    ''' A Double stored without a range check; zero and negative values are accepted.
    ''' </summary>
    Public Overridable Property Quantity1() As Double
        Get
            Return Me._quantity1
        End Get
        Set(ByVal Value As Double)
            If Not Me._quantity1.Equals(Value) Then
                Me._quantity1 = Value
                Me._items = Nothing
                Me.OnPropertyChanged("Quantity1")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _quantity1 As Double

    ''' <summary>
    ''' Has the same change rule as Quantity1, and each property is checked and notified separately.
    ''' </summary>
    Public Overridable Property Value1() As Double
        Get
            Return Me._value1
        End Get
        Set(ByVal Value As Double)
            If Not Me._value1.Equals(Value) Then
                Me._value1 = Value
                Me._items = Nothing
                Me.OnPropertyChanged("Value1")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _value1 As Double

    ''' <summary>
    ''' The literal name passed to OnPropertyChanged is "nOfOneOfn", with the same lowercase n as
    ''' the property, so listeners that match on the name must use that exact spelling.
    ''' </summary>
    Public Overridable Property nOfOneOfn() As Double
        Get
            Return Me._nOfOneOfn
        End Get
        Set(ByVal Value As Double)
            If Not Me._nOfOneOfn.Equals(Value) Then
                Me._nOfOneOfn = Value
                Me._items = Nothing
                Me.OnPropertyChanged("nOfOneOfn")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _nOfOneOfn As Double

    ''' <summary>
    ''' Another Byte flag; a nonzero value other than 1 is stored as given.
    ''' </summary>
    Public Overridable Property OnlyShowIfValid() As Byte
        Get
            Return Me._onlyShowIfValid
        End Get
        Set(ByVal Value As Byte)
            If Not Me._onlyShowIfValid.Equals(Value) Then
                Me._onlyShowIfValid = Value
                Me._items = Nothing
                Me.OnPropertyChanged("OnlyShowIfValid")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _onlyShowIfValid As Byte

    ''' <summary>
    ''' Free text compared ordinally; this class does not tie it to RewardType.
    ''' </summary>
    Public Overridable Property SchemeSubType() As String
        Get
            Return Me._schemeSubType
        End Get
        Set(ByVal Value As String)
            If (Me._schemeSubType Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._schemeSubType.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._schemeSubType IsNot Nothing) Then
                Me._schemeSubType = Value
                Me._items = Nothing
                Me.OnPropertyChanged("SchemeSubType")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _schemeSubType As String

    ''' <summary>
    ''' Message text is stored unchanged, including leading or trailing spaces, which are part of
    ''' the comparison.
    ''' </summary>
    Public Overridable Property SchemeMessage() As String
        Get
            Return Me._schemeMessage
        End Get
        Set(ByVal Value As String)
            If (Me._schemeMessage Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._schemeMessage.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._schemeMessage IsNot Nothing) Then
                Me._schemeMessage = Value
                Me._items = Nothing
                Me.OnPropertyChanged("SchemeMessage")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _schemeMessage As String

    ''' <summary>
    ''' The flag is held per instance; this class does nothing to stop more than one scheme from
    ''' carrying a nonzero value.
    ''' </summary>
    Public Overridable Property DefaultScheme() As Byte
        Get
            Return Me._defaultScheme
        End Get
        Set(ByVal Value As Byte)
            If Not Me._defaultScheme.Equals(Value) Then
                Me._defaultScheme = Value
                Me._items = Nothing
                Me.OnPropertyChanged("DefaultScheme")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _defaultScheme As Byte

    ''' <summary>
    ''' Stored as a raw Long key with no lookup or existence check.
    ''' </summary>
    Public Overridable Property CurrencyID() As Long
        Get
            Return Me._currencyID
        End Get
        Set(ByVal Value As Long)
            If Not Me._currencyID.Equals(Value) Then
                Me._currencyID = Value
                Me._items = Nothing
                Me.OnPropertyChanged("CurrencyID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _currencyID As Long

    ''' <summary>
    ''' An Integer compared by value; no range is enforced.
    ''' </summary>
    Public Overridable Property VoucherLogoNumber() As Integer
        Get
            Return Me._voucherLogoNumber
        End Get
        Set(ByVal Value As Integer)
            If Not Me._voucherLogoNumber.Equals(Value) Then
                Me._voucherLogoNumber = Value
                Me._items = Nothing
                Me.OnPropertyChanged("VoucherLogoNumber")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _voucherLogoNumber As Integer

    ''' <summary>
    ''' A Short holds -32768 to 32767. A caller converting a larger Integer, such as 40000, to Short
    ''' before the call gets an OverflowException under Visual Basic's default overflow checking.
    ''' </summary>
    Public Overridable Property MemberPeriod() As Short
        Get
            Return Me._memberPeriod
        End Get
        Set(ByVal Value As Short)
            If Not Me._memberPeriod.Equals(Value) Then
                Me._memberPeriod = Value
                Me._items = Nothing
                Me.OnPropertyChanged("MemberPeriod")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _memberPeriod As Short

    ''' <summary>
    ''' Counts are plain Integers with no sign check, so a negative count is stored as given.
    ''' </summary>
    Public Overridable Property MemberSpendCount() As Integer
        Get
            Return Me._memberSpendCount
        End Get
        Set(ByVal Value As Integer)
            If Not Me._memberSpendCount.Equals(Value) Then
                Me._memberSpendCount = Value
                Me._items = Nothing
                Me.OnPropertyChanged("MemberSpendCount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _memberSpendCount As Integer

    ''' <summary>
    ''' Changes separately from MemberSpendCount; setting both raises two notifications.
    ''' </summary>
    Public Overridable Property MemberVisitCount() As Integer
        Get
            Return Me._memberVisitCount
        End Get
        Set(ByVal Value As Integer)
            If Not Me._memberVisitCount.Equals(Value) Then
                Me._memberVisitCount = Value
                Me._items = Nothing
                Me.OnPropertyChanged("MemberVisitCount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _memberVisitCount As Integer

    ''' <summary>
    ''' Has the same Integer change rule as the primary counts.
    ''' </summary>
    Public Overridable Property MemberSecondarySpendCount() As Integer
        Get
            Return Me._memberSecondarySpendCount
        End Get
        Set(ByVal Value As Integer)
            If Not Me._memberSecondarySpendCount.Equals(Value) Then
                Me._memberSecondarySpendCount = Value
                Me._items = Nothing
                Me.OnPropertyChanged("MemberSecondarySpendCount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _memberSecondarySpendCount As Integer

    ''' <summary>
    ''' Assigning the current value again is a no-op and keeps _items.
    ''' </summary>
    Public Overridable Property MemberSecondaryVisitCount() As Integer
        Get
            Return Me._memberSecondaryVisitCount
        End Get
        Set(ByVal Value As Integer)
            If Not Me._memberSecondaryVisitCount.Equals(Value) Then
                Me._memberSecondaryVisitCount = Value
                Me._items = Nothing
                Me.OnPropertyChanged("MemberSecondaryVisitCount")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _memberSecondaryVisitCount As Integer

    ''' <summary>
    ''' Zero is the default and is accepted, so a first assignment of 0 raises nothing.
    ''' </summary>
    Public Overridable Property MemberSecondarySampleSize() As Integer
        Get
            Return Me._memberSecondarySampleSize
        End Get
        Set(ByVal Value As Integer)
            If Not Me._memberSecondarySampleSize.Equals(Value) Then
                Me._memberSecondarySampleSize = Value
                Me._items = Nothing
                Me.OnPropertyChanged("MemberSecondarySampleSize")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _memberSecondarySampleSize As Integer

    ''' <summary>
    ''' Free text compared ordinally and case-sensitively.
    ''' </summary>
    Public Overridable Property AnniversaryType() As String
        Get
            Return Me._anniversaryType
        End Get
        Set(ByVal Value As String)
            If (Me._anniversaryType Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._anniversaryType.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._anniversaryType IsNot Nothing) Then
                Me._anniversaryType = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AnniversaryType")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _anniversaryType As String

    ''' <summary>
    ''' No sign check, so both negative and positive offsets are stored as given.
    ''' </summary>
    Public Overridable Property AnniversaryOffset() As Integer
        Get
            Return Me._anniversaryOffset
        End Get
        Set(ByVal Value As Integer)
            If Not Me._anniversaryOffset.Equals(Value) Then
                Me._anniversaryOffset = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AnniversaryOffset")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _anniversaryOffset As Integer

    ''' <summary>
    ''' Zero and negative lengths are accepted; nothing here relates this value to
    ''' AnniversaryOffset.
    ''' </summary>
    Public Overridable Property AnniversaryLength() As Integer
        Get
            Return Me._anniversaryLength
        End Get
        Set(ByVal Value As Integer)
            If Not Me._anniversaryLength.Equals(Value) Then
                Me._anniversaryLength = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AnniversaryLength")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _anniversaryLength As Integer

    ''' <summary>
    ''' Boolean.Equals compares by value and the default is False, so a first assignment of False
    ''' raises no notification.
    ''' </summary>
    Public Overridable Property EntityOnly() As Boolean
        Get
            Return Me._entityOnly
        End Get
        Set(ByVal Value As Boolean)
            If Not Me._entityOnly.Equals(Value) Then
                Me._entityOnly = Value
                Me._items = Nothing
                Me.OnPropertyChanged("EntityOnly")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _entityOnly As Boolean

    ''' <summary>
    ''' An Integer with no range check; zero is the default.
    ''' </summary>
    Public Overridable Property VoucherExpiry() As Integer
        Get
            Return Me._voucherExpiry
        End Get
        Set(ByVal Value As Integer)
            If Not Me._voucherExpiry.Equals(Value) Then
                Me._voucherExpiry = Value
                Me._items = Nothing
                Me.OnPropertyChanged("VoucherExpiry")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _voucherExpiry As Integer

    ''' <summary>
    ''' Stored independently of VoucherLimitPeriod, and nothing here checks that the two are set
    ''' together.
    ''' </summary>
    Public Overridable Property VoucherLimit() As Integer
        Get
            Return Me._voucherLimit
        End Get
        Set(ByVal Value As Integer)
            If Not Me._voucherLimit.Equals(Value) Then
                Me._voucherLimit = Value
                Me._items = Nothing
                Me.OnPropertyChanged("VoucherLimit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _voucherLimit As Integer

    ''' <summary>
    ''' A Short, so the same range and overflow rule as MemberPeriod applies.
    ''' </summary>
    Public Overridable Property VoucherLimitPeriod() As Short
        Get
            Return Me._voucherLimitPeriod
        End Get
        Set(ByVal Value As Short)
            If Not Me._voucherLimitPeriod.Equals(Value) Then
                Me._voucherLimitPeriod = Value
                Me._items = Nothing
                Me.OnPropertyChanged("VoucherLimitPeriod")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _voucherLimitPeriod As Short

    ''' <summary>
    ''' Kept as text and not parsed into any fixed set of actions here.
    ''' </summary>
    Public Overridable Property VoucherAction() As String
        Get
            Return Me._voucherAction
        End Get
        Set(ByVal Value As String)
            If (Me._voucherAction Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._voucherAction.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._voucherAction IsNot Nothing) Then
                Me._voucherAction = Value
                Me._items = Nothing
                Me.OnPropertyChanged("VoucherAction")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _voucherAction As String

    ''' <summary>
    ''' Uses Double.Equals, so assigning the same NaN or switching the sign of zero is not a change.
    ''' </summary>
    Public Overridable Property PointsLimit() As Double
        Get
            Return Me._pointsLimit
        End Get
        Set(ByVal Value As Double)
            If Not Me._pointsLimit.Equals(Value) Then
                Me._pointsLimit = Value
                Me._items = Nothing
                Me.OnPropertyChanged("PointsLimit")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _pointsLimit As Double

    ''' <summary>
    ''' Stored as an unparsed string and compared ordinally.
    ''' </summary>
    Public Overridable Property VoucherFormat() As String
        Get
            Return Me._voucherFormat
        End Get
        Set(ByVal Value As String)
            If (Me._voucherFormat Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not Me._voucherFormat.Equals(Value)) OrElse (Value Is Nothing AndAlso Me._voucherFormat IsNot Nothing) Then
                Me._voucherFormat = Value
                Me._items = Nothing
                Me.OnPropertyChanged("VoucherFormat")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _voucherFormat As String

    ''' <summary>
    ''' An Integer that is not range-checked and has no link to UpsellDays.
    ''' </summary>
    Public Overridable Property UpsellVisits() As Integer
        Get
            Return Me._upsellVisits
        End Get
        Set(ByVal Value As Integer)
            If Not Me._upsellVisits.Equals(Value) Then
                Me._upsellVisits = Value
                Me._items = Nothing
                Me.OnPropertyChanged("UpsellVisits")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _upsellVisits As Integer

    ''' <summary>
    ''' Zero and negative day counts are stored as given.
    ''' </summary>
    Public Overridable Property UpsellDays() As Integer
        Get
            Return Me._upsellDays
        End Get
        Set(ByVal Value As Integer)
            If Not Me._upsellDays.Equals(Value) Then
                Me._upsellDays = Value
                Me._items = Nothing
                Me.OnPropertyChanged("UpsellDays")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _upsellDays As Integer


    ''' <summary>
    ''' Defaults to False. Setting it to True does not change any other property here.
    ''' </summary>
    Public Overridable Property AllCustomers() As Boolean
        Get
            Return Me._allCustomers
        End Get
        Set(ByVal Value As Boolean)
            If Not Me._allCustomers.Equals(Value) Then
                Me._allCustomers = Value
                Me._items = Nothing
                Me.OnPropertyChanged("AllCustomers")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the debugger like the other backing fields and serialized with the object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _allCustomers As Boolean

#End Region

#Region " Public Methods "

#End Region

#Region " Private Methods "

#End Region

End Class
