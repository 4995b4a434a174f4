Option Strict On
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Xml.Serialization

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities

''' <summary>
''' Serializable applies to the instance fields, which include the _items cache.
''' </summary>
<Serializable()> _
Public Class LoyaltySchemeClass
    Inherits EntityBase

    ''' <summary>
    ''' The backing fields are hidden from the debugger so only the properties appear when
    ''' inspecting an instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newLoyaltySchemeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _schemeName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _schemeTypeEnum As SchemeType
    ''' <summary>
    ''' The field starts at Date.MinValue under New() but holds MxConstants.DATETIME_NULL after a
    ''' load with no value. Code that tests for an unset start date has to account for whichever
    ''' marker the loading path left in place.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _startDate As Date
    ''' <summary>
    ''' This field is stored apart from _startDate, and nothing in this class orders the two. An end
    ''' date earlier than the start date is kept exactly as given.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _endDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _schemeMessage As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _defaultAdd As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _defaultScheme As Boolean
    ''' <summary>
    ''' The loaders mark a missing value with the MinValue of each field's own type. For this Long
    ''' the marker is Long.MinValue, -9223372036854775808, not zero.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _currencyID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherLogoNumber As Integer
    ''' <summary>
    ''' A load with no value gives Double.MinValue, the most negative finite Double (about
    ''' -1.8E+308), not 0.0 or NaN. A stored limit of 0 therefore stays distinguishable from a
    ''' missing one.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pointsLimit As Double
    ''' <summary>
    ''' This class never parses or checks _voucherFormat. Any string, including Nothing or
    ''' String.Empty, is kept as it arrives.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherFormat As String
    ''' <summary>
    ''' These initializers are the starting values for an instance built with New(). They are
    ''' the same values the loading constructors fall back to for these enums.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pointsRoundingEnum As PointsRounding = PointsRounding.Down
    ''' <summary>
    ''' _voucherCreationEnum pairs with _voucherCreationValue below it, and each half has its own
    ''' setter and notification. Changing both raises two notifications and clears the cache twice,
    ''' and no check keeps the pair consistent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherCreationEnum As LoyaltyVoucherCreationPeriod = LoyaltyVoucherCreationPeriod.Immediate
    ''' <summary>
    ''' This field has no initializer, so it is 0 under New() and Integer.MinValue after a load with
    ''' no value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherCreationValue As Integer
    ''' <summary>
    ''' _voucherExpiryEnum and _voucherExpiryValue form a period type and count pair. Under New()
    ''' the pair is Month and 0; after a load lacking both it is Month and Integer.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherExpiryEnum As LoyaltyPeriod = LoyaltyPeriod.Month
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherExpiryValue As Integer
    ''' <summary>
    ''' This field heads five review-period fields, through _reviewPeriodIsMonthEnd, that are stored
    ''' side by side without being related. For example, a day value can be set while the month-end
    ''' flag is True, and both are kept.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reviewPeriodEnum As LoyaltyReviewPeriod = LoyaltyReviewPeriod.Month
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reviewPeriodValue As Integer
    ''' <summary>
    ''' _reviewPeriodMonth and _reviewPeriodDay are plain Integers with no range check in the
    ''' setters or constructors. Any Integer, including 0 or a negative, is stored, and the loaders
    ''' use Integer.MinValue when no value is present.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reviewPeriodMonth As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reviewPeriodDay As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reviewPeriodIsMonthEnd As Boolean
    ''' <summary>
    ''' This field uses the same LoyaltyPeriod enum as _voucherExpiryEnum but is separate, with its
    ''' own Month fallback. The point and voucher expiry settings can therefore differ.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pointExpiryEnum As LoyaltyPeriod = LoyaltyPeriod.Month
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pointExpiryValue As Integer
    ''' <summary>
    ''' _anniversaryTypeEnum, _anniversaryOffset and _anniversaryLength are stored as given. Only
    ''' the enum has a non-default initializer, FromDateJoined; the two Integers start at 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _anniversaryTypeEnum As AnniversaryType = AnniversaryType.FromDateJoined
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _anniversaryOffset As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _anniversaryLength As Integer
    ''' <summary>
    ''' NotSet is both the initializer and the loaders' fallback. A record without this column or
    ''' key therefore carries NotSet, the same as a new instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reviewTypeEnum As ReviewType = ReviewType.NotSet
    ''' <summary>
    ''' As a Double, this field keeps fractional quantities such as 2.5 as they are. Double.MinValue
    ''' marks a loaded record that had no value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _bogofQtyRequired As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allCustomers As Boolean
    ''' <summary>
    ''' _discountPercent and _discountAmount are independent Doubles. Both can be nonzero at once,
    ''' and the class does not choose between them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discountPercent As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discountAmount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discountIsImmediate As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fixedValue As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityOnly As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _upsellVisits As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _upsellDays As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherValue As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherAggregate As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _voucherAllowPartRedeem As Boolean
    ''' <summary>
    ''' _dateCreated and _dateModified are ordinary settable fields. No setter in this class touches
    ''' _dateModified, so changing any other property leaves it as it was.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateCreated As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateModified As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _active As Boolean
    ''' <summary>
    ''' This ID is an Integer, so its missing-value marker after a load is Integer.MinValue. The two
    ''' Long ID fields use Long.MinValue instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _brandID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _immediateLevelUpgrade As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _emailSender As String
    ''' <summary>
    ''' This field is a Short rather than an enum, so any Short is accepted and there is no named
    ''' default. The loaders fall back to Short.MinValue, -32768, while New() leaves it 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardExpiryPeriodType As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardExpiryPeriodCount As Integer
    ''' <summary>
    ''' _multiCardUsageEnum is the only input to AllowDormantCards. Its initializer,
    ''' MultipleRegistered, makes AllowDormantCards False on a new instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _multiCardUsageEnum As MultiCardUsage = MultiCardUsage.MultipleRegistered
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _multiRegistrationBenefits As Boolean
    ''' <summary>
    ''' Shared and lazily filled by Empty. Being Shared, it is not part of an instance's
    ''' serialized state.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As LoyaltySchemeClass

    ''' <summary>
    ''' True only for MultipleRegisteredSingleLive; every other MultiCardUsage value gives
    ''' False. It reads through the overridable property, so a subclass that overrides
    ''' MultiCardUsageEnum also changes this result.
    ''' </summary>
    Public ReadOnly Property AllowDormantCards As Boolean
        Get
            ' AllowDormantCards has no backing field and no setter, and it appears in neither
            ' Items nor PropertyInformation. A change to MultiCardUsageEnum is notified only under
            ' "MultiCardUsageEnum", never under AllowDormantCards.
            Return (Me.MultiCardUsageEnum = MultiCardUsage.MultipleRegisteredSingleLive)
        End Get
    End Property

    ''' <summary>
    ''' Key returns this property's value. Assigning this property is therefore the only way Key
    ''' changes, and that change is notified under the name "NewLoyaltySchemeID".
    ''' </summary>
    Public Overridable Property NewLoyaltySchemeID() As Long
        Get
            ' The getter returns the field without interpreting sentinels. Long.MinValue from a
            ' fallback load comes back as is.
            Return _newLoyaltySchemeID
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long with CObj never gives Nothing, so the two Nothing tests here are
            ' always false. Only Not Equals decides, and it holds exactly when the new value
            ' differs. The other value-type setters in this class follow the same rule. An
            ' assignment that keeps the same value raises no OnPropertyChanged and keeps the
            ' cached Items.
            If (CObj(_newLoyaltySchemeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _newLoyaltySchemeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_newLoyaltySchemeID) IsNot Nothing) Then
                ' The field is written first, then the cache cleared, then the notification
                ' raised. In this order a handler that reads Items during the notification gets a
                ' dictionary rebuilt with the new value; raising first would hand it the old
                ' snapshot.
                _newLoyaltySchemeID = value
                ' Items is a cached snapshot of the fields. Every setter clears it after a
                ' real change, so the next read of Items rebuilds it with the new value. A
                ' property added without this line would leave Items stale.
                _items = Nothing
                ' The name passed here is a string literal, so renaming the property does not
                ' update it. It must match the property name, which is also the key in Items and
                ' the name looked up in PropertyInformation.
                OnPropertyChanged("NewLoyaltySchemeID")
            End If
        End Set
    End Property

    Public Overridable Property SchemeName() As String
        Get
            Return _schemeName
        End Get
        Set(ByVal value As String)
            ' Strings are reference types, so here the Nothing tests do matter. Nothing to a
            ' value, a value to Nothing, and a different value all count as changes, while
            ' Nothing to Nothing does not. The test after the first OrElse calls Equals on the
            ' old value only once it is known not to be Nothing, so it cannot throw.
            ' String.Equals is ordinal and case-sensitive, so "Gold" to "gold" raises a
            ' change.
            If (_schemeName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _schemeName.Equals(value)) OrElse (value Is Nothing AndAlso _schemeName IsNot Nothing) Then
                _schemeName = value
                _items = Nothing
                OnPropertyChanged("SchemeName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing here compares the value with the enum's named members. Any number of the underlying
    ''' type, including one with no name, is stored and notified.
    ''' </summary>
    Public Overridable Property SchemeTypeEnum() As SchemeType
        Get
            Return _schemeTypeEnum
        End Get
        Set(ByVal value As SchemeType)
            If (CObj(_schemeTypeEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _schemeTypeEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_schemeTypeEnum) IsNot Nothing) Then
                _schemeTypeEnum = value
                _items = Nothing
                OnPropertyChanged("SchemeTypeEnum")
            End If
        End Set
    End Property

    Public Overridable Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals compares ticks only and ignores Kind. A Local and a Utc value
            ' with the same ticks count as unchanged and raise no event.
            If (CObj(_startDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _startDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_startDate) IsNot Nothing) Then
                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter compares only with the old EndDate and never consults StartDate. An EndDate
    ''' earlier than StartDate is stored and notified like any other change.
    ''' </summary>
    Public Overridable Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(ByVal value As Date)
            If (CObj(_endDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _endDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_endDate) IsNot Nothing) Then
                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' As a worked case: after a reader load with no value the field is Nothing, so assigning
    ''' String.Empty raises a change. After a dictionary load the field is already String.Empty, so
    ''' the same assignment raises none.
    ''' </summary>
    Public Overridable Property SchemeMessage() As String
        Get
            Return _schemeMessage
        End Get
        Set(ByVal value As String)
            If (_schemeMessage Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _schemeMessage.Equals(value)) OrElse (value Is Nothing AndAlso _schemeMessage IsNot Nothing) Then
                _schemeMessage = value
                _items = Nothing
                OnPropertyChanged("SchemeMessage")
            End If
        End Set
    End Property

    ''' <summary>
    ''' For a Boolean the test reduces to old &lt;&gt; new, so only a flip between True and False
    ''' clears the cache and notifies. Assigning False to a new instance does nothing, because the
    ''' field starts False.
    ''' </summary>
    Public Overridable Property DefaultAdd() As Boolean
        Get
            Return _defaultAdd
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_defaultAdd) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _defaultAdd.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_defaultAdd) IsNot Nothing) Then
                _defaultAdd = value
                _items = Nothing
                OnPropertyChanged("DefaultAdd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DefaultScheme is a flag on this instance alone. Nothing in this class looks at other
    ''' instances, so it does not keep only one scheme marked as default.
    ''' </summary>
    Public Overridable Property DefaultScheme() As Boolean
        Get
            Return _defaultScheme
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_defaultScheme) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _defaultScheme.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_defaultScheme) IsNot Nothing) Then
                _defaultScheme = value
                _items = Nothing
                OnPropertyChanged("DefaultScheme")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Long.MinValue to a record loaded without a currency value raises nothing, because
    ''' the field already holds that marker.
    ''' </summary>
    Public Overridable Property CurrencyID() As Long
        Get
            Return _currencyID
        End Get
        Set(ByVal value As Long)
            If (CObj(_currencyID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _currencyID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_currencyID) IsNot Nothing) Then
                _currencyID = value
                _items = Nothing
                OnPropertyChanged("CurrencyID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' There is no range check, so any Integer, including a negative one, is stored and notified.
    ''' </summary>
    Public Overridable Property VoucherLogoNumber() As Integer
        Get
            Return _voucherLogoNumber
        End Get
        Set(ByVal value As Integer)
            If (CObj(_voucherLogoNumber) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherLogoNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherLogoNumber) IsNot Nothing) Then
                _voucherLogoNumber = value
                _items = Nothing
                OnPropertyChanged("VoucherLogoNumber")
            End If
        End Set
    End Property

    Public Overridable Property PointsLimit() As Double
        Get
            Return _pointsLimit
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, unlike the = operator. Assigning NaN
            ' twice therefore raises only one change. 0.0 and -0.0 compare equal, so switching
            ' between them raises none.
            If (CObj(_pointsLimit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _pointsLimit.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pointsLimit) IsNot Nothing) Then
                _pointsLimit = value
                _items = Nothing
                OnPropertyChanged("PointsLimit")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The ordinal comparison treats a change only in letter case or trailing spaces as a real
    ''' change. Assigning "ABC " over "ABC" clears the cache and notifies.
    ''' </summary>
    Public Overridable Property VoucherFormat() As String
        Get
            Return _voucherFormat
        End Get
        Set(ByVal value As String)
            If (_voucherFormat Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _voucherFormat.Equals(value)) OrElse (value Is Nothing AndAlso _voucherFormat IsNot Nothing) Then
                _voucherFormat = value
                _items = Nothing
                OnPropertyChanged("VoucherFormat")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A new instance already holds Down. Assigning Down to it leaves the cache in place and raises
    ''' nothing.
    ''' </summary>
    Public Overridable Property PointsRoundingEnum() As PointsRounding
        Get
            Return _pointsRoundingEnum
        End Get
        Set(ByVal value As PointsRounding)
            If (CObj(_pointsRoundingEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _pointsRoundingEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pointsRoundingEnum) IsNot Nothing) Then
                _pointsRoundingEnum = value
                _items = Nothing
                OnPropertyChanged("PointsRoundingEnum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VoucherCreationEnum and VoucherCreationValue are set separately, so a caller that changes
    ''' both causes two notifications. A handler that runs between them sees the new period type
    ''' paired with the old count.
    ''' </summary>
    Public Overridable Property VoucherCreationEnum() As LoyaltyVoucherCreationPeriod
        Get
            Return _voucherCreationEnum
        End Get
        Set(ByVal value As LoyaltyVoucherCreationPeriod)
            If (CObj(_voucherCreationEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherCreationEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherCreationEnum) IsNot Nothing) Then
                _voucherCreationEnum = value
                _items = Nothing
                OnPropertyChanged("VoucherCreationEnum")
            End If
        End Set
    End Property

    Public Overridable Property VoucherCreationValue() As Integer
        Get
            Return _voucherCreationValue
        End Get
        Set(ByVal value As Integer)
            If (CObj(_voucherCreationValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherCreationValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherCreationValue) IsNot Nothing) Then
                _voucherCreationValue = value
                _items = Nothing
                OnPropertyChanged("VoucherCreationValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VoucherExpiryEnum shares its enum type with PointExpiryEnum, but each setter writes only its
    ''' own field. Setting one never changes the other.
    ''' </summary>
    Public Overridable Property VoucherExpiryEnum() As LoyaltyPeriod
        Get
            Return _voucherExpiryEnum
        End Get
        Set(ByVal value As LoyaltyPeriod)
            If (CObj(_voucherExpiryEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherExpiryEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherExpiryEnum) IsNot Nothing) Then
                _voucherExpiryEnum = value
                _items = Nothing
                OnPropertyChanged("VoucherExpiryEnum")
            End If
        End Set
    End Property

    Public Overridable Property VoucherExpiryValue() As Integer
        Get
            Return _voucherExpiryValue
        End Get
        Set(ByVal value As Integer)
            If (CObj(_voucherExpiryValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherExpiryValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherExpiryValue) IsNot Nothing) Then
                _voucherExpiryValue = value
                _items = Nothing
                OnPropertyChanged("VoucherExpiryValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReviewPeriodEnum can be set without touching ReviewPeriodValue, ReviewPeriodMonth,
    ''' ReviewPeriodDay or ReviewPeriodIsMonthEnd. Each of the five raises its own notification, so
    ''' a handler that needs the whole review period must read the other four itself.
    ''' </summary>
    Public Overridable Property ReviewPeriodEnum() As LoyaltyReviewPeriod
        Get
            Return _reviewPeriodEnum
        End Get
        Set(ByVal value As LoyaltyReviewPeriod)
            If (CObj(_reviewPeriodEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reviewPeriodEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reviewPeriodEnum) IsNot Nothing) Then
                _reviewPeriodEnum = value
                _items = Nothing
                OnPropertyChanged("ReviewPeriodEnum")
            End If
        End Set
    End Property

    Public Overridable Property ReviewPeriodValue() As Integer
        Get
            Return _reviewPeriodValue
        End Get
        Set(ByVal value As Integer)
            If (CObj(_reviewPeriodValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reviewPeriodValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reviewPeriodValue) IsNot Nothing) Then
                _reviewPeriodValue = value
                _items = Nothing
                OnPropertyChanged("ReviewPeriodValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted. For example, 13 or 0 is stored and notified exactly like 6.
    ''' </summary>
    Public Overridable Property ReviewPeriodMonth() As Integer
        Get
            Return _reviewPeriodMonth
        End Get
        Set(ByVal value As Integer)
            If (CObj(_reviewPeriodMonth) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reviewPeriodMonth.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reviewPeriodMonth) IsNot Nothing) Then
                _reviewPeriodMonth = value
                _items = Nothing
                OnPropertyChanged("ReviewPeriodMonth")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The day is not checked against ReviewPeriodMonth. A pairing such as month 2 with day 31 is
    ''' kept as given.
    ''' </summary>
    Public Overridable Property ReviewPeriodDay() As Integer
        Get
            Return _reviewPeriodDay
        End Get
        Set(ByVal value As Integer)
            If (CObj(_reviewPeriodDay) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reviewPeriodDay.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reviewPeriodDay) IsNot Nothing) Then
                _reviewPeriodDay = value
                _items = Nothing
                OnPropertyChanged("ReviewPeriodDay")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this flag to True does not clear or change ReviewPeriodDay; the two are stored
    ''' independently.
    ''' </summary>
    Public Overridable Property ReviewPeriodIsMonthEnd() As Boolean
        Get
            Return _reviewPeriodIsMonthEnd
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_reviewPeriodIsMonthEnd) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reviewPeriodIsMonthEnd.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reviewPeriodIsMonthEnd) IsNot Nothing) Then
                _reviewPeriodIsMonthEnd = value
                _items = Nothing
                OnPropertyChanged("ReviewPeriodIsMonthEnd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' PointExpiryEnum and PointExpiryValue form the point expiry pair. A new instance holds Month
    ''' and 0, and each half is set and notified on its own.
    ''' </summary>
    Public Overridable Property PointExpiryEnum() As LoyaltyPeriod
        Get
            Return _pointExpiryEnum
        End Get
        Set(ByVal value As LoyaltyPeriod)
            If (CObj(_pointExpiryEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _pointExpiryEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pointExpiryEnum) IsNot Nothing) Then
                _pointExpiryEnum = value
                _items = Nothing
                OnPropertyChanged("PointExpiryEnum")
            End If
        End Set
    End Property

    Public Overridable Property PointExpiryValue() As Integer
        Get
            Return _pointExpiryValue
        End Get
        Set(ByVal value As Integer)
            If (CObj(_pointExpiryValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _pointExpiryValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pointExpiryValue) IsNot Nothing) Then
                _pointExpiryValue = value
                _items = Nothing
                OnPropertyChanged("PointExpiryValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' FromDateJoined is the initializer, so assigning it to a new instance raises nothing.
    ''' </summary>
    Public Overridable Property AnniversaryTypeEnum() As AnniversaryType
        Get
            Return _anniversaryTypeEnum
        End Get
        Set(ByVal value As AnniversaryType)
            If (CObj(_anniversaryTypeEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _anniversaryTypeEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_anniversaryTypeEnum) IsNot Nothing) Then
                _anniversaryTypeEnum = value
                _items = Nothing
                OnPropertyChanged("AnniversaryTypeEnum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' AnniversaryOffset and AnniversaryLength accept any Integer, including negatives. A record
    ''' loaded without a value holds Integer.MinValue here, which reads as a very large negative
    ''' offset unless it is compared with that marker first.
    ''' </summary>
    Public Overridable Property AnniversaryOffset() As Integer
        Get
            Return _anniversaryOffset
        End Get
        Set(ByVal value As Integer)
            If (CObj(_anniversaryOffset) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _anniversaryOffset.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_anniversaryOffset) IsNot Nothing) Then
                _anniversaryOffset = value
                _items = Nothing
                OnPropertyChanged("AnniversaryOffset")
            End If
        End Set
    End Property

    Public Overridable Property AnniversaryLength() As Integer
        Get
            Return _anniversaryLength
        End Get
        Set(ByVal value As Integer)
            If (CObj(_anniversaryLength) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _anniversaryLength.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_anniversaryLength) IsNot Nothing) Then
                _anniversaryLength = value
                _items = Nothing
                OnPropertyChanged("AnniversaryLength")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because NotSet is both the initializer and the load fallback, assigning NotSet to a new or
    ''' fallback-loaded instance has no effect.
    ''' </summary>
    Public Overridable Property ReviewTypeEnum() As ReviewType
        Get
            Return _reviewTypeEnum
        End Get
        Set(ByVal value As ReviewType)
            If (CObj(_reviewTypeEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _reviewTypeEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reviewTypeEnum) IsNot Nothing) Then
                _reviewTypeEnum = value
                _items = Nothing
                OnPropertyChanged("ReviewTypeEnum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double.Equals treats 2 and 2.0 as the same value, so that assignment raises nothing. A value
    ''' of 2.0000001 counts as a change.
    ''' </summary>
    Public Overridable Property BogofQtyRequired() As Double
        Get
            Return _bogofQtyRequired
        End Get
        Set(ByVal value As Double)
            If (CObj(_bogofQtyRequired) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _bogofQtyRequired.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_bogofQtyRequired) IsNot Nothing) Then
                _bogofQtyRequired = value
                _items = Nothing
                OnPropertyChanged("BogofQtyRequired")
            End If
        End Set
    End Property

    Public Overridable Property AllCustomers() As Boolean
        Get
            Return _allCustomers
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_allCustomers) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _allCustomers.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_allCustomers) IsNot Nothing) Then
                _allCustomers = value
                _items = Nothing
                OnPropertyChanged("AllCustomers")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting DiscountPercent does not reset DiscountAmount, and the reverse also holds, so both
    ''' can carry nonzero values at the same time.
    ''' </summary>
    Public Overridable Property DiscountPercent() As Double
        Get
            Return _discountPercent
        End Get
        Set(ByVal value As Double)
            If (CObj(_discountPercent) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _discountPercent.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_discountPercent) IsNot Nothing) Then
                _discountPercent = value
                _items = Nothing
                OnPropertyChanged("DiscountPercent")
            End If
        End Set
    End Property

    Public Overridable Property DiscountAmount() As Double
        Get
            Return _discountAmount
        End Get
        Set(ByVal value As Double)
            If (CObj(_discountAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _discountAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_discountAmount) IsNot Nothing) Then
                _discountAmount = value
                _items = Nothing
                OnPropertyChanged("DiscountAmount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This flag is separate from the two discount values and is notified on its own. Toggling it
    ''' leaves DiscountPercent and DiscountAmount untouched.
    ''' </summary>
    Public Overridable Property DiscountIsImmediate() As Boolean
        Get
            Return _discountIsImmediate
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_discountIsImmediate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _discountIsImmediate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_discountIsImmediate) IsNot Nothing) Then
                _discountIsImmediate = value
                _items = Nothing
                OnPropertyChanged("DiscountIsImmediate")
            End If
        End Set
    End Property

    Public Overridable Property FixedValue() As Double
        Get
            Return _fixedValue
        End Get
        Set(ByVal value As Double)
            If (CObj(_fixedValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _fixedValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fixedValue) IsNot Nothing) Then
                _fixedValue = value
                _items = Nothing
                OnPropertyChanged("FixedValue")
            End If
        End Set
    End Property

    Public Overridable Property EntityOnly() As Boolean
        Get
            Return _entityOnly
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_entityOnly) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityOnly.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityOnly) IsNot Nothing) Then
                _entityOnly = value
                _items = Nothing
                OnPropertyChanged("EntityOnly")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpsellVisits and UpsellDays are separate Integers with no check between them. Each change
    ''' raises its own notification.
    ''' </summary>
    Public Overridable Property UpsellVisits() As Integer
        Get
            Return _upsellVisits
        End Get
        Set(ByVal value As Integer)
            If (CObj(_upsellVisits) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _upsellVisits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_upsellVisits) IsNot Nothing) Then
                _upsellVisits = value
                _items = Nothing
                OnPropertyChanged("UpsellVisits")
            End If
        End Set
    End Property

    Public Overridable Property UpsellDays() As Integer
        Get
            Return _upsellDays
        End Get
        Set(ByVal value As Integer)
            If (CObj(_upsellDays) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _upsellDays.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_upsellDays) IsNot Nothing) Then
                _upsellDays = value
                _items = Nothing
                OnPropertyChanged("UpsellDays")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With the Double.Equals test, a value computed as 0.1 + 0.2 differs from 0.3. Assigning it
    ''' over a stored 0.3 therefore counts as a change.
    ''' </summary>
    Public Overridable Property VoucherValue() As Double
        Get
            Return _voucherValue
        End Get
        Set(ByVal value As Double)
            If (CObj(_voucherValue) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherValue.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherValue) IsNot Nothing) Then
                _voucherValue = value
                _items = Nothing
                OnPropertyChanged("VoucherValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' VoucherAggregate and VoucherAllowPartRedeem are independent flags; setting one never changes
    ''' the other.
    ''' </summary>
    Public Overridable Property VoucherAggregate() As Boolean
        Get
            Return _voucherAggregate
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_voucherAggregate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherAggregate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherAggregate) IsNot Nothing) Then
                _voucherAggregate = value
                _items = Nothing
                OnPropertyChanged("VoucherAggregate")
            End If
        End Set
    End Property

    Public Overridable Property VoucherAllowPartRedeem() As Boolean
        Get
            Return _voucherAllowPartRedeem
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_voucherAllowPartRedeem) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _voucherAllowPartRedeem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_voucherAllowPartRedeem) IsNot Nothing) Then
                _voucherAllowPartRedeem = value
                _items = Nothing
                OnPropertyChanged("VoucherAllowPartRedeem")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing in this class sets DateCreated automatically. A new instance keeps Date.MinValue
    ''' until a caller assigns a value.
    ''' </summary>
    Public Overridable Property DateCreated() As Date
        Get
            Return _dateCreated
        End Get
        Set(ByVal value As Date)
            If (CObj(_dateCreated) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateCreated.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateCreated) IsNot Nothing) Then
                _dateCreated = value
                _items = Nothing
                OnPropertyChanged("DateCreated")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The other setters do not refresh DateModified. A caller that wants it to track edits has to
    ''' assign it, which itself clears the cache and raises "DateModified".
    ''' </summary>
    Public Overridable Property DateModified() As Date
        Get
            Return _dateModified
        End Get
        Set(ByVal value As Date)
            If (CObj(_dateModified) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateModified.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateModified) IsNot Nothing) Then
                _dateModified = value
                _items = Nothing
                OnPropertyChanged("DateModified")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Active is a plain flag that does not consult StartDate or EndDate. A scheme can be Active
    ''' with an end date already past.
    ''' </summary>
    Public Overridable Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_active) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _active.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_active) IsNot Nothing) Then
                _active = value
                _items = Nothing
                OnPropertyChanged("Active")
            End If
        End Set
    End Property

    ''' <summary>
    ''' BrandID is an Integer, unlike the Long IDs, so the reader and dictionary loaders fall back
    ''' to Integer.MinValue for it.
    ''' </summary>
    Public Overridable Property BrandID() As Integer
        Get
            Return _brandID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_brandID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _brandID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_brandID) IsNot Nothing) Then
                _brandID = value
                _items = Nothing
                OnPropertyChanged("BrandID")
            End If
        End Set
    End Property

    Public Overridable Property ImmediateLevelUpgrade() As Boolean
        Get
            Return _immediateLevelUpgrade
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_immediateLevelUpgrade) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _immediateLevelUpgrade.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_immediateLevelUpgrade) IsNot Nothing) Then
                _immediateLevelUpgrade = value
                _items = Nothing
                OnPropertyChanged("ImmediateLevelUpgrade")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The sender is kept as an opaque string with no format check. Like the other strings, a
    ''' missing value is Nothing or String.Empty depending on the loading constructor.
    ''' </summary>
    Public Overridable Property EmailSender() As String
        Get
            Return _emailSender
        End Get
        Set(ByVal value As String)
            If (_emailSender Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _emailSender.Equals(value)) OrElse (value Is Nothing AndAlso _emailSender IsNot Nothing) Then
                _emailSender = value
                _items = Nothing
                OnPropertyChanged("EmailSender")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because the parameter is a Short, a caller holding an Integer must convert it explicitly
    ''' under Option Strict On. A value outside -32768 to 32767 then fails in that conversion,
    ''' before this setter runs.
    ''' </summary>
    Public Overridable Property CardExpiryPeriodType() As Short
        Get
            Return _cardExpiryPeriodType
        End Get
        Set(ByVal value As Short)
            If (CObj(_cardExpiryPeriodType) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cardExpiryPeriodType.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cardExpiryPeriodType) IsNot Nothing) Then
                _cardExpiryPeriodType = value
                _items = Nothing
                OnPropertyChanged("CardExpiryPeriodType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' CardExpiryPeriodCount pairs with CardExpiryPeriodType. As with the other period pairs, each
    ''' half is set and notified on its own.
    ''' </summary>
    Public Overridable Property CardExpiryPeriodCount() As Integer
        Get
            Return _cardExpiryPeriodCount
        End Get
        Set(ByVal value As Integer)
            If (CObj(_cardExpiryPeriodCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cardExpiryPeriodCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cardExpiryPeriodCount) IsNot Nothing) Then
                _cardExpiryPeriodCount = value
                _items = Nothing
                OnPropertyChanged("CardExpiryPeriodCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Moving between MultipleRegisteredSingleLive and any other value flips AllowDormantCards, but
    ''' only "MultiCardUsageEnum" is notified. A listener watching AllowDormantCards is not told.
    ''' </summary>
    Public Overridable Property MultiCardUsageEnum() As MultiCardUsage
        Get
            Return _multiCardUsageEnum
        End Get
        Set(ByVal value As MultiCardUsage)
            If (CObj(_multiCardUsageEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _multiCardUsageEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_multiCardUsageEnum) IsNot Nothing) Then
                _multiCardUsageEnum = value
                _items = Nothing
                OnPropertyChanged("MultiCardUsageEnum")
            End If
        End Set
    End Property

    ''' <summary>
    ''' MultiRegistrationBenefits is independent of MultiCardUsageEnum; neither setter changes the
    ''' other.
    ''' </summary>
    Public Overridable Property MultiRegistrationBenefits() As Boolean
        Get
            Return _multiRegistrationBenefits
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_multiRegistrationBenefits) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _multiRegistrationBenefits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_multiRegistrationBenefits) IsNot Nothing) Then
                _multiRegistrationBenefits = value
                _items = Nothing
                OnPropertyChanged("MultiRegistrationBenefits")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its initializer or the language default. Numbers are 0, Booleans
    ''' False, strings Nothing and dates Date.MinValue. This differs from Empty, which uses
    ''' MinValue sentinels, MxConstants.DATETIME_NULL and String.Empty, so a new instance is not
    ''' equal field-for-field to Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly in declaration order. No change events are raised, no values are
    ''' checked, and string arguments are stored as given, including Nothing. A new field must
    ''' be added here, to both loading constructors, to the copy constructor, to Items, to Empty
    ''' and to PropertyInformation to stay consistent.
    ''' </summary>
    Public Sub New(ByVal newLoyaltySchemeID As Long, ByVal schemeName As String, ByVal schemeTypeEnum As SchemeType, ByVal startDate As Date, ByVal endDate As Date, ByVal schemeMessage As String, ByVal defaultAdd As Boolean, ByVal defaultScheme As Boolean, ByVal currencyID As Long, ByVal voucherLogoNumber As Integer, ByVal pointsLimit As Double, ByVal voucherFormat As String, ByVal pointsRoundingEnum As PointsRounding, ByVal voucherCreationEnum As LoyaltyVoucherCreationPeriod, ByVal voucherCreationValue As Integer, ByVal voucherExpiryEnum As LoyaltyPeriod, ByVal voucherExpiryValue As Integer, ByVal reviewPeriodEnum As LoyaltyReviewPeriod, ByVal reviewPeriodValue As Integer, ByVal reviewPeriodMonth As Integer, ByVal reviewPeriodDay As Integer, ByVal reviewPeriodIsMonthEnd As Boolean, ByVal pointExpiryEnum As LoyaltyPeriod, ByVal pointExpiryValue As Integer, ByVal anniversaryTypeEnum As AnniversaryType, ByVal anniversaryOffset As Integer, ByVal anniversaryLength As Integer, ByVal reviewTypeEnum As ReviewType, ByVal bogofQtyRequired As Double, ByVal allCustomers As Boolean, ByVal discountPercent As Double, ByVal discountAmount As Double, ByVal discountIsImmediate As Boolean, ByVal fixedValue As Double, ByVal entityOnly As Boolean, ByVal upsellVisits As Integer, ByVal upsellDays As Integer, ByVal voucherValue As Double, ByVal voucherAggregate As Boolean, ByVal voucherAllowPartRedeem As Boolean, ByVal dateCreated As Date, ByVal dateModified As Date, ByVal active As Boolean, ByVal brandID As Integer, ByVal immediateLevelUpgrade As Boolean, ByVal emailSender As String, ByVal cardExpiryPeriodType As Short, ByVal cardExpiryPeriodCount As Integer, ByVal multiCardUsageEnum As MultiCardUsage, ByVal multiRegistrationBenefits As Boolean)
        ' The parameters follow the field declaration order one for one. Because the setters are
        ' bypassed, _items is still Nothing afterwards, and the first read of Items builds the
        ' dictionary from these arguments.
        _newLoyaltySchemeID = newLoyaltySchemeID
        _schemeName = schemeName
        _schemeTypeEnum = schemeTypeEnum
        _startDate = startDate
        _endDate = endDate
        _schemeMessage = schemeMessage
        _defaultAdd = defaultAdd
        _defaultScheme = defaultScheme
        _currencyID = currencyID
        _voucherLogoNumber = voucherLogoNumber
        _pointsLimit = pointsLimit
        _voucherFormat = voucherFormat
        ' The enum arguments overwrite the field initializers. PointsRounding.Down and the other
        ' starting enum values hold here only if the caller passes them.
        _pointsRoundingEnum = pointsRoundingEnum
        _voucherCreationEnum = voucherCreationEnum
        _voucherCreationValue = voucherCreationValue
        _voucherExpiryEnum = voucherExpiryEnum
        _voucherExpiryValue = voucherExpiryValue
        _reviewPeriodEnum = reviewPeriodEnum
        _reviewPeriodValue = reviewPeriodValue
        _reviewPeriodMonth = reviewPeriodMonth
        _reviewPeriodDay = reviewPeriodDay
        _reviewPeriodIsMonthEnd = reviewPeriodIsMonthEnd
        _pointExpiryEnum = pointExpiryEnum
        _pointExpiryValue = pointExpiryValue
        _anniversaryTypeEnum = anniversaryTypeEnum
        _anniversaryOffset = anniversaryOffset
        _anniversaryLength = anniversaryLength
        _reviewTypeEnum = reviewTypeEnum
        _bogofQtyRequired = bogofQtyRequired
        _allCustomers = allCustomers
        _discountPercent = discountPercent
        _discountAmount = discountAmount
        _discountIsImmediate = discountIsImmediate
        _fixedValue = fixedValue
        _entityOnly = entityOnly
        _upsellVisits = upsellVisits
        _upsellDays = upsellDays
        _voucherValue = voucherValue
        _voucherAggregate = voucherAggregate
        _voucherAllowPartRedeem = voucherAllowPartRedeem
        _dateCreated = dateCreated
        _dateModified = dateModified
        _active = active
        _brandID = brandID
        _immediateLevelUpgrade = immediateLevelUpgrade
        _emailSender = emailSender
        _cardExpiryPeriodType = cardExpiryPeriodType
        _cardExpiryPeriodCount = cardExpiryPeriodCount
        _multiCardUsageEnum = multiCardUsageEnum
        _multiRegistrationBenefits = multiRegistrationBenefits
    End Sub

    ''' <summary>
    ''' Only the row the reader is already on is read, and this constructor does not call Read. The
    ''' caller must advance the reader to a row before constructing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegating keeps a single loading path for both reader overloads. Only whether the
        ' reader is closed afterwards differs.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Fields are set directly, not through the properties, so loading raises no
    ''' OnPropertyChanged and leaves _items as Nothing. Each field is read from the reader's
    ''' current row by a column named like its property. The last argument is the value used
    ''' when the helper yields none. The fallbacks match Empty, except strings, which fall back
    ''' to Nothing here rather than String.Empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' A row without a usable NewLoyaltySchemeID gives Long.MinValue. Key then returns
        ' -9223372036854775808 for that instance.
        _newLoyaltySchemeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "NewLoyaltySchemeID", Long.MinValue)
        ' After a reader load with no value, calling a String member such as SchemeName.Length on
        ' this instance throws NullReferenceException, because the field holds Nothing.
        _schemeName = DataHelper.TryGetValueFromReader(Of String)(reader, "SchemeName", Nothing)
        ' CType(0, SchemeType) is the enum's zero value whether or not the enum names a member
        ' with that number. It is also what the field holds under New(), so this fallback and a
        ' new instance agree.
        _schemeTypeEnum = DataHelper.TryGetValueFromReader(Of SchemeType)(reader, "SchemeTypeEnum", CType(0, SchemeType))
        ' Both dates fall back to MxConstants.DATETIME_NULL. A record lacking both therefore has
        ' StartDate equal to EndDate.
        _startDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL)
        _schemeMessage = DataHelper.TryGetValueFromReader(Of String)(reader, "SchemeMessage", Nothing)
        _defaultAdd = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DefaultAdd", False)
        _defaultScheme = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DefaultScheme", False)
        _currencyID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CurrencyID", Long.MinValue)
        ' Integer fields fall back to Integer.MinValue, -2147483648, the same value Empty uses.
        ' Comparing a loaded field with Empty's matching property tells a fallback from a real
        ' value, as long as no stored row holds that number itself.
        _voucherLogoNumber = DataHelper.TryGetValueFromReader(Of Integer)(reader, "VoucherLogoNumber", Integer.MinValue)
        ' Double fields fall back to Double.MinValue, not 0.0, so a stored limit of 0 and a
        ' missing limit load as different values.
        _pointsLimit = DataHelper.TryGetValueFromReader(Of Double)(reader, "PointsLimit", Double.MinValue)
        _voucherFormat = DataHelper.TryGetValueFromReader(Of String)(reader, "VoucherFormat", Nothing)
        ' The enum fallbacks are the same members as the field initializers. A row missing
        ' PointsRoundingEnum therefore loads as Down, exactly as a New() instance starts.
        _pointsRoundingEnum = DataHelper.TryGetValueFromReader(Of PointsRounding)(reader, "PointsRoundingEnum", PointsRounding.Down)
        _voucherCreationEnum = DataHelper.TryGetValueFromReader(Of LoyaltyVoucherCreationPeriod)(reader, "VoucherCreationEnum", LoyaltyVoucherCreationPeriod.Immediate)
        _voucherCreationValue = DataHelper.TryGetValueFromReader(Of Integer)(reader, "VoucherCreationValue", Integer.MinValue)
        _voucherExpiryEnum = DataHelper.TryGetValueFromReader(Of LoyaltyPeriod)(reader, "VoucherExpiryEnum", LoyaltyPeriod.Month)
        _voucherExpiryValue = DataHelper.TryGetValueFromReader(Of Integer)(reader, "VoucherExpiryValue", Integer.MinValue)
        _reviewPeriodEnum = DataHelper.TryGetValueFromReader(Of LoyaltyReviewPeriod)(reader, "ReviewPeriodEnum", LoyaltyReviewPeriod.Month)
        _reviewPeriodValue = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ReviewPeriodValue", Integer.MinValue)
        _reviewPeriodMonth = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ReviewPeriodMonth", Integer.MinValue)
        _reviewPeriodDay = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ReviewPeriodDay", Integer.MinValue)
        ' Booleans fall back to False, which is also their default. A missing flag cannot be told
        ' apart from a stored False.
        _reviewPeriodIsMonthEnd = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ReviewPeriodIsMonthEnd", False)
        _pointExpiryEnum = DataHelper.TryGetValueFromReader(Of LoyaltyPeriod)(reader, "PointExpiryEnum", LoyaltyPeriod.Month)
        _pointExpiryValue = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PointExpiryValue", Integer.MinValue)
        _anniversaryTypeEnum = DataHelper.TryGetValueFromReader(Of AnniversaryType)(reader, "AnniversaryTypeEnum", AnniversaryType.FromDateJoined)
        _anniversaryOffset = DataHelper.TryGetValueFromReader(Of Integer)(reader, "AnniversaryOffset", Integer.MinValue)
        _anniversaryLength = DataHelper.TryGetValueFromReader(Of Integer)(reader, "AnniversaryLength", Integer.MinValue)
        _reviewTypeEnum = DataHelper.TryGetValueFromReader(Of ReviewType)(reader, "ReviewTypeEnum", ReviewType.NotSet)
        _bogofQtyRequired = DataHelper.TryGetValueFromReader(Of Double)(reader, "BogofQtyRequired", Double.MinValue)
        _allCustomers = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "AllCustomers", False)
        _discountPercent = DataHelper.TryGetValueFromReader(Of Double)(reader, "DiscountPercent", Double.MinValue)
        _discountAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "DiscountAmount", Double.MinValue)
        _discountIsImmediate = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "DiscountIsImmediate", False)
        _fixedValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "FixedValue", Double.MinValue)
        _entityOnly = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EntityOnly", False)
        _upsellVisits = DataHelper.TryGetValueFromReader(Of Integer)(reader, "UpsellVisits", Integer.MinValue)
        _upsellDays = DataHelper.TryGetValueFromReader(Of Integer)(reader, "UpsellDays", Integer.MinValue)
        _voucherValue = DataHelper.TryGetValueFromReader(Of Double)(reader, "VoucherValue", Double.MinValue)
        _voucherAggregate = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "VoucherAggregate", False)
        _voucherAllowPartRedeem = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "VoucherAllowPartRedeem", False)
        _dateCreated = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateCreated", MxConstants.DATETIME_NULL)
        _dateModified = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateModified", MxConstants.DATETIME_NULL)
        _active = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Active", False)
        _brandID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "BrandID", Integer.MinValue)
        _immediateLevelUpgrade = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "ImmediateLevelUpgrade", False)
        _emailSender = DataHelper.TryGetValueFromReader(Of String)(reader, "EmailSender", Nothing)
        ' The Short fallback is Short.MinValue, -32768, of the field's own type, so no narrowing
        ' conversion is needed under Option Strict On.
        _cardExpiryPeriodType = DataHelper.TryGetValueFromReader(Of Short)(reader, "CardExpiryPeriodType", Short.MinValue)
        _cardExpiryPeriodCount = DataHelper.TryGetValueFromReader(Of Integer)(reader, "CardExpiryPeriodCount", Integer.MinValue)

        'Multi card usage
        _multiCardUsageEnum = DataHelper.TryGetValueFromReader(Of MultiCardUsage)(reader, "MultiCardUsageEnum", MultiCardUsage.MultipleRegistered)
        ' This is the last column read. When closeAfterRead is True the reader is closed only
        ' after this line, so every column above is read while the reader is still open.
        _multiRegistrationBenefits = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "MultiRegistrationBenefits", False)

        ' With the one-argument overload the reader is closed after this single row, so it
        ' cannot be advanced to further rows. Code that builds one instance per row of a
        ' result set must pass False and close the reader itself.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Same field-by-field load as the reader constructor, keyed by property name. No change
    ''' events are raised and the cache stays empty. String fields fall back to String.Empty
    ''' here, not Nothing, so a missing key gives different string values depending on which
    ''' constructor loaded the record.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Keys are the property names, the same strings the reader constructor uses as column
        ' names. The parameter is the non-generic IDictionary, so its keys and values are typed
        ' Object.
        _newLoyaltySchemeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "NewLoyaltySchemeID", Long.MinValue)
        ' An absent SchemeName key gives String.Empty, so SchemeName.Length is 0 here. After a
        ' reader load of the same missing value, the same call would throw.
        _schemeName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SchemeName", String.Empty)
        ' SchemeType falls back to its zero value here as well, so both loaders and New() agree on
        ' this field.
        _schemeTypeEnum = DataHelper.TryGetValueFromDictionary(Of SchemeType)(dictionary, "SchemeTypeEnum", CType(0, SchemeType))
        _startDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", MxConstants.DATETIME_NULL)
        _endDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", MxConstants.DATETIME_NULL)
        _schemeMessage = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SchemeMessage", String.Empty)
        _defaultAdd = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DefaultAdd", False)
        _defaultScheme = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DefaultScheme", False)
        _currencyID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CurrencyID", Long.MinValue)
        _voucherLogoNumber = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "VoucherLogoNumber", Integer.MinValue)
        _pointsLimit = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "PointsLimit", Double.MinValue)
        _voucherFormat = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VoucherFormat", String.Empty)
        _pointsRoundingEnum = DataHelper.TryGetValueFromDictionary(Of PointsRounding)(dictionary, "PointsRoundingEnum", PointsRounding.Down)
        _voucherCreationEnum = DataHelper.TryGetValueFromDictionary(Of LoyaltyVoucherCreationPeriod)(dictionary, "VoucherCreationEnum", LoyaltyVoucherCreationPeriod.Immediate)
        _voucherCreationValue = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "VoucherCreationValue", Integer.MinValue)
        _voucherExpiryEnum = DataHelper.TryGetValueFromDictionary(Of LoyaltyPeriod)(dictionary, "VoucherExpiryEnum", LoyaltyPeriod.Month)
        _voucherExpiryValue = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "VoucherExpiryValue", Integer.MinValue)
        _reviewPeriodEnum = DataHelper.TryGetValueFromDictionary(Of LoyaltyReviewPeriod)(dictionary, "ReviewPeriodEnum", LoyaltyReviewPeriod.Month)
        _reviewPeriodValue = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ReviewPeriodValue", Integer.MinValue)
        _reviewPeriodMonth = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ReviewPeriodMonth", Integer.MinValue)
        _reviewPeriodDay = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ReviewPeriodDay", Integer.MinValue)
        _reviewPeriodIsMonthEnd = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReviewPeriodIsMonthEnd", False)
        _pointExpiryEnum = DataHelper.TryGetValueFromDictionary(Of LoyaltyPeriod)(dictionary, "PointExpiryEnum", LoyaltyPeriod.Month)
        _pointExpiryValue = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PointExpiryValue", Integer.MinValue)
        _anniversaryTypeEnum = DataHelper.TryGetValueFromDictionary(Of AnniversaryType)(dictionary, "AnniversaryTypeEnum", AnniversaryType.FromDateJoined)
        _anniversaryOffset = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "AnniversaryOffset", Integer.MinValue)
        _anniversaryLength = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "AnniversaryLength", Integer.MinValue)
        _reviewTypeEnum = DataHelper.TryGetValueFromDictionary(Of ReviewType)(dictionary, "ReviewTypeEnum", ReviewType.NotSet)
        _bogofQtyRequired = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "BogofQtyRequired", Double.MinValue)
        _allCustomers = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "AllCustomers", False)
        _discountPercent = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DiscountPercent", Double.MinValue)
        _discountAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DiscountAmount", Double.MinValue)
        _discountIsImmediate = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "DiscountIsImmediate", False)
        _fixedValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FixedValue", Double.MinValue)
        _entityOnly = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EntityOnly", False)
        _upsellVisits = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "UpsellVisits", Integer.MinValue)
        _upsellDays = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "UpsellDays", Integer.MinValue)
        _voucherValue = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VoucherValue", Double.MinValue)
        _voucherAggregate = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "VoucherAggregate", False)
        _voucherAllowPartRedeem = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "VoucherAllowPartRedeem", False)
        _dateCreated = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateCreated", MxConstants.DATETIME_NULL)
        _dateModified = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateModified", MxConstants.DATETIME_NULL)
        _active = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
        _brandID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "BrandID", Integer.MinValue)
        _immediateLevelUpgrade = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "ImmediateLevelUpgrade", False)
        ' The String.Empty fallback matches Empty's EmailSender. A dictionary without this key
        ' gives the same EmailSender as Empty.
        _emailSender = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmailSender", String.Empty)
        _cardExpiryPeriodType = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "CardExpiryPeriodType", Short.MinValue)
        _cardExpiryPeriodCount = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "CardExpiryPeriodCount", Integer.MinValue)

        'Multi card usage
        _multiCardUsageEnum = DataHelper.TryGetValueFromDictionary(Of MultiCardUsage)(dictionary, "MultiCardUsageEnum", MultiCardUsage.MultipleRegistered)
        ' Unlike the reader constructor there is no closing step, so this overload needs no
        ' closeAfterRead flag.
        _multiRegistrationBenefits = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "MultiRegistrationBenefits", False)

    End Sub

    ''' <summary>
    ''' Copies through the properties rather than the fields. Each assignment that differs from
    ''' this new instance's initial field value raises OnPropertyChanged and clears _items. Only
    ''' the properties declared in this class are copied. A Nothing source throws
    ''' NullReferenceException at the first line.
    ''' </summary>
    Public Sub New(ByVal source As LoyaltySchemeClass)
        ' A value equal to the field's initial value raises no event. For example, a source
        ' with PointsRoundingEnum = Down matches the initializer, so that property stays
        ' silent while differing ones fire.
        NewLoyaltySchemeID = source.NewLoyaltySchemeID
        ' Going through the setter, a source holding Nothing leaves the new Nothing field silent.
        ' A source holding "" raises a change, because the new field starts as Nothing.
        SchemeName = source.SchemeName
        SchemeTypeEnum = source.SchemeTypeEnum
        ' The new instance's StartDate is Date.MinValue. A source at Date.MinValue copies
        ' silently, while any other date, including MxConstants.DATETIME_NULL if it differs,
        ' raises "StartDate".
        StartDate = source.StartDate
        EndDate = source.EndDate
        SchemeMessage = source.SchemeMessage
        DefaultAdd = source.DefaultAdd
        DefaultScheme = source.DefaultScheme
        CurrencyID = source.CurrencyID
        VoucherLogoNumber = source.VoucherLogoNumber
        ' A fresh instance holds 0.0 here. A source at 0.0 copies silently, while a source at
        ' Double.MinValue from a fallback load raises a change.
        PointsLimit = source.PointsLimit
        VoucherFormat = source.VoucherFormat
        PointsRoundingEnum = source.PointsRoundingEnum
        VoucherCreationEnum = source.VoucherCreationEnum
        VoucherCreationValue = source.VoucherCreationValue
        VoucherExpiryEnum = source.VoucherExpiryEnum
        VoucherExpiryValue = source.VoucherExpiryValue
        ReviewPeriodEnum = source.ReviewPeriodEnum
        ReviewPeriodValue = source.ReviewPeriodValue
        ReviewPeriodMonth = source.ReviewPeriodMonth
        ReviewPeriodDay = source.ReviewPeriodDay
        ReviewPeriodIsMonthEnd = source.ReviewPeriodIsMonthEnd
        PointExpiryEnum = source.PointExpiryEnum
        PointExpiryValue = source.PointExpiryValue
        AnniversaryTypeEnum = source.AnniversaryTypeEnum
        AnniversaryOffset = source.AnniversaryOffset
        AnniversaryLength = source.AnniversaryLength
        ReviewTypeEnum = source.ReviewTypeEnum
        BogofQtyRequired = source.BogofQtyRequired
        AllCustomers = source.AllCustomers
        DiscountPercent = source.DiscountPercent
        DiscountAmount = source.DiscountAmount
        DiscountIsImmediate = source.DiscountIsImmediate
        FixedValue = source.FixedValue
        EntityOnly = source.EntityOnly
        UpsellVisits = source.UpsellVisits
        UpsellDays = source.UpsellDays
        VoucherValue = source.VoucherValue
        VoucherAggregate = source.VoucherAggregate
        VoucherAllowPartRedeem = source.VoucherAllowPartRedeem
        ' DateCreated and DateModified are taken from the source, so the copy carries the source's
        ' timestamps rather than new ones.
        DateCreated = source.DateCreated
        DateModified = source.DateModified
        ' Active is copied as is, so a copy of an inactive scheme is inactive too.
        Active = source.Active
        BrandID = source.BrandID
        ImmediateLevelUpgrade = source.ImmediateLevelUpgrade
        EmailSender = source.EmailSender
        CardExpiryPeriodType = source.CardExpiryPeriodType
        CardExpiryPeriodCount = source.CardExpiryPeriodCount

        'Multi card usage
        MultiCardUsageEnum = source.MultiCardUsageEnum
        ' After this line every field declared here matches the source, but _items is still
        ' Nothing. The copy's first read of Items builds its own dictionary rather than sharing
        ' the source's.
        MultiRegistrationBenefits = source.MultiRegistrationBenefits
    End Sub

    ''' <summary>
    ''' Excluded from XML serialization because it is derived entirely from the other fields.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily and kept until a setter clears it. The dictionary holds boxed
            ' copies of the fields taken at build time, so it does not follow later field
            ' changes on its own. Dictionary.Add throws ArgumentException on a repeated key,
            ' so a duplicated name here fails on the first read of Items.
            If _items Is Nothing Then
                ' The dictionary uses the default String comparer, which is ordinal and
                ' case-sensitive. Looking up "schemeName" does not find the "SchemeName" entry,
                ' and the indexer throws KeyNotFoundException.
                _items = New Dictionary(Of String, Object)
                ' Keys are the property names, in the same order as PropertyInformation. That
                ' gives 50 entries, one per backing field, excluding _empty and _items.
                _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                ' String fields may be Nothing, and Dictionary accepts Nothing as a value. The key
                ' is present with a Nothing value rather than left out.
                _items.Add("SchemeName", _schemeName)
                ' Enum fields are boxed as their enum type, so Items("SchemeTypeEnum").GetType()
                ' reports SchemeType, not Integer.
                _items.Add("SchemeTypeEnum", _schemeTypeEnum)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("SchemeMessage", _schemeMessage)
                _items.Add("DefaultAdd", _defaultAdd)
                _items.Add("DefaultScheme", _defaultScheme)
                _items.Add("CurrencyID", _currencyID)
                _items.Add("VoucherLogoNumber", _voucherLogoNumber)
                ' A fallback-loaded record puts Double.MinValue here. Consumers of Items see the
                ' marker value, not a missing entry.
                _items.Add("PointsLimit", _pointsLimit)
                _items.Add("VoucherFormat", _voucherFormat)
                _items.Add("PointsRoundingEnum", _pointsRoundingEnum)
                _items.Add("VoucherCreationEnum", _voucherCreationEnum)
                _items.Add("VoucherCreationValue", _voucherCreationValue)
                _items.Add("VoucherExpiryEnum", _voucherExpiryEnum)
                _items.Add("VoucherExpiryValue", _voucherExpiryValue)
                _items.Add("ReviewPeriodEnum", _reviewPeriodEnum)
                _items.Add("ReviewPeriodValue", _reviewPeriodValue)
                _items.Add("ReviewPeriodMonth", _reviewPeriodMonth)
                _items.Add("ReviewPeriodDay", _reviewPeriodDay)
                _items.Add("ReviewPeriodIsMonthEnd", _reviewPeriodIsMonthEnd)
                _items.Add("PointExpiryEnum", _pointExpiryEnum)
                _items.Add("PointExpiryValue", _pointExpiryValue)
                _items.Add("AnniversaryTypeEnum", _anniversaryTypeEnum)
                _items.Add("AnniversaryOffset", _anniversaryOffset)
                _items.Add("AnniversaryLength", _anniversaryLength)
                _items.Add("ReviewTypeEnum", _reviewTypeEnum)
                _items.Add("BogofQtyRequired", _bogofQtyRequired)
                _items.Add("AllCustomers", _allCustomers)
                _items.Add("DiscountPercent", _discountPercent)
                _items.Add("DiscountAmount", _discountAmount)
                _items.Add("DiscountIsImmediate", _discountIsImmediate)
                _items.Add("FixedValue", _fixedValue)
                _items.Add("EntityOnly", _entityOnly)
                _items.Add("UpsellVisits", _upsellVisits)
                _items.Add("UpsellDays", _upsellDays)
                _items.Add("VoucherValue", _voucherValue)
                _items.Add("VoucherAggregate", _voucherAggregate)
                _items.Add("VoucherAllowPartRedeem", _voucherAllowPartRedeem)
                _items.Add("DateCreated", _dateCreated)
                _items.Add("DateModified", _dateModified)
                _items.Add("Active", _active)
                _items.Add("BrandID", _brandID)
                _items.Add("ImmediateLevelUpgrade", _immediateLevelUpgrade)
                _items.Add("EmailSender", _emailSender)
                ' This value is boxed as a Short, so DirectCast must unbox it as Short. DirectCast
                ' to Integer throws InvalidCastException.
                _items.Add("CardExpiryPeriodType", _cardExpiryPeriodType)
                _items.Add("CardExpiryPeriodCount", _cardExpiryPeriodCount)

                'Multi card usage
                _items.Add("MultiCardUsageEnum", _multiCardUsageEnum)
                _items.Add("MultiRegistrationBenefits", _multiRegistrationBenefits)

            End If

            ' The cached dictionary itself is returned, not a copy. An entry a caller changes in
            ' it stays visible to later reads of Items until some setter clears the cache.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Nothing means no cache. The loading constructors leave it Nothing, and every setter
    ''' resets it after a change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Built on first use and then the same instance is returned on every call. Changing a
    ''' property on it changes what every later caller of Empty sees. Its values match the
    ''' dictionary constructor's fallbacks: MinValue for numbers, MxConstants.DATETIME_NULL for
    ''' dates, String.Empty for strings, and the field initializers for enums.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As LoyaltySchemeClass
        Get
            ' Only the first read builds the instance. Nothing in this class sets _empty back to
            ' Nothing, so later reads return the stored object.
            If _empty Is Nothing Then
                ' The instance starts from New(), so each assignment below is compared with the
                ' field initializers and language defaults. Only assignments that differ from
                ' those raise a notification.
                Dim emptyInstance As New LoyaltySchemeClass()
                ' The values are set through the properties, so building Empty raises
                ' OnPropertyChanged on the new instance for every value that differs from the
                ' field's initial state.
                With emptyInstance
                    ' Long.MinValue differs from the starting 0, so this raises
                    ' "NewLoyaltySchemeID". Empty.Key is therefore -9223372036854775808.
                    .NewLoyaltySchemeID = Long.MinValue
                    ' The field starts as Nothing, so String.Empty counts as a change.
                    ' Empty.SchemeName is then "", while a reader-loaded record missing the column
                    ' has Nothing, so the two differ on this field.
                    .SchemeName = String.Empty
                    ' After New() the enum field already holds its zero value. This assignment
                    ' therefore changes nothing and raises no notification.
                    .SchemeTypeEnum = CType(0, SchemeType)
                    .StartDate = MxConstants.DATETIME_NULL
                    .EndDate = MxConstants.DATETIME_NULL
                    .SchemeMessage = String.Empty
                    ' False matches the starting value, so this and every other False assignment
                    ' below are silent.
                    .DefaultAdd = False
                    .DefaultScheme = False
                    .CurrencyID = Long.MinValue
                    .VoucherLogoNumber = Integer.MinValue
                    .PointsLimit = Double.MinValue
                    .VoucherFormat = String.Empty
                    ' Down equals the initializer, so this line is silent. Each enum line below
                    ' that repeats an initializer behaves the same way.
                    .PointsRoundingEnum = PointsRounding.Down
                    .VoucherCreationEnum = LoyaltyVoucherCreationPeriod.Immediate
                    .VoucherCreationValue = Integer.MinValue
                    .VoucherExpiryEnum = LoyaltyPeriod.Month
                    .VoucherExpiryValue = Integer.MinValue
                    .ReviewPeriodEnum = LoyaltyReviewPeriod.Month
                    .ReviewPeriodValue = Integer.MinValue
                    .ReviewPeriodMonth = Integer.MinValue
                    .ReviewPeriodDay = Integer.MinValue
                    .ReviewPeriodIsMonthEnd = False
                    .PointExpiryEnum = LoyaltyPeriod.Month
                    .PointExpiryValue = Integer.MinValue
                    .AnniversaryTypeEnum = AnniversaryType.FromDateJoined
                    .AnniversaryOffset = Integer.MinValue
                    .AnniversaryLength = Integer.MinValue
                    .ReviewTypeEnum = ReviewType.NotSet
                    .BogofQtyRequired = Double.MinValue
                    .AllCustomers = False
                    .DiscountPercent = Double.MinValue
                    .DiscountAmount = Double.MinValue
                    .DiscountIsImmediate = False
                    .FixedValue = Double.MinValue
                    .EntityOnly = False
                    .UpsellVisits = Integer.MinValue
                    .UpsellDays = Integer.MinValue
                    .VoucherValue = Double.MinValue
                    .VoucherAggregate = False
                    .VoucherAllowPartRedeem = False
                    .DateCreated = MxConstants.DATETIME_NULL
                    .DateModified = MxConstants.DATETIME_NULL
                    .Active = False
                    .BrandID = Integer.MinValue
                    .ImmediateLevelUpgrade = False
                    .EmailSender = String.Empty
                    ' Short.MinValue differs from the starting 0, so this raises
                    ' "CardExpiryPeriodType".
                    .CardExpiryPeriodType = Short.MinValue
                    .CardExpiryPeriodCount = Integer.MinValue
                    ' MultipleRegistered is the initializer, so this line is silent and
                    ' Empty.AllowDormantCards is False.
                    .MultiCardUsageEnum = MultiCardUsage.MultipleRegistered
                    .MultiRegistrationBenefits = False
                End With
                ' _empty is set only after every property above has been assigned. This getter
                ' never hands out the instance while some of its fields are still at their New()
                ' values.
                _empty = emptyInstance
            End If
            ' Every caller gets the same shared object. Comparing a record with Empty by reference
            ' tells only whether it is that object, not whether its values match Empty's.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call by looking up each property by name.
    ''' Type.GetProperty returns Nothing for a name that does not exist, so renaming a property
    ''' without updating its string here puts Nothing into the collection instead of failing at
    ''' compile time. The order matches Items.
    ''' </summary>
    Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection object is created on every call, so each caller receives its own
        ' collection.
        Dim propertyInfoCollection As New PropertyInfoCollection
        ' GetType(LoyaltySchemeClass) is fixed at compile time. For a subclass the lookups still
        ' resolve against this class, not the subclass's own type.
        Dim type As Type = GetType(LoyaltySchemeClass)
        ' GetProperty with only a name searches public instance and Shared properties,
        ' case-sensitively. "newloyaltyschemeid" would return Nothing.
        propertyInfoCollection.Add(type.GetProperty("NewLoyaltySchemeID"))
        propertyInfoCollection.Add(type.GetProperty("SchemeName"))
        propertyInfoCollection.Add(type.GetProperty("SchemeTypeEnum"))
        propertyInfoCollection.Add(type.GetProperty("StartDate"))
        propertyInfoCollection.Add(type.GetProperty("EndDate"))
        propertyInfoCollection.Add(type.GetProperty("SchemeMessage"))
        propertyInfoCollection.Add(type.GetProperty("DefaultAdd"))
        propertyInfoCollection.Add(type.GetProperty("DefaultScheme"))
        propertyInfoCollection.Add(type.GetProperty("CurrencyID"))
        propertyInfoCollection.Add(type.GetProperty("VoucherLogoNumber"))
        propertyInfoCollection.Add(type.GetProperty("PointsLimit"))
        propertyInfoCollection.Add(type.GetProperty("VoucherFormat"))
        propertyInfoCollection.Add(type.GetProperty("PointsRoundingEnum"))
        propertyInfoCollection.Add(type.GetProperty("VoucherCreationEnum"))
        propertyInfoCollection.Add(type.GetProperty("VoucherCreationValue"))
        propertyInfoCollection.Add(type.GetProperty("VoucherExpiryEnum"))
        propertyInfoCollection.Add(type.GetProperty("VoucherExpiryValue"))
        propertyInfoCollection.Add(type.GetProperty("ReviewPeriodEnum"))
        propertyInfoCollection.Add(type.GetProperty("ReviewPeriodValue"))
        propertyInfoCollection.Add(type.GetProperty("ReviewPeriodMonth"))
        propertyInfoCollection.Add(type.GetProperty("ReviewPeriodDay"))
        propertyInfoCollection.Add(type.GetProperty("ReviewPeriodIsMonthEnd"))
        propertyInfoCollection.Add(type.GetProperty("PointExpiryEnum"))
        propertyInfoCollection.Add(type.GetProperty("PointExpiryValue"))
        propertyInfoCollection.Add(type.GetProperty("AnniversaryTypeEnum"))
        propertyInfoCollection.Add(type.GetProperty("AnniversaryOffset"))
        propertyInfoCollection.Add(type.GetProperty("AnniversaryLength"))
        propertyInfoCollection.Add(type.GetProperty("ReviewTypeEnum"))
        propertyInfoCollection.Add(type.GetProperty("BogofQtyRequired"))
        propertyInfoCollection.Add(type.GetProperty("AllCustomers"))
        propertyInfoCollection.Add(type.GetProperty("DiscountPercent"))
        propertyInfoCollection.Add(type.GetProperty("DiscountAmount"))
        propertyInfoCollection.Add(type.GetProperty("DiscountIsImmediate"))
        propertyInfoCollection.Add(type.GetProperty("FixedValue"))
        propertyInfoCollection.Add(type.GetProperty("EntityOnly"))
        propertyInfoCollection.Add(type.GetProperty("UpsellVisits"))
        propertyInfoCollection.Add(type.GetProperty("UpsellDays"))
        propertyInfoCollection.Add(type.GetProperty("VoucherValue"))
        propertyInfoCollection.Add(type.GetProperty("VoucherAggregate"))
        propertyInfoCollection.Add(type.GetProperty("VoucherAllowPartRedeem"))
        propertyInfoCollection.Add(type.GetProperty("DateCreated"))
        propertyInfoCollection.Add(type.GetProperty("DateModified"))
        propertyInfoCollection.Add(type.GetProperty("Active"))
        propertyInfoCollection.Add(type.GetProperty("BrandID"))
        propertyInfoCollection.Add(type.GetProperty("ImmediateLevelUpgrade"))
        propertyInfoCollection.Add(type.GetProperty("EmailSender"))
        propertyInfoCollection.Add(type.GetProperty("CardExpiryPeriodType"))
        propertyInfoCollection.Add(type.GetProperty("CardExpiryPeriodCount"))

        'Multi card usage
        propertyInfoCollection.Add(type.GetProperty("MultiCardUsageEnum"))
        ' The collection ends with 50 entries in the same order as Items. AllowDormantCards,
        ' Items, Key and Empty are not listed.
        propertyInfoCollection.Add(type.GetProperty("MultiRegistrationBenefits"))

        Return propertyInfoCollection
    End Function

    ''' <summary>
    ''' The reader constructor uses the property names as column names, so the reader's column
    ''' set is the same list as the property set.
    ''' </summary>
    Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Because this calls PropertyInformation, each call also builds a new collection. Any name
        ' added there is treated as a reader column too.
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' Alias for NewLoyaltySchemeID. Changing that property changes the key. It reads through
    ''' the overridable property, so an override of NewLoyaltySchemeID also changes Key.
    ''' </summary>
    Public ReadOnly Property Key() As System.Int64
        Get
            ' For an instance made by New() this is 0. For one loaded without the column it is
            ' Long.MinValue, the same value Empty.Key returns.
            Return NewLoyaltySchemeID
        End Get
    End Property

End Class
