Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.BaseSystem.Customer
Imports Brinofen.Common.Data

''' <summary>
''' Holds one customer record as a flat set of fields. Each field sits behind an overridable
''' property whose setter raises a change notification through the base class and drops the cached
''' Items dictionary. A record can be built from positional values, a data reader row, a dictionary
''' or another record. These paths differ in their fallbacks, so a missing name can read as Nothing
''' on one path and String.Empty on another. Serializable includes every field, the Items cache and
''' Children among them, since none is excluded.
''' </summary>
<Serializable()> _
Public Class CustomerInformation
    Inherits Brinofen.Common.Domain.EntityBase

#Region "Constants"

    ''' <summary>
    ''' These are Const values, so they are compiled into any code that uses them, and changing one
    ''' means rebuilding those callers too. String equality is case-sensitive, so a status of "open"
    ''' is a different value from OpenStatus.
    ''' </summary>
    Public Const OpenStatus As String = "Open"
    Public Const ClosedStatus As String = "Closed"

#End Region

#Region "Fields"

    ''' <summary>
    ''' The record's primary id. FullNameWithID prints it as is, so the Int64.MinValue fallback used
    ''' by the loaders and Empty shows up there as a large negative number.
    ''' </summary>
    Private _customerInformationID As Long
    ''' <summary>
    ''' InternalOrExternalEntityId reads this field and prefers it over _externalEntityID whenever
    ''' it is not Int64.MinValue.
    ''' </summary>
    Private _entityID As Long
    ''' <summary>
    ''' AlternateName falls back to this when the alternate first and last names are not both
    ''' filled.
    ''' </summary>
    Private _customerName As String
    Private _customerAddress1 As String
    Private _customerAddress2 As String
    Private _customerAddress3 As String
    Private _customerCity As String
    Private _customerState As String
    Private _customerZip As String
    Private _customerCountry As String
    ''' <summary>
    ''' Phone, cell, fax and the work phone further down are kept as text. No setter or constructor
    ''' checks their format.
    ''' </summary>
    Private _customerPhone As String
    Private _customerCell As String
    Private _customerFax As String
    Private _customerEmail As String
    ''' <summary>
    ''' First and last names feed FullName, LastNameFirstName and FullNameWithID. The middle name
    ''' appears in none of them.
    ''' </summary>
    Private _customerFirstName As String
    Private _customerMiddleName As String
    Private _customerLastName As String
    ''' <summary>
    ''' Free text. The setter accepts any string, not only the OpenStatus and ClosedStatus
    ''' constants.
    ''' </summary>
    Private _accountStatus As String
    ''' <summary>
    ''' The tax number and the tax-exempt name and id further down are three separate strings.
    ''' Nothing here checks that they agree with each other.
    ''' </summary>
    Private _taxIDNo As String
    Private _taxExemptAccountName As String
    Private _employeeID As String
    ''' <summary>
    ''' A Long id like the record id, with the same Int64.MinValue fallback in the reader and
    ''' dictionary constructors and in Empty.
    ''' </summary>
    Private _userID As Long
    Private _customerSalutation As String
    ''' <summary>
    ''' Registration date. RegisteredDate turns the DATETIME_NULL marker held here into Nothing.
    ''' </summary>
    Private _customerSince As Date
    ''' <summary>
    ''' Stored as an Int32 rather than a Boolean. Both loaders fall back to Int32.MinValue, which is
    ''' neither 0 nor 1.
    ''' </summary>
    Private _customerOptOut As Int32
    ''' <summary>
    ''' Free text with no allowed-value check. A missing value becomes Nothing from the reader and
    ''' String.Empty from the dictionary.
    ''' </summary>
    Private _gender As String
    ''' <summary>
    ''' A numeric type code with the same Int32.MinValue fallback as the other Int32 values.
    ''' </summary>
    Private _customerType As Int32
    Private _rewardsType As String
    ''' <summary>
    ''' Read together with _birthdayFlag. When the flag lacks the year bit, the year stored here
    ''' carries no meaning, and SetBirthdayFlags writes 1904 into it.
    ''' </summary>
    Private _birthday As Date
    ''' <summary>
    ''' A separate mailing address set. Its own name pair is _customerMailFirstName and
    ''' _customerMailLastName further down.
    ''' </summary>
    Private _customerMailAddress1 As String
    Private _customerMailAddress2 As String
    Private _customerMailAddress3 As String
    Private _customerMailCity As String
    Private _customerMailState As String
    Private _customerMailZip As String
    Private _customerMailCountry As String
    ''' <summary>
    ''' Held as the loader or caller gives it. Like every other field it is added to Items, so any
    ''' reader of Items also sees it.
    ''' </summary>
    Private _customerPassword As String
    ''' <summary>
    ''' Kept as text, so leading zeros and separators survive as given.
    ''' </summary>
    Private _cardNumber As String
    ''' <summary>
    ''' Free text. This class does not parse or split it.
    ''' </summary>
    Private _preferences As String
    Private _favouriteProduct As String
    ''' <summary>
    ''' A visit counter. Both loaders give Int32.MinValue when the value is absent, so a missing
    ''' count reads as a negative number rather than 0.
    ''' </summary>
    Private _numberOfVisits As Int32
    ''' <summary>
    ''' These initialisers match the fallbacks passed in the reader and dictionary constructors.
    ''' CultureID and HowHeardAboutID use MinValue, CustomerStatus uses 1 and LoyaltyPoints uses 0.
    ''' </summary>
    Private _cultureID As Long = Int64.MinValue
    ''' <summary>
    ''' The login name, separate from _customerEmail. The dictionary constructor and Empty default
    ''' it to String.Empty, and the reader constructor defaults it to Nothing.
    ''' </summary>
    Private _customerLogin As String
    Private _customerWorkPhone As String
    Private _organizationName As String
    Private _notes As String
    Private _taxExemptID As String
    Private _customerStatus As Int32 = 1
    ''' <summary>
    ''' The name pair for the mailing address. Unlike the other mail fields, the dictionary
    ''' constructor and Empty give Nothing for these, not String.Empty.
    ''' </summary>
    Private _customerMailFirstName As String
    Private _customerMailLastName As String
    ''' <summary>
    ''' Level text, independent of _loyaltyPoints. No code here derives one from the other.
    ''' </summary>
    Private _loyaltyLevel As String
    ''' <summary>
    ''' Because the default is 0, a record loaded without points shows 0, not the Int32.MinValue
    ''' marker used for NumberOfVisits.
    ''' </summary>
    Private _loyaltyPoints As Int32 = 0
    ''' <summary>
    ''' Held as a String, unlike CultureID, which is a Long.
    ''' </summary>
    Private _languageID As String

    ''' <summary>
    ''' The only field holding a reference type other than String. It is shared by reference with
    ''' whatever supplied it, so the positional, dictionary and copy constructors and the Items
    ''' entry all point at the same list.
    ''' </summary>
    Private _children As CustomerChildList
    ''' <summary>
    ''' An Int32, unlike the Long _entityID. InternalOrExternalEntityId widens it to Int64 when
    ''' _entityID is unset.
    ''' </summary>
    Private _externalEntityID As Int32
    ' Blame QA and DateTime struct
    Private _nationalityId As System.Nullable(Of Int32)
    ''' <summary>
    ''' Set by the loaders like the other dates. No setter in this class updates it when another
    ''' field changes.
    ''' </summary>
    Private _lastUpdatedDate As DateTime

    ''' <summary>
    ''' AlternateName reads this together with _alternateLastName, and both must be non-empty for
    ''' either one to be used.
    ''' </summary>
    Private _alternateFirstName As String
    Private _alternateLastName As String

    ''' <summary>
    ''' The default 7 (1 Or 2 Or 4) marks day, month and year as known. The reader constructor, the
    ''' dictionary constructor and Empty use the same value, so a record without a BirthdayFlag
    ''' value reads as a full date.
    ''' </summary>
    Private _birthdayFlag As Int16 = BirthdayFlags.DaySpecified Or BirthdayFlags.MonthSpecified Or BirthdayFlags.YearSpecified
    ''' <summary>
    ''' Free text that defaults to Nothing in both loaders and in Empty.
    ''' </summary>
    Private _ageRange As String

    ''' <summary>
    ''' Both loaders and Empty also use Int32.MinValue, so only the positional constructor can start
    ''' this field at another value.
    ''' </summary>
    Private _howHeardAboutID As Int32 = Int32.MinValue

    ''' <summary>
    ''' Backs Items. Nothing means the dictionary must be rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"

    ''' <summary>
    ''' Members start at 1, so 0 is not a defined value. EnumDescription supplies the display text
    ''' for each member.
    ''' </summary>
    Public Enum SearchField
        ''' <summary>
        ''' The number behind each member is what a cast to or from an integer uses, so renumbering
        ''' a member changes which field a given number selects.
        ''' </summary>
        <EnumDescription("Customer Id")> CustomerId = 1
        <EnumDescription("Card Number")> CardNumber = 2
        <EnumDescription("First Name")> FirstName = 3
        <EnumDescription("Last Name")> LastName = 4
        ''' <summary>
        ''' This member carries only the number 5. In code it is unrelated to the FullName property
        ''' below, which joins the first and last names.
        ''' </summary>
        <EnumDescription("Full Name")> FullName = 5
        <EnumDescription("Email Address")> Email = 6
    End Enum
    ''' <summary>
    ''' Members combine with Or: 1 is day, 2 is month, 4 is year. The combined value is stored in
    ''' the Int16 BirthdayFlag.
    ''' </summary>
    <Flags()> _
    Public Enum BirthdayFlags
        ''' <summary>
        ''' Each member is one bit, so 3 is day and month, 6 is month and year, and 7 is all three.
        ''' SetBirthdayFlags writes only 2, 3 or 7.
        ''' </summary>
        DaySpecified = 1
        MonthSpecified = 2
        YearSpecified = 4
    End Enum
    ''' <summary>
    ''' The properties below share one pattern. The field changes, the change event fires and the
    ''' Items cache is dropped only when the new value differs from the stored one. Assigning the
    ''' current value is silent.
    ''' </summary>
    Public Overridable Property CustomerInformationID() As Long
        Get
            Return Me._customerInformationID
        End Get
        Set(ByVal value As Long)
            ' Object.Equals boxes both Longs and compares them by value, so only a different
            ' number counts as a change.
            If (Not Object.Equals(Me._customerInformationID, value)) Then
                ' The field is written before the event is raised, so a handler that reads the
                ' property sees the new value.
                Me._customerInformationID = value
                ' Clearing _items makes the next Items read rebuild from the fields. Keeping it
                ' would hand out the value from before this assignment.
                Me._items = Nothing
                ' The name is a literal string. If the property is renamed and this string is not,
                ' listeners receive the old name.
                Me.OnPropertyChanged("CustomerInformationID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' EntityID takes priority in InternalOrExternalEntityId. Any value but Int64.MinValue hides
    ''' ExternalEntityID from that property.
    ''' </summary>
    Public Overridable Property EntityID() As Long
        Get
            Return Me._entityID
        End Get
        Set(ByVal value As Long)
            If (Not Object.Equals(Me._entityID, value)) Then
                Me._entityID = value
                Me._items = Nothing
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' AlternateName returns this value when the alternate names are not both filled.
    ''' </summary>
    Public Overridable Property CustomerName() As String
        Get
            Return Me._customerName
        End Get
        Set(ByVal value As String)
            ' String equality here is ordinal and case-sensitive, so "abc" to "ABC" counts as a
            ' change. Nothing and String.Empty also differ, so switching between them raises the
            ' event.
            If (Not Object.Equals(Me._customerName, value)) Then
                Me._customerName = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerName")
            End If
        End Set
    End Property
    Public Overridable Property CustomerAddress1() As String
        Get
            Return Me._customerAddress1
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerAddress1, value)) Then
                Me._customerAddress1 = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerAddress1")
            End If
        End Set
    End Property
    Public Overridable Property CustomerAddress2() As String
        Get
            Return Me._customerAddress2
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerAddress2, value)) Then
                Me._customerAddress2 = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerAddress2")
            End If
        End Set
    End Property
    Public Overridable Property CustomerAddress3() As String
        Get
            Return Me._customerAddress3
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerAddress3, value)) Then
                Me._customerAddress3 = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerAddress3")
            End If
        End Set
    End Property
    Public Overridable Property CustomerCity() As String
        Get
            Return Me._customerCity
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerCity, value)) Then
                Me._customerCity = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerCity")
            End If
        End Set
    End Property
    Public Overridable Property CustomerState() As String
        Get
            Return Me._customerState
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerState, value)) Then
                Me._customerState = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerState")
            End If
        End Set
    End Property
    Public Overridable Property CustomerZip() As String
        Get
            Return Me._customerZip
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerZip, value)) Then
                Me._customerZip = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerZip")
            End If
        End Set
    End Property
    Public Overridable Property CustomerCountry() As String
        Get
            Return Me._customerCountry
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerCountry, value)) Then
                Me._customerCountry = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerCountry")
            End If
        End Set
    End Property
    Public Overridable Property CustomerPhone() As String
        Get
            Return Me._customerPhone
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerPhone, value)) Then
                Me._customerPhone = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerPhone")
            End If
        End Set
    End Property
    Public Overridable Property CustomerCell() As String
        Get
            Return Me._customerCell
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerCell, value)) Then
                Me._customerCell = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerCell")
            End If
        End Set
    End Property
    Public Overridable Property CustomerFax() As String
        Get
            Return Me._customerFax
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerFax, value)) Then
                Me._customerFax = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerFax")
            End If
        End Set
    End Property
    Public Overridable Property CustomerEmail() As String
        Get
            Return Me._customerEmail
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerEmail, value)) Then
                Me._customerEmail = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerEmail")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Feeds FullName, LastNameFirstName and FullNameWithID. A change raises an event only for
    ''' CustomerFirstName, not for those derived properties.
    ''' </summary>
    Public Overridable Property CustomerFirstName() As String
        Get
            Return Me._customerFirstName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerFirstName, value)) Then
                Me._customerFirstName = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerFirstName")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMiddleName() As String
        Get
            Return Me._customerMiddleName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMiddleName, value)) Then
                Me._customerMiddleName = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMiddleName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' As with CustomerFirstName, the derived name properties get no change event of their own when
    ''' this changes.
    ''' </summary>
    Public Overridable Property CustomerLastName() As String
        Get
            Return Me._customerLastName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerLastName, value)) Then
                Me._customerLastName = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerLastName")
            End If
        End Set
    End Property
    Public Overridable Property AccountStatus() As String
        Get
            Return Me._accountStatus
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._accountStatus, value)) Then
                Me._accountStatus = value
                Me._items = Nothing
                Me.OnPropertyChanged("AccountStatus")
            End If
        End Set
    End Property
    Public Overridable Property TaxIDNo() As String
        Get
            Return Me._taxIDNo
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._taxIDNo, value)) Then
                Me._taxIDNo = value
                Me._items = Nothing
                Me.OnPropertyChanged("TaxIDNo")
            End If
        End Set
    End Property
    Public Overridable Property TaxExemptAccountName() As String
        Get
            Return Me._taxExemptAccountName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._taxExemptAccountName, value)) Then
                Me._taxExemptAccountName = value
                Me._items = Nothing
                Me.OnPropertyChanged("TaxExemptAccountName")
            End If
        End Set
    End Property
    Public Overridable Property EmployeeID() As String
        Get
            Return Me._employeeID
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._employeeID, value)) Then
                Me._employeeID = value
                Me._items = Nothing
                Me.OnPropertyChanged("EmployeeID")
            End If
        End Set
    End Property
    Public Overridable Property UserID() As Long
        Get
            Return Me._userID
        End Get
        Set(ByVal value As Long)
            If (Not Object.Equals(Me._userID, value)) Then
                Me._userID = value
                Me._items = Nothing
                Me.OnPropertyChanged("UserID")
            End If
        End Set
    End Property
    Public Overridable Property CustomerSalutation() As String
        Get
            Return Me._customerSalutation
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerSalutation, value)) Then
                Me._customerSalutation = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerSalutation")
            End If
        End Set
    End Property
    ''' <summary>
    ''' RegisteredDate reads this through the property, so an override here also changes
    ''' RegisteredDate.
    ''' </summary>
    Public Overridable Property CustomerSince() As Date
        Get
            Return Me._customerSince
        End Get
        Set(ByVal value As Date)
            ' DateTime equality compares ticks and ignores Kind. A value with the same ticks but a
            ' different Kind is not treated as a change.
            If (Not Object.Equals(Me._customerSince, value)) Then
                Me._customerSince = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerSince")
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Int32 setter, so any number is accepted, not only 0 and 1.
    ''' </summary>
    Public Overridable Property CustomerOptOut() As Int32
        Get
            Return Me._customerOptOut
        End Get
        Set(ByVal value As Int32)
            If (Not Object.Equals(Me._customerOptOut, value)) Then
                Me._customerOptOut = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerOptOut")
            End If
        End Set
    End Property
    Public Overridable Property Gender() As String
        Get
            Return Me._gender
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._gender, value)) Then
                Me._gender = value
                Me._items = Nothing
                Me.OnPropertyChanged("Gender")
            End If
        End Set
    End Property
    Public Overridable Property CustomerType() As Int32
        Get
            Return Me._customerType
        End Get
        Set(ByVal value As Int32)
            If (Not Object.Equals(Me._customerType, value)) Then
                Me._customerType = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerType")
            End If
        End Set
    End Property
    Public Overridable Property RewardsType() As String
        Get
            Return Me._rewardsType
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._rewardsType, value)) Then
                Me._rewardsType = value
                Me._items = Nothing
                Me.OnPropertyChanged("RewardsType")
            End If
        End Set
    End Property
    ''' <summary>
    ''' DateOfBirth and SetBirthdayFlags read this through the property, and SetBirthdayFlags writes
    ''' it through the setter. BirthdayFlag tells which parts of the date are meaningful.
    ''' </summary>
    Public Overridable Property Birthday() As Date
        Get
            Return Me._birthday
        End Get
        Set(ByVal value As Date)
            If (Not Object.Equals(Me._birthday, value)) Then
                Me._birthday = value
                Me._items = Nothing
                Me.OnPropertyChanged("Birthday")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailAddress1() As String
        Get
            Return Me._customerMailAddress1
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailAddress1, value)) Then
                Me._customerMailAddress1 = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailAddress1")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailAddress2() As String
        Get
            Return Me._customerMailAddress2
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailAddress2, value)) Then
                Me._customerMailAddress2 = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailAddress2")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailAddress3() As String
        Get
            Return Me._customerMailAddress3
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailAddress3, value)) Then
                Me._customerMailAddress3 = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailAddress3")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailCity() As String
        Get
            Return Me._customerMailCity
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailCity, value)) Then
                Me._customerMailCity = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailCity")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailState() As String
        Get
            Return Me._customerMailState
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailState, value)) Then
                Me._customerMailState = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailState")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailZip() As String
        Get
            Return Me._customerMailZip
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailZip, value)) Then
                Me._customerMailZip = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailZip")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailCountry() As String
        Get
            Return Me._customerMailCountry
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailCountry, value)) Then
                Me._customerMailCountry = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailCountry")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Handled like every other field: the copy constructor copies it and Items exposes it.
    ''' </summary>
    Public Overridable Property CustomerPassword() As String
        Get
            Return Me._customerPassword
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerPassword, value)) Then
                Me._customerPassword = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerPassword")
            End If
        End Set
    End Property
    Public Overridable Property CardNumber() As String
        Get
            Return Me._cardNumber
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._cardNumber, value)) Then
                Me._cardNumber = value
                Me._items = Nothing
                Me.OnPropertyChanged("CardNumber")
            End If
        End Set
    End Property
    Public Overridable Property Preferences() As String
        Get
            Return Me._preferences
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._preferences, value)) Then
                Me._preferences = value
                Me._items = Nothing
                Me.OnPropertyChanged("Preferences")
            End If
        End Set
    End Property
    Public Overridable Property FavouriteProduct() As String
        Get
            Return Me._favouriteProduct
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._favouriteProduct, value)) Then
                Me._favouriteProduct = value
                Me._items = Nothing
                Me.OnPropertyChanged("FavouriteProduct")
            End If
        End Set
    End Property
    Public Overridable Property NumberOfVisits() As Int32
        Get
            Return Me._numberOfVisits
        End Get
        Set(ByVal value As Int32)
            If (Not Object.Equals(Me._numberOfVisits, value)) Then
                Me._numberOfVisits = value
                Me._items = Nothing
                Me.OnPropertyChanged("NumberOfVisits")
            End If
        End Set
    End Property
    Public Overridable Property CultureID() As Long
        Get
            Return Me._cultureID
        End Get
        Set(ByVal value As Long)
            If (Not Object.Equals(Me._cultureID, value)) Then
                Me._cultureID = value
                Me._items = Nothing
                Me.OnPropertyChanged("CultureID")
            End If
        End Set
    End Property
    Public Overridable Property CustomerLogin() As String
        Get
            Return Me._customerLogin
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerLogin, value)) Then
                Me._customerLogin = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerLogin")
            End If
        End Set
    End Property
    Public Overridable Property CustomerWorkPhone() As String
        Get
            Return Me._customerWorkPhone
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerWorkPhone, value)) Then
                Me._customerWorkPhone = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerWorkPhone")
            End If
        End Set
    End Property
    Public Overridable Property OrganizationName() As String
        Get
            Return Me._organizationName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._organizationName, value)) Then
                Me._organizationName = value
                Me._items = Nothing
                Me.OnPropertyChanged("OrganizationName")
            End If
        End Set
    End Property
    Public Overridable Property Notes() As String
        Get
            Return Me._notes
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._notes, value)) Then
                Me._notes = value
                Me._items = Nothing
                Me.OnPropertyChanged("Notes")
            End If
        End Set
    End Property
    Public Overridable Property TaxExemptID() As String
        Get
            Return Me._taxExemptID
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._taxExemptID, value)) Then
                Me._taxExemptID = value
                Me._items = Nothing
                Me.OnPropertyChanged("TaxExemptID")
            End If
        End Set
    End Property
    Public Overridable Property CustomerStatus() As Int32
        Get
            Return Me._customerStatus
        End Get
        Set(ByVal value As Int32)
            If (Not Object.Equals(Me._customerStatus, value)) Then
                Me._customerStatus = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerStatus")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailFirstName() As String
        Get
            Return Me._customerMailFirstName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailFirstName, value)) Then
                Me._customerMailFirstName = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailFirstName")
            End If
        End Set
    End Property
    Public Overridable Property CustomerMailLastName() As String
        Get
            Return Me._customerMailLastName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._customerMailLastName, value)) Then
                Me._customerMailLastName = value
                Me._items = Nothing
                Me.OnPropertyChanged("CustomerMailLastName")
            End If
        End Set
    End Property
    Public Overridable Property LoyaltyLevel() As String
        Get
            Return Me._loyaltyLevel
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._loyaltyLevel, value)) Then
                Me._loyaltyLevel = value
                Me._items = Nothing
                Me.OnPropertyChanged("LoyaltyLevel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check, so a negative balance is stored as given.
    ''' </summary>
    Public Overridable Property LoyaltyPoints() As Int32
        Get
            Return Me._loyaltyPoints
        End Get
        Set(ByVal value As Int32)
            If (Not Object.Equals(Me._loyaltyPoints, value)) Then
                Me._loyaltyPoints = value
                Me._items = Nothing
                Me.OnPropertyChanged("LoyaltyPoints")
            End If
        End Set
    End Property
    Public Overridable Property LanguageID() As String
        Get
            Return Me._languageID
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._languageID, value)) Then
                Me._languageID = value
                Me._items = Nothing
                Me.OnPropertyChanged("LanguageID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the positional, dictionary and copy constructors and this setter can fill it. The
    ''' reader constructor leaves it at Nothing.
    ''' </summary>
    Public Overridable Property Children() As CustomerChildList
        Get
            Return Me._children
        End Get
        Set(ByVal value As CustomerChildList)
            ' Object.Equals checks reference identity first, so reassigning the same list instance
            ' is silent. Changes made inside the list raise nothing here.
            If (Not Object.Equals(Me._children, value)) Then
                Me._children = value
                Me._items = Nothing
                Me.OnPropertyChanged("Children")
            End If
        End Set
    End Property

    ''' <summary>
    ''' See InternalOrExternalEntityId for how this Int32 stands in for the Long EntityID.
    ''' </summary>
    Public Overridable Property ExternalEntityID() As Int32
        Get
            Return Me._externalEntityID
        End Get
        Set(ByVal value As Int32)
            If (Not Object.Equals(Me._externalEntityID, value)) Then
                Me._externalEntityID = value
                Me._items = Nothing
                Me.OnPropertyChanged("ExternalEntityID")
            End If
        End Set
    End Property
    Public Overridable Property NationalityId() As Int32?
        Get
            Return Me._nationalityId
        End Get
        Set(ByVal value As Int32?)
            ' Raises the change event only on a real change, including changes to or from Nothing.
            ' Nothing to 5 fires. 5 to Nothing fires, because an empty Int32? boxes to Nothing and
            ' 5 never equals it. 5 to 5 and Nothing to Nothing stay silent.
            If ((Not Me._nationalityId.HasValue AndAlso value.HasValue) OrElse
                (Me._nationalityId.HasValue AndAlso Not Me._nationalityId.Value.Equals(value))) Then
                Me._nationalityId = value
                Me._items = Nothing
                Me.OnPropertyChanged("NationalityId")
            End If
        End Set
    End Property
    Public Overridable Property LastUpdatedDate() As DateTime
        Get
            Return Me._lastUpdatedDate
        End Get
        Set(ByVal value As DateTime)
            If (Not Object.Equals(Me._lastUpdatedDate, value)) Then
                Me._lastUpdatedDate = value
                Me._items = Nothing
                Me.OnPropertyChanged("LastUpdatedDate")
            End If
        End Set
    End Property
    Public Overridable Property AlternateFirstName() As String
        Get
            Return Me._alternateFirstName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._alternateFirstName, value)) Then
                Me._alternateFirstName = value
                Me._items = Nothing
                Me.OnPropertyChanged("AlternateFirstName")
            End If
        End Set
    End Property
    Public Overridable Property AlternateLastName() As String
        Get
            Return Me._alternateLastName
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._alternateLastName, value)) Then
                Me._alternateLastName = value
                Me._items = Nothing
                Me.OnPropertyChanged("AlternateLastName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds a BirthdayFlags combination as an Int16. BirthdayDaySpecified tests its day bit, and
    ''' SetBirthdayFlags writes it before Birthday, so listeners see the flag change first.
    ''' </summary>
    Public Overridable Property BirthdayFlag() As Int16
        Get
            Return Me._birthdayFlag
        End Get
        Set(ByVal value As Int16)
            If (Not Object.Equals(Me._birthdayFlag, value)) Then
                Me._birthdayFlag = value
                Me._items = Nothing
                Me.OnPropertyChanged("BirthdayFlag")
            End If
        End Set
    End Property
    Public Overridable Property AgeRange() As String
        Get
            Return Me._ageRange
        End Get
        Set(ByVal value As String)
            If (Not Object.Equals(Me._ageRange, value)) Then
                Me._ageRange = value
                Me._items = Nothing
                Me.OnPropertyChanged("AgeRange")
            End If
        End Set
    End Property
    Public Overridable Property HowHeardAboutID() As Int32
        Get
            Return Me._howHeardAboutID
        End Get
        Set(ByVal value As Int32)
            If (Not Object.Equals(Me._howHeardAboutID, value)) Then
                Me._howHeardAboutID = value
                Me._items = Nothing
                Me.OnPropertyChanged("HowHeardAboutID")
            End If
        End Set
    End Property
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Fields keep their initialisers. CultureID and HowHeardAboutID start at MinValue,
    ''' CustomerStatus at 1, LoyaltyPoints at 0 and BirthdayFlag at 7. EntityID,
    ''' CustomerInformationID, UserID, ExternalEntityID and the other numbers start at 0, and
    ''' strings at Nothing. So this differs from Empty: InternalOrExternalEntityId returns 0 here,
    ''' not Nothing.
    ''' </summary>
    Public Sub New()
        ' empty constructor.
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no change events fire and the Items cache is untouched. Values
    ''' are not checked. Callers pass the MinValue and DATETIME_NULL markers themselves for unknown
    ''' values.
    ''' </summary>
    Public Sub New(ByVal customerInformationID As Long, ByVal entityID As Long, ByVal customerName As String, ByVal customerAddress1 As String, ByVal customerAddress2 As String, ByVal customerAddress3 As String, ByVal customerCity As String, ByVal customerState As String, ByVal customerZip As String, ByVal customerCountry As String, ByVal customerPhone As String, ByVal customerCell As String, ByVal customerFax As String, ByVal customerEmail As String, ByVal customerFirstName As String, ByVal customerMiddleName As String, ByVal customerLastName As String, ByVal accountStatus As String, ByVal taxIDNo As String, ByVal taxExemptAccountName As String, ByVal employeeID As String, ByVal userID As Long, ByVal customerSalutation As String, ByVal customerSince As Date, ByVal customerOptOut As Integer, ByVal gender As String, ByVal customerType As Integer, ByVal rewardsType As String, ByVal birthday As Date, ByVal customerMailAddress1 As String, ByVal customerMailAddress2 As String, ByVal customerMailAddress3 As String, ByVal customerMailCity As String, ByVal customerMailState As String, ByVal customerMailZip As String, ByVal customerMailCountry As String, ByVal customerPassword As String, ByVal cardNumber As String, ByVal preferences As String, ByVal favouriteProduct As String, ByVal numberOfVisits As Integer, ByVal cultureID As Long, ByVal customerLogin As String, ByVal customerWorkPhone As String, ByVal organizationName As String, ByVal notes As String, ByVal taxExemptID As String, ByVal customerStatus As Integer, ByVal customerMailFirstName As String, ByVal customerMailLastName As String, ByVal loyaltyLevel As String, ByVal loyaltyPoints As Integer, ByVal languageID As String, ByVal children As CustomerChildList, ByVal externalEntityID As Integer, ByVal nationalityId As Int32?, ByVal lastUpdatedDate As DateTime, ByVal alternateFirstName As String, ByVal alternateLastName As String, ByVal birthdayFlag As Int16, ByVal ageRange As String, ByVal howHeardAboutID As Int32)
        ' Arguments are positional and most of them are Strings. Two swapped string arguments
        ' still compile and land in each other's fields without any error.
        Me._customerInformationID = customerInformationID
        Me._entityID = entityID
        Me._customerName = customerName
        Me._customerAddress1 = customerAddress1
        Me._customerAddress2 = customerAddress2
        Me._customerAddress3 = customerAddress3
        Me._customerCity = customerCity
        Me._customerState = customerState
        Me._customerZip = customerZip
        Me._customerCountry = customerCountry
        Me._customerPhone = customerPhone
        Me._customerCell = customerCell
        Me._customerFax = customerFax
        Me._customerEmail = customerEmail
        Me._customerFirstName = customerFirstName
        Me._customerMiddleName = customerMiddleName
        Me._customerLastName = customerLastName
        Me._accountStatus = accountStatus
        Me._taxIDNo = taxIDNo
        Me._taxExemptAccountName = taxExemptAccountName
        Me._employeeID = employeeID
        Me._userID = userID
        Me._customerSalutation = customerSalutation
        Me._customerSince = customerSince
        Me._customerOptOut = customerOptOut
        Me._gender = gender
        Me._customerType = customerType
        Me._rewardsType = rewardsType
        Me._birthday = birthday
        Me._customerMailAddress1 = customerMailAddress1
        Me._customerMailAddress2 = customerMailAddress2
        Me._customerMailAddress3 = customerMailAddress3
        Me._customerMailCity = customerMailCity
        Me._customerMailState = customerMailState
        Me._customerMailZip = customerMailZip
        Me._customerMailCountry = customerMailCountry
        Me._customerPassword = customerPassword
        Me._cardNumber = cardNumber
        Me._preferences = preferences
        Me._favouriteProduct = favouriteProduct
        Me._numberOfVisits = numberOfVisits

        Me._cultureID = cultureID
        Me._customerLogin = customerLogin
        Me._customerWorkPhone = customerWorkPhone
        Me._organizationName = organizationName
        Me._notes = notes
        Me._taxExemptID = taxExemptID
        Me._customerStatus = customerStatus
        Me._customerMailFirstName = customerMailFirstName
        Me._customerMailLastName = customerMailLastName
        Me._loyaltyLevel = loyaltyLevel
        Me._loyaltyPoints = loyaltyPoints
        Me._languageID = languageID

        ' The list is stored by reference, so later changes the caller makes to it show through
        ' Children and through the Items entry.
        Me._children = children

        Me._externalEntityID = externalEntityID
        ' A Nothing argument leaves NationalityId without a value, and Items then holds that entry
        ' as Nothing.
        Me._nationalityId = nationalityId
        Me._lastUpdatedDate = lastUpdatedDate

        Me._alternateFirstName = alternateFirstName
        Me._alternateLastName = alternateLastName

        ' Any Int16 is accepted, including bits outside BirthdayFlags. BirthdayDaySpecified looks
        ' only at bit 1, so 9 still counts as day-specified.
        Me._birthdayFlag = birthdayFlag
        Me._ageRange = ageRange

        Me._howHeardAboutID = howHeardAboutID
    End Sub

    ''' <summary>
    ''' This form closes the reader after one row. Use the two-argument form to read further rows
    ''' from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Chains to the two-argument form with closeAfterRead True, so the reader is closed once
        ' this one row has been taken.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the current row, so the caller must already have called Read. The fallbacks passed are
    ''' MinValue for numeric ids, DATETIME_NULL for dates, Nothing for strings, 1 for
    ''' CustomerStatus, 0 for LoyaltyPoints and 7 for BirthdayFlag. Children is not read here and
    ''' stays Nothing, which matches ReaderPropertyInformation, where it is left out.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Where no type argument is written, DataHelper's type is inferred from the fallback.
        ' Int64.MinValue therefore makes this a Long read that matches the field.
        Me._customerInformationID = DataHelper.TryGetValueFromReader(reader, "CustomerInformationID", Int64.MinValue)
        Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        ' Nothing has no type of its own, so every string read names (Of String). Otherwise the
        ' type could not be inferred from the fallback.
        Me._customerName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerName", Nothing)
        Me._customerAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerAddress1", Nothing)
        Me._customerAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerAddress2", Nothing)
        Me._customerAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerAddress3", Nothing)
        Me._customerCity = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerCity", Nothing)
        Me._customerState = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerState", Nothing)
        Me._customerZip = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerZip", Nothing)
        Me._customerCountry = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerCountry", Nothing)
        Me._customerPhone = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerPhone", Nothing)
        Me._customerCell = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerCell", Nothing)
        Me._customerFax = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerFax", Nothing)
        Me._customerEmail = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerEmail", Nothing)
        Me._customerFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerFirstName", Nothing)
        Me._customerMiddleName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMiddleName", Nothing)
        Me._customerLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerLastName", Nothing)
        Me._accountStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountStatus", Nothing)
        Me._taxIDNo = DataHelper.TryGetValueFromReader(Of String)(reader, "TaxIDNo", Nothing)
        Me._taxExemptAccountName = DataHelper.TryGetValueFromReader(Of String)(reader, "TaxExemptAccountName", Nothing)
        Me._employeeID = DataHelper.TryGetValueFromReader(Of String)(reader, "EmployeeID", Nothing)
        Me._userID = DataHelper.TryGetValueFromReader(reader, "UserID", Int64.MinValue)
        Me._customerSalutation = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerSalutation", Nothing)
        ' DATETIME_NULL is the same marker that RegisteredDate and DateOfBirth test against, so a
        ' missing date comes back from them as Nothing.
        Me._customerSince = DataHelper.TryGetValueFromReader(reader, "CustomerSince", MxConstants.DATETIME_NULL)
        ' The Int32.MinValue fallback both marks a missing value and types the read as Int32.
        Me._customerOptOut = DataHelper.TryGetValueFromReader(reader, "CustomerOptOut", Int32.MinValue)
        Me._gender = DataHelper.TryGetValueFromReader(Of String)(reader, "Gender", Nothing)
        Me._customerType = DataHelper.TryGetValueFromReader(reader, "CustomerType", Int32.MinValue)
        Me._rewardsType = DataHelper.TryGetValueFromReader(Of String)(reader, "RewardsType", Nothing)
        Me._birthday = DataHelper.TryGetValueFromReader(reader, "Birthday", MxConstants.DATETIME_NULL)
        Me._customerMailAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress1", Nothing)
        Me._customerMailAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress2", Nothing)
        Me._customerMailAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress3", Nothing)
        Me._customerMailCity = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailCity", Nothing)
        Me._customerMailState = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailState", Nothing)
        Me._customerMailZip = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailZip", Nothing)
        Me._customerMailCountry = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailCountry", Nothing)
        Me._customerPassword = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerPassword", Nothing)
        Me._cardNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "CardNumber", Nothing)
        Me._preferences = DataHelper.TryGetValueFromReader(Of String)(reader, "Preferences", Nothing)
        Me._favouriteProduct = DataHelper.TryGetValueFromReader(Of String)(reader, "FavouriteProduct", Nothing)
        Me._numberOfVisits = DataHelper.TryGetValueFromReader(reader, "NumberOfVisits", Int32.MinValue)

        Me._cultureID = DataHelper.TryGetValueFromReader(reader, "CultureID", Int64.MinValue)
        Me._customerLogin = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerLogin", Nothing)
        Me._customerWorkPhone = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerWorkPhone", Nothing)
        Me._organizationName = DataHelper.TryGetValueFromReader(Of String)(reader, "OrganizationName", Nothing)
        Me._notes = DataHelper.TryGetValueFromReader(Of String)(reader, "Notes", Nothing)
        Me._taxExemptID = DataHelper.TryGetValueFromReader(Of String)(reader, "TaxExemptID", Nothing)
        ' The fallbacks 1 and 0 match the initialisers of _customerStatus and _loyaltyPoints.
        Me._customerStatus = DataHelper.TryGetValueFromReader(reader, "CustomerStatus", CInt(1))
        Me._customerMailFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailFirstName", Nothing)
        Me._customerMailLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailLastName", Nothing)
        Me._loyaltyLevel = DataHelper.TryGetValueFromReader(Of String)(reader, "LoyaltyLevel", Nothing)
        Me._loyaltyPoints = DataHelper.TryGetValueFromReader(reader, "LoyaltyPoints", CInt(0))
        Me._languageID = DataHelper.TryGetValueFromReader(Of String)(reader, "LanguageID", Nothing)

        Me._externalEntityID = DataHelper.TryGetValueFromReader(reader, "ExternalEntityID", Int32.MinValue)
        ' The fallback Nothing would leave the type open, so (Of Int32?) is given. A missing value
        ' then stays without a value instead of becoming a number.
        Me._nationalityId = DataHelper.TryGetValueFromReader(Of Int32?)(reader, "NationalityId", Nothing)
        Me._lastUpdatedDate = DataHelper.TryGetValueFromReader(reader, "LastUpdatedDate", MxConstants.DATETIME_NULL)

        Me._alternateFirstName = DataHelper.TryGetValueFromReader(Of String)(reader, "AlternateFirstName", Nothing)
        Me._alternateLastName = DataHelper.TryGetValueFromReader(Of String)(reader, "AlternateLastName", Nothing)

        ' CShort turns the combined flags (7) into the Int16 the field holds.
        Me._birthdayFlag = DataHelper.TryGetValueFromReader(reader, "BirthdayFlag", CShort(BirthdayFlags.DaySpecified Or BirthdayFlags.MonthSpecified Or BirthdayFlags.YearSpecified))
        Me._ageRange = DataHelper.TryGetValueFromReader(Of String)(reader, "AgeRange", Nothing)

        Me._howHeardAboutID = DataHelper.TryGetValueFromReader(reader, "HowHeardAboutID", Int32.MinValue)

        ' With closeAfterRead False, the caller still owns the reader and must close it.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Most strings fall back to String.Empty here, not to Nothing as in the reader constructor.
    ''' FavouriteProduct, the mail names, LoyaltyLevel, LanguageID, the alternate names and AgeRange
    ''' fall back to Nothing. All these fallbacks equal the values set in Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys looked up here are the same names that Items uses for its entries.
        Me._customerInformationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Int64.MinValue)
        Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        ' String.Empty as the fallback types the read as String without an (Of String) argument.
        ' That is why only the Nothing fallbacks below name the type.
        Me._customerName = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerName", String.Empty)
        Me._customerAddress1 = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerAddress1", String.Empty)
        Me._customerAddress2 = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerAddress2", String.Empty)
        Me._customerAddress3 = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerAddress3", String.Empty)
        Me._customerCity = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerCity", String.Empty)
        Me._customerState = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerState", String.Empty)
        Me._customerZip = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerZip", String.Empty)
        Me._customerCountry = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerCountry", String.Empty)
        Me._customerPhone = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerPhone", String.Empty)
        Me._customerCell = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerCell", String.Empty)
        Me._customerFax = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerFax", String.Empty)
        Me._customerEmail = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerEmail", String.Empty)
        Me._customerFirstName = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerFirstName", String.Empty)
        Me._customerMiddleName = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerMiddleName", String.Empty)
        Me._customerLastName = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerLastName", String.Empty)
        Me._accountStatus = DataHelper.TryGetValueFromDictionary(dictionary, "AccountStatus", String.Empty)
        Me._taxIDNo = DataHelper.TryGetValueFromDictionary(dictionary, "TaxIDNo", String.Empty)
        Me._taxExemptAccountName = DataHelper.TryGetValueFromDictionary(dictionary, "TaxExemptAccountName", String.Empty)
        Me._employeeID = DataHelper.TryGetValueFromDictionary(dictionary, "EmployeeID", String.Empty)
        Me._userID = DataHelper.TryGetValueFromDictionary(dictionary, "UserID", Int64.MinValue)
        Me._customerSalutation = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerSalutation", String.Empty)
        Me._customerSince = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerSince", MxConstants.DATETIME_NULL)
        Me._customerOptOut = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerOptOut", Int32.MinValue)
        Me._gender = DataHelper.TryGetValueFromDictionary(dictionary, "Gender", String.Empty)
        Me._customerType = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerType", Int32.MinValue)
        Me._rewardsType = DataHelper.TryGetValueFromDictionary(dictionary, "RewardsType", String.Empty)
        Me._birthday = DataHelper.TryGetValueFromDictionary(dictionary, "Birthday", MxConstants.DATETIME_NULL)
        Me._customerMailAddress1 = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerMailAddress1", String.Empty)
        Me._customerMailAddress2 = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerMailAddress2", String.Empty)
        Me._customerMailAddress3 = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerMailAddress3", String.Empty)
        Me._customerMailCity = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerMailCity", String.Empty)
        Me._customerMailState = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerMailState", String.Empty)
        Me._customerMailZip = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerMailZip", String.Empty)
        Me._customerMailCountry = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerMailCountry", String.Empty)
        Me._customerPassword = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerPassword", String.Empty)
        Me._cardNumber = DataHelper.TryGetValueFromDictionary(dictionary, "CardNumber", String.Empty)
        Me._preferences = DataHelper.TryGetValueFromDictionary(dictionary, "Preferences", String.Empty)
        ' FavouriteProduct breaks the run of String.Empty fallbacks. A missing key leaves Nothing,
        ' the same value Empty sets.
        Me._favouriteProduct = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FavouriteProduct", Nothing)
        Me._numberOfVisits = DataHelper.TryGetValueFromDictionary(dictionary, "NumberOfVisits", Int32.MinValue)
        Me._cultureID = DataHelper.TryGetValueFromDictionary(dictionary, "CultureID", Int64.MinValue)
        Me._customerLogin = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerLogin", String.Empty)
        Me._customerWorkPhone = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerWorkPhone", String.Empty)
        Me._organizationName = DataHelper.TryGetValueFromDictionary(dictionary, "OrganizationName", String.Empty)
        Me._notes = DataHelper.TryGetValueFromDictionary(dictionary, "Notes", String.Empty)
        Me._taxExemptID = DataHelper.TryGetValueFromDictionary(dictionary, "TaxExemptID", String.Empty)
        Me._customerStatus = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerStatus", CInt(1))
        Me._customerMailFirstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerMailFirstName", Nothing)
        Me._customerMailLastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CustomerMailLastName", Nothing)
        Me._loyaltyLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LoyaltyLevel", Nothing)
        Me._loyaltyPoints = DataHelper.TryGetValueFromDictionary(dictionary, "LoyaltyPoints", CInt(0))
        Me._languageID = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LanguageID", Nothing)
        ' Unlike the reader constructor, this one reads Children.
        Me._children = DataHelper.TryGetValueFromDictionary(Of CustomerChildList)(dictionary, "Children", Nothing)
        Me._externalEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "ExternalEntityID", Int32.MinValue)
        Me._nationalityId = DataHelper.TryGetValueFromDictionary(Of Int32?)(dictionary, "NationalityId", Nothing)
        Me._lastUpdatedDate = DataHelper.TryGetValueFromDictionary(dictionary, "LastUpdatedDate", MxConstants.DATETIME_NULL)

        Me._alternateFirstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AlternateFirstName", Nothing)
        Me._alternateLastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AlternateLastName", Nothing)

        Me._birthdayFlag = DataHelper.TryGetValueFromDictionary(dictionary, "BirthdayFlag", CShort(BirthdayFlags.DaySpecified Or BirthdayFlags.MonthSpecified Or BirthdayFlags.YearSpecified))
        Me._ageRange = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AgeRange", Nothing)

        Me._howHeardAboutID = DataHelper.TryGetValueFromDictionary(dictionary, "HowHeardAboutID", Int32.MinValue)
    End Sub

    ''' <summary>
    ''' Goes through the setters, so each value that differs from a field initialiser raises a
    ''' change event on the new record. source must not be Nothing. Children is assigned by
    ''' reference, so both records share one list.
    ''' </summary>
    Public Sub New(ByVal source As CustomerInformation)
        ' Each setter compares against the new object's initial field value. A source id of 42
        ' replaces 0 and raises a change. A source CustomerStatus of 1 equals the initialiser and
        ' raises nothing, while 5 would raise.
        Me.CustomerInformationID = source.CustomerInformationID
        Me.EntityID = source.EntityID
        ' Strings are copied by reference, but .NET strings cannot be changed in place, so the two
        ' records stay independent for these fields.
        Me.CustomerName = source.CustomerName
        Me.CustomerAddress1 = source.CustomerAddress1
        Me.CustomerAddress2 = source.CustomerAddress2
        Me.CustomerAddress3 = source.CustomerAddress3
        Me.CustomerCity = source.CustomerCity
        Me.CustomerState = source.CustomerState
        Me.CustomerZip = source.CustomerZip
        Me.CustomerCountry = source.CustomerCountry
        Me.CustomerPhone = source.CustomerPhone
        Me.CustomerCell = source.CustomerCell
        Me.CustomerFax = source.CustomerFax
        Me.CustomerEmail = source.CustomerEmail
        Me.CustomerFirstName = source.CustomerFirstName
        Me.CustomerMiddleName = source.CustomerMiddleName
        Me.CustomerLastName = source.CustomerLastName
        Me.AccountStatus = source.AccountStatus
        Me.TaxIDNo = source.TaxIDNo
        Me.TaxExemptAccountName = source.TaxExemptAccountName
        Me.EmployeeID = source.EmployeeID
        Me.UserID = source.UserID
        Me.CustomerSalutation = source.CustomerSalutation
        Me.CustomerSince = source.CustomerSince
        Me.CustomerOptOut = source.CustomerOptOut
        Me.Gender = source.Gender
        Me.CustomerType = source.CustomerType
        Me.RewardsType = source.RewardsType
        Me.Birthday = source.Birthday
        Me.CustomerMailAddress1 = source.CustomerMailAddress1
        Me.CustomerMailAddress2 = source.CustomerMailAddress2
        Me.CustomerMailAddress3 = source.CustomerMailAddress3
        Me.CustomerMailCity = source.CustomerMailCity
        Me.CustomerMailState = source.CustomerMailState
        Me.CustomerMailZip = source.CustomerMailZip
        Me.CustomerMailCountry = source.CustomerMailCountry
        Me.CustomerPassword = source.CustomerPassword
        Me.CardNumber = source.CardNumber
        Me.Preferences = source.Preferences
        Me.FavouriteProduct = source.FavouriteProduct
        Me.NumberOfVisits = source.NumberOfVisits
        Me.CultureID = source.CultureID
        Me.CustomerLogin = source.CustomerLogin
        Me.CustomerWorkPhone = source.CustomerWorkPhone
        Me.OrganizationName = source.OrganizationName
        Me.Notes = source.Notes
        Me.TaxExemptID = source.TaxExemptID
        Me.CustomerStatus = source.CustomerStatus
        Me.CustomerMailFirstName = source.CustomerMailFirstName
        Me.CustomerMailLastName = source.CustomerMailLastName
        Me.LoyaltyLevel = source.LoyaltyLevel
        Me.LoyaltyPoints = source.LoyaltyPoints
        Me.LanguageID = source.LanguageID
        Me.Children = source.Children
        Me.ExternalEntityID = source.ExternalEntityID
        ' A source value of Nothing leaves the field at Nothing and raises nothing.
        Me.NationalityId = source.NationalityId
        Me.LastUpdatedDate = source.LastUpdatedDate
        Me.AlternateFirstName = source.AlternateFirstName
        Me.AlternateLastName = source.AlternateLastName
        ' A source BirthdayFlag of 7 matches the initialiser and stays silent, while 2 or 3 raises
        ' the change.
        Me.BirthdayFlag = source.BirthdayFlag
        Me.AgeRange = source.AgeRange
        Me.HowHeardAboutID = source.HowHeardAboutID
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML output. It is rebuilt from the fields on
    ''' demand.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built on the first read after construction, or after a setter has
            ' cleared it. It holds the field values as they stood at build time. Keys are the
            ' property names, and Dictionary.Add throws on a repeated key, so every new entry
            ' needs a name not already used.
            If (Me._items Is Nothing) Then
                Me._items = New Dictionary(Of String, Object)
                ' Value-type fields are boxed as they are added, so each entry holds a copy.
                ' Writing a new number into an entry does not reach _customerInformationID.
                Me._items.Add("CustomerInformationID", Me._customerInformationID)
                Me._items.Add("EntityID", Me._entityID)
                ' String entries are Nothing whenever the field is Nothing, as after the
                ' parameterless constructor, so readers of Items must allow Nothing values.
                Me._items.Add("CustomerName", Me._customerName)
                Me._items.Add("CustomerAddress1", Me._customerAddress1)
                Me._items.Add("CustomerAddress2", Me._customerAddress2)
                Me._items.Add("CustomerAddress3", Me._customerAddress3)
                Me._items.Add("CustomerCity", Me._customerCity)
                Me._items.Add("CustomerState", Me._customerState)
                Me._items.Add("CustomerZip", Me._customerZip)
                Me._items.Add("CustomerCountry", Me._customerCountry)
                Me._items.Add("CustomerPhone", Me._customerPhone)
                Me._items.Add("CustomerCell", Me._customerCell)
                Me._items.Add("CustomerFax", Me._customerFax)
                Me._items.Add("CustomerEmail", Me._customerEmail)
                Me._items.Add("CustomerFirstName", Me._customerFirstName)
                Me._items.Add("CustomerMiddleName", Me._customerMiddleName)
                Me._items.Add("CustomerLastName", Me._customerLastName)
                Me._items.Add("AccountStatus", Me._accountStatus)
                Me._items.Add("TaxIDNo", Me._taxIDNo)
                Me._items.Add("TaxExemptAccountName", Me._taxExemptAccountName)
                Me._items.Add("EmployeeID", Me._employeeID)
                Me._items.Add("UserID", Me._userID)
                Me._items.Add("CustomerSalutation", Me._customerSalutation)
                ' Dates go in as stored, including the DATETIME_NULL marker. The Nothing mapping
                ' of RegisteredDate and DateOfBirth is not applied here.
                Me._items.Add("CustomerSince", Me._customerSince)
                Me._items.Add("CustomerOptOut", Me._customerOptOut)
                Me._items.Add("Gender", Me._gender)
                Me._items.Add("CustomerType", Me._customerType)
                Me._items.Add("RewardsType", Me._rewardsType)
                Me._items.Add("Birthday", Me._birthday)
                Me._items.Add("CustomerMailAddress1", Me._customerMailAddress1)
                Me._items.Add("CustomerMailAddress2", Me._customerMailAddress2)
                Me._items.Add("CustomerMailAddress3", Me._customerMailAddress3)
                Me._items.Add("CustomerMailCity", Me._customerMailCity)
                Me._items.Add("CustomerMailState", Me._customerMailState)
                Me._items.Add("CustomerMailZip", Me._customerMailZip)
                Me._items.Add("CustomerMailCountry", Me._customerMailCountry)
                Me._items.Add("CustomerPassword", Me._customerPassword)
                Me._items.Add("CardNumber", Me._cardNumber)
                Me._items.Add("Preferences", Me._preferences)
                Me._items.Add("FavouriteProduct", Me._favouriteProduct)
                Me._items.Add("NumberOfVisits", Me._numberOfVisits)
                Me._items.Add("CultureID", Me._cultureID)
                Me._items.Add("CustomerLogin", Me._customerLogin)
                Me._items.Add("CustomerWorkPhone", Me._customerWorkPhone)
                Me._items.Add("OrganizationName", Me._organizationName)
                Me._items.Add("Notes", Me._notes)
                Me._items.Add("TaxExemptID", Me._taxExemptID)
                Me._items.Add("CustomerStatus", Me._customerStatus)
                Me._items.Add("CustomerMailFirstName", Me._customerMailFirstName)
                Me._items.Add("CustomerMailLastName", Me._customerMailLastName)
                Me._items.Add("LoyaltyLevel", Me._loyaltyLevel)
                Me._items.Add("LoyaltyPoints", Me._loyaltyPoints)
                Me._items.Add("LanguageID", Me._languageID)
                ' Children goes in by reference, so this entry and the property point at the same
                ' list.
                Me._items.Add("Children", Me._children)
                Me._items.Add("ExternalEntityID", Me._externalEntityID)
                ' A Nullable without a value boxes to Nothing, and one with a value boxes to a
                ' plain Int32. This entry is therefore either Nothing or an Int32.
                Me._items.Add("NationalityId", Me._nationalityId)
                Me._items.Add("LastUpdatedDate", Me._lastUpdatedDate)
                Me._items.Add("AlternateFirstName", Me._alternateFirstName)
                Me._items.Add("AlternateLastName", Me._alternateLastName)
                ' The entry is a boxed Int16, not a BirthdayFlags value, so a consumer must unbox
                ' it as Short before converting it.
                Me._items.Add("BirthdayFlag", Me._birthdayFlag)
                Me._items.Add("AgeRange", Me._ageRange)
                Me._items.Add("HowHeardAboutID", Me._howHeardAboutID)
            End If
            ' Returns the cached dictionary itself, not a copy. Whatever a caller adds or changes
            ' in it stays until a setter clears the cache.
            Return Me._items
        End Get
    End Property
#End Region
    ''' <summary>
    ''' One instance is shared by every caller of Empty. Changes made through it are seen by all
    ''' later callers.
    ''' </summary>
    Private Shared _empty As CustomerInformation

    ''' <summary>
    ''' Singleton Pattern to generate empty, but initialized data for reference
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As CustomerInformation
        Get
            If (_empty Is Nothing) Then
                'initialize
                _empty = New CustomerInformation
                ' Runs through the setters. MinValue and DATETIME_NULL mark every unknown value,
                ' so RegisteredDate, DateOfBirth and InternalOrExternalEntityId all return Nothing
                ' on Empty.
                With _empty
                    ' _empty starts from the parameterless constructor, so each setter here
                    ' compares with the initial values. CustomerInformationID goes from 0 to
                    ' MinValue and raises a change. CustomerStatus 1, LoyaltyPoints 0 and
                    ' BirthdayFlag 7 equal their initialisers and stay silent.
                    .CustomerInformationID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    ' String.Empty here, not Nothing. String.IsNullOrEmpty is the test that treats
                    ' Empty and a parameterless record alike.
                    .CustomerName = String.Empty
                    .CustomerAddress1 = String.Empty
                    .CustomerAddress2 = String.Empty
                    .CustomerAddress3 = String.Empty
                    .CustomerCity = String.Empty
                    .CustomerState = String.Empty
                    .CustomerZip = String.Empty
                    .CustomerCountry = String.Empty
                    .CustomerPhone = String.Empty
                    .CustomerCell = String.Empty
                    .CustomerFax = String.Empty
                    .CustomerEmail = String.Empty
                    .CustomerFirstName = String.Empty
                    .CustomerMiddleName = String.Empty
                    .CustomerLastName = String.Empty
                    .AccountStatus = String.Empty
                    .TaxIDNo = String.Empty
                    .TaxExemptAccountName = String.Empty
                    .EmployeeID = String.Empty
                    .UserID = Int64.MinValue
                    .CustomerSalutation = String.Empty
                    .CustomerSince = MxConstants.DATETIME_NULL
                    .CustomerOptOut = Int32.MinValue
                    .Gender = String.Empty
                    .CustomerType = Int32.MinValue
                    .RewardsType = String.Empty
                    .Birthday = MxConstants.DATETIME_NULL
                    .CustomerMailAddress1 = String.Empty
                    .CustomerMailAddress2 = String.Empty
                    .CustomerMailAddress3 = String.Empty
                    .CustomerMailCity = String.Empty
                    .CustomerMailState = String.Empty
                    .CustomerMailZip = String.Empty
                    .CustomerMailCountry = String.Empty
                    .CustomerPassword = String.Empty
                    .CardNumber = String.Empty
                    .Preferences = String.Empty
                    ' Nothing, like the parameterless default, so this assignment changes nothing
                    ' and raises no event.
                    .FavouriteProduct = Nothing
                    .NumberOfVisits = Int32.MinValue
                    .CultureID = Int64.MinValue
                    .CustomerLogin = String.Empty
                    .CustomerWorkPhone = String.Empty
                    .OrganizationName = String.Empty
                    .Notes = String.Empty
                    .TaxExemptID = String.Empty
                    .CustomerStatus = 1
                    .CustomerMailFirstName = Nothing
                    .CustomerMailLastName = Nothing
                    .LoyaltyLevel = Nothing
                    .LoyaltyPoints = 0
                    .LanguageID = Nothing
                    ' Already Nothing after construction, so this line raises nothing, and Empty
                    ' starts without a list.
                    .Children = Nothing
                    .ExternalEntityID = Int32.MinValue
                    .NationalityId = Nothing
                    .LastUpdatedDate = MxConstants.DATETIME_NULL
                    .AlternateFirstName = Nothing
                    .AlternateLastName = Nothing
                    ' The Or result is a BirthdayFlags value of 7, converted to the Int16 property
                    ' on assignment. It equals the initialiser, so no event is raised.
                    .BirthdayFlag = BirthdayFlags.DaySpecified Or BirthdayFlags.MonthSpecified Or BirthdayFlags.YearSpecified
                    .AgeRange = Nothing
                    .HowHeardAboutID = Int32.MinValue
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Lists the public data properties in the same order as Items. Type.GetProperty returns
    ''' Nothing for a name that matches no property, so renaming a property means renaming it here
    ''' too.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on every call, so a caller can change the one it gets without
        ' affecting later calls.
        Dim properties As New PropertyInfoCollection
        With GetType(CustomerInformation)
            ' GetType(CustomerInformation) is fixed, so a derived class gets this class's
            ' PropertyInfo objects here, not its own.
            properties.Add(.GetProperty("CustomerInformationID"))
            properties.Add(.GetProperty("EntityID"))
            properties.Add(.GetProperty("CustomerName"))
            properties.Add(.GetProperty("CustomerAddress1"))
            properties.Add(.GetProperty("CustomerAddress2"))
            properties.Add(.GetProperty("CustomerAddress3"))
            properties.Add(.GetProperty("CustomerCity"))
            properties.Add(.GetProperty("CustomerState"))
            properties.Add(.GetProperty("CustomerZip"))
            properties.Add(.GetProperty("CustomerCountry"))
            properties.Add(.GetProperty("CustomerPhone"))
            properties.Add(.GetProperty("CustomerCell"))
            properties.Add(.GetProperty("CustomerFax"))
            properties.Add(.GetProperty("CustomerEmail"))
            properties.Add(.GetProperty("CustomerFirstName"))
            properties.Add(.GetProperty("CustomerMiddleName"))
            properties.Add(.GetProperty("CustomerLastName"))
            properties.Add(.GetProperty("AccountStatus"))
            properties.Add(.GetProperty("TaxIDNo"))
            properties.Add(.GetProperty("TaxExemptAccountName"))
            properties.Add(.GetProperty("EmployeeID"))
            properties.Add(.GetProperty("UserID"))
            properties.Add(.GetProperty("CustomerSalutation"))
            properties.Add(.GetProperty("CustomerSince"))
            properties.Add(.GetProperty("CustomerOptOut"))
            properties.Add(.GetProperty("Gender"))
            properties.Add(.GetProperty("CustomerType"))
            properties.Add(.GetProperty("RewardsType"))
            properties.Add(.GetProperty("Birthday"))
            properties.Add(.GetProperty("CustomerMailAddress1"))
            properties.Add(.GetProperty("CustomerMailAddress2"))
            properties.Add(.GetProperty("CustomerMailAddress3"))
            properties.Add(.GetProperty("CustomerMailCity"))
            properties.Add(.GetProperty("CustomerMailState"))
            properties.Add(.GetProperty("CustomerMailZip"))
            properties.Add(.GetProperty("CustomerMailCountry"))
            properties.Add(.GetProperty("CustomerPassword"))
            properties.Add(.GetProperty("CardNumber"))
            properties.Add(.GetProperty("Preferences"))
            properties.Add(.GetProperty("FavouriteProduct"))
            properties.Add(.GetProperty("NumberOfVisits"))
            properties.Add(.GetProperty("CultureID"))
            properties.Add(.GetProperty("CustomerLogin"))
            properties.Add(.GetProperty("CustomerWorkPhone"))
            properties.Add(.GetProperty("OrganizationName"))
            properties.Add(.GetProperty("Notes"))
            properties.Add(.GetProperty("TaxExemptID"))
            properties.Add(.GetProperty("CustomerStatus"))
            properties.Add(.GetProperty("CustomerMailFirstName"))
            properties.Add(.GetProperty("CustomerMailLastName"))
            properties.Add(.GetProperty("LoyaltyLevel"))
            properties.Add(.GetProperty("LoyaltyPoints"))
            properties.Add(.GetProperty("LanguageID"))
            ' Children is listed here but not in ReaderPropertyInformation.
            properties.Add(.GetProperty("Children"))

            properties.Add(.GetProperty("ExternalEntityID"))
            properties.Add(.GetProperty("NationalityId"))
            properties.Add(.GetProperty("LastUpdatedDate"))
            properties.Add(.GetProperty("AlternateFirstName"))
            properties.Add(.GetProperty("AlternateLastName"))
            properties.Add(.GetProperty("BirthdayFlag"))
            properties.Add(.GetProperty("AgeRange"))
            ' Every listed entry is a settable data property. Items and the read-only name, id and
            ' date helpers below are not in the list.
            properties.Add(.GetProperty("HowHeardAboutID"))
        End With
        Return properties
    End Function

    ''' <summary>
    ''' The same list without Children, matching the reader constructor, which does not fill that
    ''' property.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Rebuilt on every call, like PropertyInformation. When a property is added, the two lists
        ' have to be updated by hand to stay in step.
        Dim properties As New PropertyInfoCollection
        With GetType(CustomerInformation)
            properties.Add(.GetProperty("CustomerInformationID"))
            properties.Add(.GetProperty("EntityID"))
            properties.Add(.GetProperty("CustomerName"))
            properties.Add(.GetProperty("CustomerAddress1"))
            properties.Add(.GetProperty("CustomerAddress2"))
            properties.Add(.GetProperty("CustomerAddress3"))
            properties.Add(.GetProperty("CustomerCity"))
            properties.Add(.GetProperty("CustomerState"))
            properties.Add(.GetProperty("CustomerZip"))
            properties.Add(.GetProperty("CustomerCountry"))
            properties.Add(.GetProperty("CustomerPhone"))
            properties.Add(.GetProperty("CustomerCell"))
            properties.Add(.GetProperty("CustomerFax"))
            properties.Add(.GetProperty("CustomerEmail"))
            properties.Add(.GetProperty("CustomerFirstName"))
            properties.Add(.GetProperty("CustomerMiddleName"))
            properties.Add(.GetProperty("CustomerLastName"))
            properties.Add(.GetProperty("AccountStatus"))
            properties.Add(.GetProperty("TaxIDNo"))
            properties.Add(.GetProperty("TaxExemptAccountName"))
            properties.Add(.GetProperty("EmployeeID"))
            properties.Add(.GetProperty("UserID"))
            properties.Add(.GetProperty("CustomerSalutation"))
            properties.Add(.GetProperty("CustomerSince"))
            properties.Add(.GetProperty("CustomerOptOut"))
            properties.Add(.GetProperty("Gender"))
            properties.Add(.GetProperty("CustomerType"))
            properties.Add(.GetProperty("RewardsType"))
            properties.Add(.GetProperty("Birthday"))
            properties.Add(.GetProperty("CustomerMailAddress1"))
            properties.Add(.GetProperty("CustomerMailAddress2"))
            properties.Add(.GetProperty("CustomerMailAddress3"))
            properties.Add(.GetProperty("CustomerMailCity"))
            properties.Add(.GetProperty("CustomerMailState"))
            properties.Add(.GetProperty("CustomerMailZip"))
            properties.Add(.GetProperty("CustomerMailCountry"))
            properties.Add(.GetProperty("CustomerPassword"))
            properties.Add(.GetProperty("CardNumber"))
            properties.Add(.GetProperty("Preferences"))
            properties.Add(.GetProperty("FavouriteProduct"))
            properties.Add(.GetProperty("NumberOfVisits"))
            properties.Add(.GetProperty("CultureID"))
            properties.Add(.GetProperty("CustomerLogin"))
            properties.Add(.GetProperty("CustomerWorkPhone"))
            properties.Add(.GetProperty("OrganizationName"))
            properties.Add(.GetProperty("Notes"))
            properties.Add(.GetProperty("TaxExemptID"))
            properties.Add(.GetProperty("CustomerStatus"))
            properties.Add(.GetProperty("CustomerMailFirstName"))
            properties.Add(.GetProperty("CustomerMailLastName"))
            properties.Add(.GetProperty("LoyaltyLevel"))
            properties.Add(.GetProperty("LoyaltyPoints"))
            properties.Add(.GetProperty("LanguageID"))

            properties.Add(.GetProperty("ExternalEntityID"))
            properties.Add(.GetProperty("NationalityId"))
            properties.Add(.GetProperty("LastUpdatedDate"))
            properties.Add(.GetProperty("AlternateFirstName"))
            properties.Add(.GetProperty("AlternateLastName"))
            properties.Add(.GetProperty("BirthdayFlag"))
            properties.Add(.GetProperty("AgeRange"))
            properties.Add(.GetProperty("HowHeardAboutID"))
        End With
        Return properties
    End Function

    ''' <summary>
    ''' Reads through the overridable name properties, not the fields, so a derived class that
    ''' overrides them changes this result too.
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            ' & treats Nothing as an empty string. A first name "Ann" with no last name gives "Ann
            ' ", and two missing names give " ".
            Return Me.CustomerFirstName & " " & Me.CustomerLastName
        End Get
    End Property

    Public ReadOnly Property LastNameFirstName() As String
        Get
            ' Same Nothing handling as FullName, with the last name first.
            Return Me.CustomerLastName & " " & Me.CustomerFirstName
        End Get
    End Property

    ''' <summary>
    ''' A Nothing name prints as an empty string. For example, id 42 with first name "Ann" and no
    ''' last name gives "42 - Ann ".
    ''' </summary>
    Public ReadOnly Property FullNameWithID() As String
        Get
            ' For example, id 42 gives "42 - Ann Lee". A record loaded without an id shows
            ' -9223372036854775808 (Int64.MinValue).
            Return String.Format("{0} - {1} {2}", Me.CustomerInformationID, Me.CustomerFirstName, Me.CustomerLastName)
        End Get
    End Property

    Public ReadOnly Property InternalOrExternalEntityId() As System.Nullable(Of Int64)
        Get
            ' MinValue marks an unset id. EntityID wins when set, otherwise ExternalEntityID is
            ' widened to Int64, and with neither the result is Nothing. For example, EntityID at
            ' MinValue with ExternalEntityID 17 gives 17.
            If Me.EntityID <> Int64.MinValue Then
                ' For example, EntityID 5 gives 5, whatever ExternalEntityID holds.
                Return Me.EntityID
            ElseIf Me.ExternalEntityID <> Int32.MinValue Then
                ' The Int32 is widened to Int64 and wrapped in the Nullable result.
                Return Me.ExternalEntityID
            End If
            ' Reached only when both ids hold their MinValue markers.
            Return Nothing
        End Get
    End Property

    ' Some banchmark/stress data does not have registration data, this will indicate that.
    Public ReadOnly Property RegisteredDate() As System.Nullable(Of DateTime)
        Get
            ' DATETIME_NULL is the "no date" marker. Any other stored value is returned as a real
            ' date.
            If (Not Me.CustomerSince.Equals(MxConstants.DATETIME_NULL)) Then
                ' Date.Equals compares ticks, so only a value exactly equal to DATETIME_NULL
                ' counts as missing.
                Return Me.CustomerSince
            End If
            Return Nothing
        End Get
    End Property

    ' Some benchmark/stress dats does not have birthdate
    Public ReadOnly Property DateOfBirth() As System.Nullable(Of DateTime)
        Get
            ' The date is returned as stored even when BirthdayFlag lacks the year bit. A
            ' month-only birthday from SetBirthdayFlags therefore comes back as a date in 1904.
            If (Not Me.Birthday.Equals(MxConstants.DATETIME_NULL)) Then
                Return Me.Birthday
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reads BirthdayFlag through the property, so an override of BirthdayFlag also changes this
    ''' result.
    ''' </summary>
    Public ReadOnly Property BirthdayDaySpecified As Boolean
        Get
            ' Tests the day bit only. A flag of 7 (all parts) or 3 (day and month) gives True. A
            ' flag of 2 (month only) gives False, since 2 And 1 = 0.
            Return (Me.BirthdayFlag And BirthdayFlags.DaySpecified) = BirthdayFlags.DaySpecified
        End Get
    End Property

    ''' <summary>
    ''' Records a birthday known only by month, or by month and day, when no full birthday is
    ''' stored. YearSpecified is never set on this path.
    ''' </summary>
    Public Sub SetBirthdayFlags(ByVal day As Integer, ByVal month As Integer)
        ' Once a call has stored a parsed date other than DATETIME_NULL, any later call takes this
        ' branch. For example, SetBirthdayFlags(0, 8) after SetBirthdayFlags(0, 7) sets the flag
        ' to 7 and keeps July 1.
        If (Not Me.Birthday.Equals(MxConstants.DATETIME_NULL)) Then
            ' A stored birthday means all three parts are known. The day and month arguments are
            ' then ignored and Birthday is left unchanged.
            Me.BirthdayFlag = BirthdayFlags.DaySpecified Or BirthdayFlags.MonthSpecified Or BirthdayFlags.YearSpecified
            Return
        End If

        ' Day 1 fills the date when the day is unknown, because a Date needs some day.
        Dim birthdayDay As Integer = 1

        ' A day of 0 means the day is unknown, so only the month is recorded and day 1 fills the
        ' date. For example, day 0 and month 7 give "1904/7/1" with BirthdayFlag 2. Day 15 and
        ' month 3 give "1904/3/15" with BirthdayFlag 3.
        If (day <> 0) Then
            ' The flags are set before the date text is parsed, so they change whatever the parse
            ' gives.
            Me.BirthdayFlag = BirthdayFlags.DaySpecified Or BirthdayFlags.MonthSpecified

            ' The day is used as given, with no range check before parsing. Day 31 with month 4
            ' forms "1904/4/31", which fails to parse.
            birthdayDay = day
        Else
            ' Month only: BirthdayFlag becomes 2 and the day stays 1.
            Me.BirthdayFlag = BirthdayFlags.MonthSpecified
        End If

        ' 1904 is a leap year, so month 2 with day 29 still forms a valid date. YearSpecified is
        ' cleared on this path, so the year is not part of the recorded birthday.
        Dim sDOB As String = String.Format("1904/{0}/{1}", month, birthdayDay)
        ' The seed value does not survive, because Date.TryParse always writes its output argument
        ' and gives Date.MinValue when the text does not parse. A failed parse therefore stores
        ' Date.MinValue in Birthday while BirthdayFlag already shows 2 or 3.
        Dim dateOfBirth As Date = Me.Birthday
        ' The return value is ignored. Parsing follows the current culture's date rules, and those
        ' decide whether the year/month/day text is accepted.
        Date.TryParse(sDOB, dateOfBirth)

        ' Going through the setter raises the Birthday change event and drops the Items cache when
        ' the date differs.
        Me.Birthday = dateOfBirth
    End Sub

    ''' <summary>
    ''' IsNullOrEmpty does not trim, so a single space counts as a filled name. " " and "Kim" give "
    ''' Kim", while "Jo" and "Kim" give "Jo Kim".
    ''' </summary>
    Public ReadOnly Property AlternateName As String
        Get
            ' Both alternate names must be non-empty. With only one of them filled, CustomerName
            ' is returned instead, and that may be Nothing.
            If (Not String.IsNullOrEmpty(AlternateFirstName) AndAlso Not String.IsNullOrEmpty(AlternateLastName)) Then
                Return AlternateFirstName & " " & AlternateLastName
            End If
            Return CustomerName
        End Get
    End Property
End Class
