Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Exceptions
Imports Brinofen.Common.Collections
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

''' <summary>
''' Serializable entity for one employee. Each public setter compares the new value with the
''' stored one. Only on a change does it store the value, raise OnPropertyChanged with the
''' property name and drop the Items cache. Absent values are held as markers: MinValue for
''' numbers, DATETIME_NULL for dates, and Nothing or String.Empty for strings, depending on
''' which loader ran.
''' </summary>
<Serializable()> Public Class Employee
    Inherits Brinofen.Common.Domain.EntityBase

    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields in the debugger, so only the
    ''' properties show there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _userID As Long
    ''' <summary>
    ''' Starts as Nothing after New() and stays Nothing when the reader supplies no value, but
    ''' becomes String.Empty when the dictionary lacks the key or when Empty is built. A test for a
    ''' missing user name must therefore accept both Nothing and String.Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _userName As String
    ''' <summary>
    ''' UserPassword and POSPswd are plain string fields. Items, both property lists and the
    ''' copy constructor include them like any other field.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _userPassword As String
    ''' <summary>
    ''' Long.MinValue comes from either loader when no value is found, but the field is 0 after
    ''' New() or after copying a default-built Employee. A check such as EntityID &gt; 0 treats both
    ''' as unset, while EntityID = Long.MinValue catches only the loaders' marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    ''' <summary>
    ''' Held apart from _entityID with no shared rule, so the setters, loaders and Items treat the
    ''' two as unrelated numbers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityTypeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _title As String
    ''' <summary>
    ''' First, middle and last names are stored separately, and nothing in this class joins them
    ''' into a full name, so any display form is assembled by the caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _firstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _middleName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastName As String
    ''' <summary>
    ''' The street fields from Address1 to Country and the Mail fields below are two independent
    ''' sets. No code here copies one set into the other when one is blank.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _address1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _address2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _city As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _state As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _postCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _country As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _telephone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fax As String
    ''' <summary>
    ''' The Mail fields match Address1 through Country in type and order, and each loader reads them
    ''' under their own column or key names, so the two sets load independently.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mailAddress1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mailAddress2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mailCity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mailState As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mailPostCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mailCountry As String
    ''' <summary>
    ''' JobTitle and JobTitleID are separate Long fields loaded from separate columns, and
    ''' nothing in this class keeps them in agreement.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _jobTitle As Long
    ''' <summary>
    ''' Rank is free text, and the ordinal comparison in its setter makes "Senior" and "senior"
    ''' different values that each raise a change when one replaces the other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rank As String
    ''' <summary>
    ''' Compared as text rather than as an EmployeeStatus, so any string is accepted here, including
    ''' one that matches no member of that enum.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _user_Email As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mobile As String
    ''' <summary>
    ''' Date.MinValue after New(), and DATETIME_NULL from both loaders and from Empty. Age returns
    ''' Nothing only for DATETIME_NULL, so whether a freshly built Employee reports an age depends
    ''' on how those two values compare.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateOfBirth As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _iDNumber As String
    ''' <summary>
    ''' EmployeeID, UserID and PersonId are three separate Long identifiers. No code here derives
    ''' one from another or checks that they agree.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _employeeID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSIDName As String
    ''' <summary>
    ''' A Boolean has no room for a marker. It is False after New(), False from either loader when
    ''' no value is found, and False in Empty, so False here means either cleared or unknown.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isSplashHidden As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSPswd As String
    ''' <summary>
    ''' Follows the same date conventions as _dateOfBirth, and nothing checks that it falls after
    ''' the birth date.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _since As Date
    ''' <summary>
    ''' Free text, not an EmploymentType value. Any string, including one that names no member of
    ''' that enum, is stored as given.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _type As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _divisionID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _departmentID As Long
    ''' <summary>
    ''' Loaded from its own JobTitleID column or key. Setting JobTitle leaves this field unchanged,
    ''' and the reverse holds as well.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _jobTitleID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _teamID As Long
    ''' <summary>
    ''' EmployeeNumber and OwnerEmployeeNumber are both plain strings, and no link between them is
    ''' checked here, so OwnerEmployeeNumber may hold a number that no loaded Employee has.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _employeeNumber As String
    ''' <summary>
    ''' Integer.MinValue marks unset in the loaders and in Empty, while New() leaves 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _languageId As Integer
    ''' <summary>
    ''' Both format strings are stored as given. Nothing here validates them or applies them to
    ''' DateOfBirth or Since.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _longDateFormat As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _shortDateFormat As String
    ''' <summary>
    ''' Whole hours only, so an offset such as 5.5 hours cannot be held. Loaders use
    ''' Integer.MinValue for an unset offset, and adding that to a time without checking for it
    ''' gives a nonsense result.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _timeZoneOffsetHours As Integer
    ''' <summary>
    ''' The four emergency fields are independent strings, so a contact name may be stored with no
    ''' phone or mobile, and the reverse.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _emergencyContact As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _emergencyRelationship As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _emergencyPhone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _emergencyMobile As String
    ''' <summary>
    ''' CultureID is a Long while LanguageId is an Integer, and they are set independently. An unset
    ''' CultureID is Long.MinValue, and an unset LanguageId is Integer.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cultureID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _webSiteID As Integer
    ''' <summary>
    ''' The type is Short, so the unset marker is Short.MinValue, -32768, and a real skin number of
    ''' -32768 could not be told from unset.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _skinId As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _labourAgeCategoryId As Integer
    ''' <summary>
    ''' Like _isSplashHidden, a False here also stands for a value that was absent when loading.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _payAllBreaks As Boolean
    ''' <summary>
    ''' Apart from the strings, this is the only entity data field that holds a reference. The
    ''' reader constructor leaves it Nothing, so a reader-loaded Employee carries no list until its
    ''' setter is called.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityUserList As EntityUserList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pOSClockId As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ownerEmployeeNumber As String
    ''' <summary>
    ''' A Short like _skinId. The loaders and Empty use -32768 to mark it unset, while New() leaves
    ''' 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _passwordVersion As Short
    ''' <summary>
    ''' Loaded with False as its fallback, so a row or dictionary without this value gives an
    ''' employee whose logon reads as not disabled.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _logonDisabled As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _badgeNo As String
    ''' <summary>
    ''' Long.MinValue when absent from either loader, like the other identifiers.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _personId As Long

    ''' <summary>
    ''' Cache behind Items. Nothing means it must be rebuilt on the next read, and every setter
    ''' that changes a value resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Underlying values start at 1, so 0, the default of an unassigned variable of this type,
    ''' matches no named member. EnumDescription supplies the display text, such as "Part Time"
    ''' with a space. The Type property is a String, and this class does not convert between it
    ''' and this enum.
    ''' </summary>
    Public Enum EmploymentType As Byte
        ''' <summary>
        ''' As Byte limits every member to the range 0 to 255. A cast such as CType(CByte(7),
        ''' EmploymentType) yields an unnamed value without error, because nothing here checks the
        ''' range.
        ''' </summary>
        <EnumDescription("Casual")> Casual = 1
        <EnumDescription("Part Time")> PartTime = 2
        <EnumDescription("Permanent")> Permanent = 3
    End Enum

    ''' <summary>
    ''' Values run from 1 to 3, and 0 names no status. Status is stored as a String, and this
    ''' class does not convert between it and this enum.
    ''' </summary>
    Public Enum EmployeeStatus As Byte
        ''' <summary>
        ''' As with EmploymentType, the numbers are fixed by position from 1, and a cast from any
        ''' other Byte gives an unnamed status without error.
        ''' </summary>
        <EnumDescription("Active")> Active = 1
        <EnumDescription("On Leave")> OnLeave = 2
        <EnumDescription("Terminated")> Terminated = 3
    End Enum

    ''' <summary>
    ''' Values run from 1 to 4, and 0 names no title. Title is stored as a String, and this
    ''' class does not convert between it and this enum.
    ''' </summary>
    Public Enum EmployeeTitle As Byte
        ''' <summary>
        ''' Titles are numbered in declaration order from 1, so inserting a member before Dr would
        ''' change the number Dr stands for.
        ''' </summary>
        <EnumDescription("Mr")> Mr = 1
        <EnumDescription("Mrs")> Mrs = 2
        <EnumDescription("Ms")> Ms = 3
        <EnumDescription("Dr")> Dr = 4
    End Enum

    ''' <summary>
    ''' Elapsed time since DateOfBirth, measured against local DateTime.Now. It is a TimeSpan,
    ''' not a count of years. Dividing TotalDays by about 365.25 gives years, so 9131 days is
    ''' about 25. Returns Nothing only when DateOfBirth equals DATETIME_NULL, the fallback the
    ''' loaders use for an absent date. A birth date in the future gives a negative span.
    ''' </summary>
    Public ReadOnly Property Age As TimeSpan?
        Get
            ' The <> operator on Date compares ticks only, so a DateOfBirth equal to DATETIME_NULL
            ' in ticks but with a different Kind still counts as absent.
            If Me.DateOfBirth <> MxConstants.DATETIME_NULL Then
                ' DateTime.Now is local time and Subtract ignores Kind, so a birth date held as
                ' UTC is treated as if it were local. The span is computed on every read and is
                ' cached nowhere, Items included.
                Return DateTime.Now.Subtract(Me.DateOfBirth)
            End If
            ' Nothing becomes a TimeSpan? with no value. Callers test HasValue first, because
            ' reading Value on it throws InvalidOperationException.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Long.MinValue marks an unset ID after either loader and in Empty, while New() leaves 0.
    ''' Because the property is Overridable and the copy constructor assigns through it, an override
    ''' in a subclass runs during New(source) before the subclass's own constructor body.
    ''' </summary>
    Public Overridable Property UserID() As Long
        Get
            ' Returns the field as is, with no marker translation, so a caller may receive
            ' Long.MinValue or 0 for an ID that was never set.
            Return _userID
        End Get
        Set(ByVal value As Long)
            ' Long is a value type, so CObj boxes it and never yields Nothing. The first and
            ' third tests are therefore always False, and only the Equals test decides. The
            ' value is stored, OnPropertyChanged fires and the Items cache is dropped only
            ' when the number actually changes. The same holds for every numeric, Boolean and
            ' Date setter in this class.
            If (CObj(_userID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _userID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_userID) IsNot Nothing) Then
                ' The field is written before the cache is cleared and the event raised, so
                ' anything triggered by the event reads the new UserID.
                _userID = value
                ' The cache is cleared ahead of OnPropertyChanged, so code run by the event that
                ' reads Items gets a dictionary rebuilt from the new field values rather than the
                ' old cached one.
                _items = Nothing
                ' A literal name. Renaming the property does not update this string, the Items
                ' key, the loader column and key names or the PropertyInformation entries, which
                ' all spell UserID separately.
                OnPropertyChanged("UserID")
            End If
        End Set
    End Property

    Public Overridable Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            ' The three tests cover Nothing on either side before Equals is called, so Equals
            ' is never called on a Nothing field. String.Equals is ordinal and case-sensitive.
            ' Changing only the case raises the event, while assigning an equal string does
            ' not. Nothing and String.Empty count as different values. Every string setter in
            ' this class follows this pattern.
            If (_userName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _userName.Equals(value)) OrElse (value Is Nothing AndAlso _userName IsNot Nothing) Then
                _userName = value
                _items = Nothing
                OnPropertyChanged("UserName")
            End If
        End Set
    End Property

    Public Overridable Property UserPassword() As String
        Get
            Return _userPassword
        End Get
        Set(ByVal value As String)
            If (_userPassword Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _userPassword.Equals(value)) OrElse (value Is Nothing AndAlso _userPassword IsNot Nothing) Then
                _userPassword = value
                _items = Nothing
                OnPropertyChanged("UserPassword")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property EntityTypeID() As Long
        Get
            Return _entityTypeID
        End Get
        Set(ByVal value As Long)
            If (CObj(_entityTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _entityTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityTypeID) IsNot Nothing) Then
                _entityTypeID = value
                _items = Nothing
                OnPropertyChanged("EntityTypeID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any string is accepted without consulting EmployeeTitle, so "Mr" and "Mr." are stored as
    ''' different titles, and replacing one with the other raises a change.
    ''' </summary>
    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            If (_title Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse (value Is Nothing AndAlso _title IsNot Nothing) Then
                _title = value
                _items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    Public Overridable Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            If (_firstName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _firstName.Equals(value)) OrElse (value Is Nothing AndAlso _firstName IsNot Nothing) Then
                _firstName = value
                _items = Nothing
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property

    Public Overridable Property MiddleName() As String
        Get
            Return _middleName
        End Get
        Set(ByVal value As String)
            If (_middleName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _middleName.Equals(value)) OrElse (value Is Nothing AndAlso _middleName IsNot Nothing) Then
                _middleName = value
                _items = Nothing
                OnPropertyChanged("MiddleName")
            End If
        End Set
    End Property

    Public Overridable Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            If (_lastName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _lastName.Equals(value)) OrElse (value Is Nothing AndAlso _lastName IsNot Nothing) Then
                _lastName = value
                _items = Nothing
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property

    Public Overridable Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal value As String)
            If (_address1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _address1.Equals(value)) OrElse (value Is Nothing AndAlso _address1 IsNot Nothing) Then
                _address1 = value
                _items = Nothing
                OnPropertyChanged("Address1")
            End If
        End Set
    End Property

    Public Overridable Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal value As String)
            If (_address2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _address2.Equals(value)) OrElse (value Is Nothing AndAlso _address2 IsNot Nothing) Then
                _address2 = value
                _items = Nothing
                OnPropertyChanged("Address2")
            End If
        End Set
    End Property

    Public Overridable Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            If (_city Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _city.Equals(value)) OrElse (value Is Nothing AndAlso _city IsNot Nothing) Then
                _city = value
                _items = Nothing
                OnPropertyChanged("City")
            End If
        End Set
    End Property

    Public Overridable Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal value As String)
            If (_state Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso _state IsNot Nothing) Then
                _state = value
                _items = Nothing
                OnPropertyChanged("State")
            End If
        End Set
    End Property

    Public Overridable Property PostCode() As String
        Get
            Return _postCode
        End Get
        Set(ByVal value As String)
            If (_postCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _postCode.Equals(value)) OrElse (value Is Nothing AndAlso _postCode IsNot Nothing) Then
                _postCode = value
                _items = Nothing
                OnPropertyChanged("PostCode")
            End If
        End Set
    End Property

    Public Overridable Property Country() As String
        Get
            Return _country
        End Get
        Set(ByVal value As String)
            If (_country Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _country.Equals(value)) OrElse (value Is Nothing AndAlso _country IsNot Nothing) Then
                _country = value
                _items = Nothing
                OnPropertyChanged("Country")
            End If
        End Set
    End Property

    Public Overridable Property Telephone() As String
        Get
            Return _telephone
        End Get
        Set(ByVal value As String)
            If (_telephone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _telephone.Equals(value)) OrElse (value Is Nothing AndAlso _telephone IsNot Nothing) Then
                _telephone = value
                _items = Nothing
                OnPropertyChanged("Telephone")
            End If
        End Set
    End Property

    Public Overridable Property Fax() As String
        Get
            Return _fax
        End Get
        Set(ByVal value As String)
            If (_fax Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _fax.Equals(value)) OrElse (value Is Nothing AndAlso _fax IsNot Nothing) Then
                _fax = value
                _items = Nothing
                OnPropertyChanged("Fax")
            End If
        End Set
    End Property

    ''' <summary>
    ''' No fallback to Address1 exists, so a blank mailing address stays blank even when a street
    ''' address is set.
    ''' </summary>
    Public Overridable Property MailAddress1() As String
        Get
            Return _mailAddress1
        End Get
        Set(ByVal value As String)
            If (_mailAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mailAddress1.Equals(value)) OrElse (value Is Nothing AndAlso _mailAddress1 IsNot Nothing) Then
                _mailAddress1 = value
                _items = Nothing
                OnPropertyChanged("MailAddress1")
            End If
        End Set
    End Property

    Public Overridable Property MailAddress2() As String
        Get
            Return _mailAddress2
        End Get
        Set(ByVal value As String)
            If (_mailAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mailAddress2.Equals(value)) OrElse (value Is Nothing AndAlso _mailAddress2 IsNot Nothing) Then
                _mailAddress2 = value
                _items = Nothing
                OnPropertyChanged("MailAddress2")
            End If
        End Set
    End Property

    Public Overridable Property MailCity() As String
        Get
            Return _mailCity
        End Get
        Set(ByVal value As String)
            If (_mailCity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mailCity.Equals(value)) OrElse (value Is Nothing AndAlso _mailCity IsNot Nothing) Then
                _mailCity = value
                _items = Nothing
                OnPropertyChanged("MailCity")
            End If
        End Set
    End Property

    Public Overridable Property MailState() As String
        Get
            Return _mailState
        End Get
        Set(ByVal value As String)
            If (_mailState Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mailState.Equals(value)) OrElse (value Is Nothing AndAlso _mailState IsNot Nothing) Then
                _mailState = value
                _items = Nothing
                OnPropertyChanged("MailState")
            End If
        End Set
    End Property

    Public Overridable Property MailPostCode() As String
        Get
            Return _mailPostCode
        End Get
        Set(ByVal value As String)
            If (_mailPostCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mailPostCode.Equals(value)) OrElse (value Is Nothing AndAlso _mailPostCode IsNot Nothing) Then
                _mailPostCode = value
                _items = Nothing
                OnPropertyChanged("MailPostCode")
            End If
        End Set
    End Property

    Public Overridable Property MailCountry() As String
        Get
            Return _mailCountry
        End Get
        Set(ByVal value As String)
            If (_mailCountry Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mailCountry.Equals(value)) OrElse (value Is Nothing AndAlso _mailCountry IsNot Nothing) Then
                _mailCountry = value
                _items = Nothing
                OnPropertyChanged("MailCountry")
            End If
        End Set
    End Property

    Public Overridable Property JobTitle() As Long
        Get
            Return _jobTitle
        End Get
        Set(ByVal value As Long)
            If (CObj(_jobTitle) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _jobTitle.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_jobTitle) IsNot Nothing) Then
                _jobTitle = value
                _items = Nothing
                OnPropertyChanged("JobTitle")
            End If
        End Set
    End Property

    Public Overridable Property Rank() As String
        Get
            Return _rank
        End Get
        Set(ByVal value As String)
            If (_rank Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _rank.Equals(value)) OrElse (value Is Nothing AndAlso _rank IsNot Nothing) Then
                _rank = value
                _items = Nothing
                OnPropertyChanged("Rank")
            End If
        End Set
    End Property

    ''' <summary>
    ''' EmployeeStatus member names have no spaces, so EmployeeStatus.OnLeave.ToString() gives
    ''' "OnLeave" while its description is "On Leave". A Status stored from one form will not equal
    ''' the other under this setter's ordinal test.
    ''' </summary>
    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            If (_status Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (value Is Nothing AndAlso _status IsNot Nothing) Then
                _status = value
                _items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as any string, with no format check, so text without an at sign is kept as given.
    ''' </summary>
    Public Overridable Property User_Email() As String
        Get
            Return _user_Email
        End Get
        Set(ByVal value As String)
            If (_user_Email Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _user_Email.Equals(value)) OrElse (value Is Nothing AndAlso _user_Email IsNot Nothing) Then
                _user_Email = value
                _items = Nothing
                OnPropertyChanged("User_Email")
            End If
        End Set
    End Property

    Public Overridable Property Mobile() As String
        Get
            Return _mobile
        End Get
        Set(ByVal value As String)
            If (_mobile Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mobile.Equals(value)) OrElse (value Is Nothing AndAlso _mobile IsNot Nothing) Then
                _mobile = value
                _items = Nothing
                OnPropertyChanged("Mobile")
            End If
        End Set
    End Property

    Public Overridable Property DateOfBirth() As Date
        Get
            Return _dateOfBirth
        End Get
        Set(ByVal value As Date)
            ' DateTime.Equals compares ticks only. A value that differs from the stored one
            ' only in Kind (local, UTC or unspecified) is treated as unchanged and is not
            ' stored, and no event is raised.
            If (CObj(_dateOfBirth) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _dateOfBirth.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_dateOfBirth) IsNot Nothing) Then
                _dateOfBirth = value
                _items = Nothing
                OnPropertyChanged("DateOfBirth")
            End If
        End Set
    End Property

    Public Overridable Property IDNumber() As String
        Get
            Return _iDNumber
        End Get
        Set(ByVal value As String)
            If (_iDNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _iDNumber.Equals(value)) OrElse (value Is Nothing AndAlso _iDNumber IsNot Nothing) Then
                _iDNumber = value
                _items = Nothing
                OnPropertyChanged("IDNumber")
            End If
        End Set
    End Property

    Public Overridable Property EmployeeID() As Long
        Get
            Return _employeeID
        End Get
        Set(ByVal value As Long)
            If (CObj(_employeeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _employeeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_employeeID) IsNot Nothing) Then
                _employeeID = value
                _items = Nothing
                OnPropertyChanged("EmployeeID")
            End If
        End Set
    End Property

    Public Overridable Property POSIDName() As String
        Get
            Return _pOSIDName
        End Get
        Set(ByVal value As String)
            If (_pOSIDName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _pOSIDName.Equals(value)) OrElse (value Is Nothing AndAlso _pOSIDName IsNot Nothing) Then
                _pOSIDName = value
                _items = Nothing
                OnPropertyChanged("POSIDName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Boolean can only flip, so assigning True twice raises one event, on the first assignment,
    ''' and the second assignment changes nothing.
    ''' </summary>
    Public Overridable Property IsSplashHidden() As Boolean
        Get
            Return _isSplashHidden
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_isSplashHidden) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isSplashHidden.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isSplashHidden) IsNot Nothing) Then
                _isSplashHidden = value
                _items = Nothing
                OnPropertyChanged("IsSplashHidden")
            End If
        End Set
    End Property

    Public Overridable Property POSPswd() As String
        Get
            Return _pOSPswd
        End Get
        Set(ByVal value As String)
            If (_pOSPswd Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _pOSPswd.Equals(value)) OrElse (value Is Nothing AndAlso _pOSPswd IsNot Nothing) Then
                _pOSPswd = value
                _items = Nothing
                OnPropertyChanged("POSPswd")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same tick-only comparison as DateOfBirth and no ordering check against it, so a
    ''' Since earlier than the birth date is accepted.
    ''' </summary>
    Public Overridable Property Since() As Date
        Get
            Return _since
        End Get
        Set(ByVal value As Date)
            If (CObj(_since) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _since.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_since) IsNot Nothing) Then
                _since = value
                _items = Nothing
                OnPropertyChanged("Since")
            End If
        End Set
    End Property

    ''' <summary>
    ''' EmploymentType.PartTime.ToString() gives "PartTime" while its description is "Part Time", so
    ''' the two forms stored here compare as different strings. Inside this class the bare name Type
    ''' refers to this property, which is why PropertyInformation spells out System.Type.
    ''' </summary>
    Public Overridable Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            If (_type Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (value Is Nothing AndAlso _type IsNot Nothing) Then
                _type = value
                _items = Nothing
                OnPropertyChanged("Type")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionID, DepartmentID and TeamID are set independently, so no hierarchy is enforced, and
    ''' a team number from another department is stored without complaint.
    ''' </summary>
    Public Overridable Property DivisionID() As Long
        Get
            Return _divisionID
        End Get
        Set(ByVal value As Long)
            If (CObj(_divisionID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _divisionID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_divisionID) IsNot Nothing) Then
                _divisionID = value
                _items = Nothing
                OnPropertyChanged("DivisionID")
            End If
        End Set
    End Property

    Public Overridable Property DepartmentID() As Long
        Get
            Return _departmentID
        End Get
        Set(ByVal value As Long)
            If (CObj(_departmentID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _departmentID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_departmentID) IsNot Nothing) Then
                _departmentID = value
                _items = Nothing
                OnPropertyChanged("DepartmentID")
            End If
        End Set
    End Property

    Public Overridable Property JobTitleID() As Long
        Get
            Return _jobTitleID
        End Get
        Set(ByVal value As Long)
            If (CObj(_jobTitleID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _jobTitleID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_jobTitleID) IsNot Nothing) Then
                _jobTitleID = value
                _items = Nothing
                OnPropertyChanged("JobTitleID")
            End If
        End Set
    End Property

    Public Overridable Property TeamID() As Long
        Get
            Return _teamID
        End Get
        Set(ByVal value As Long)
            If (CObj(_teamID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _teamID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_teamID) IsNot Nothing) Then
                _teamID = value
                _items = Nothing
                OnPropertyChanged("TeamID")
            End If
        End Set
    End Property

    Public Overridable Property EmployeeNumber() As String
        Get
            Return _employeeNumber
        End Get
        Set(ByVal value As String)
            If (_employeeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _employeeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _employeeNumber IsNot Nothing) Then
                _employeeNumber = value
                _items = Nothing
                OnPropertyChanged("EmployeeNumber")
            End If
        End Set
    End Property

    Public Overridable Property LanguageId() As Integer
        Get
            Return _languageId
        End Get
        Set(ByVal value As Integer)
            If (CObj(_languageId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _languageId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_languageId) IsNot Nothing) Then
                _languageId = value
                _items = Nothing
                OnPropertyChanged("LanguageId")
            End If
        End Set
    End Property

    Public Overridable Property LongDateFormat() As String
        Get
            Return _longDateFormat
        End Get
        Set(ByVal value As String)
            If (_longDateFormat Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _longDateFormat.Equals(value)) OrElse (value Is Nothing AndAlso _longDateFormat IsNot Nothing) Then
                _longDateFormat = value
                _items = Nothing
                OnPropertyChanged("LongDateFormat")
            End If
        End Set
    End Property

    Public Overridable Property ShortDateFormat() As String
        Get
            Return _shortDateFormat
        End Get
        Set(ByVal value As String)
            If (_shortDateFormat Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _shortDateFormat.Equals(value)) OrElse (value Is Nothing AndAlso _shortDateFormat IsNot Nothing) Then
                _shortDateFormat = value
                _items = Nothing
                OnPropertyChanged("ShortDateFormat")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any Integer, so 100 or -100 hours are kept as given. Integer.MinValue from
    ''' the loaders passes the same test and means unset only by convention.
    ''' </summary>
    Public Overridable Property TimeZoneOffsetHours() As Integer
        Get
            Return _timeZoneOffsetHours
        End Get
        Set(ByVal value As Integer)
            If (CObj(_timeZoneOffsetHours) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _timeZoneOffsetHours.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_timeZoneOffsetHours) IsNot Nothing) Then
                _timeZoneOffsetHours = value
                _items = Nothing
                OnPropertyChanged("TimeZoneOffsetHours")
            End If
        End Set
    End Property

    Public Overridable Property EmergencyContact() As String
        Get
            Return _emergencyContact
        End Get
        Set(ByVal value As String)
            If (_emergencyContact Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _emergencyContact.Equals(value)) OrElse (value Is Nothing AndAlso _emergencyContact IsNot Nothing) Then
                _emergencyContact = value
                _items = Nothing
                OnPropertyChanged("EmergencyContact")
            End If
        End Set
    End Property

    Public Overridable Property EmergencyRelationship() As String
        Get
            Return _emergencyRelationship
        End Get
        Set(ByVal value As String)
            If (_emergencyRelationship Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _emergencyRelationship.Equals(value)) OrElse (value Is Nothing AndAlso _emergencyRelationship IsNot Nothing) Then
                _emergencyRelationship = value
                _items = Nothing
                OnPropertyChanged("EmergencyRelationship")
            End If
        End Set
    End Property

    Public Overridable Property EmergencyPhone() As String
        Get
            Return _emergencyPhone
        End Get
        Set(ByVal value As String)
            If (_emergencyPhone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _emergencyPhone.Equals(value)) OrElse (value Is Nothing AndAlso _emergencyPhone IsNot Nothing) Then
                _emergencyPhone = value
                _items = Nothing
                OnPropertyChanged("EmergencyPhone")
            End If
        End Set
    End Property

    Public Overridable Property EmergencyMobile() As String
        Get
            Return _emergencyMobile
        End Get
        Set(ByVal value As String)
            If (_emergencyMobile Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _emergencyMobile.Equals(value)) OrElse (value Is Nothing AndAlso _emergencyMobile IsNot Nothing) Then
                _emergencyMobile = value
                _items = Nothing
                OnPropertyChanged("EmergencyMobile")
            End If
        End Set
    End Property

    Public Overridable Property CultureID() As Long
        Get
            Return _cultureID
        End Get
        Set(ByVal value As Long)
            If (CObj(_cultureID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cultureID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cultureID) IsNot Nothing) Then
                _cultureID = value
                _items = Nothing
                OnPropertyChanged("CultureID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue marks unset in both loaders and in Empty, while New() leaves 0.
    ''' </summary>
    Public Overridable Property WebSiteID() As Integer
        Get
            Return _webSiteID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_webSiteID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _webSiteID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_webSiteID) IsNot Nothing) Then
                _webSiteID = value
                _items = Nothing
                OnPropertyChanged("WebSiteID")
            End If
        End Set
    End Property

    Public Overridable Property SkinId() As Short
        Get
            Return _skinId
        End Get
        Set(ByVal value As Short)
            If (CObj(_skinId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _skinId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_skinId) IsNot Nothing) Then
                _skinId = value
                _items = Nothing
                OnPropertyChanged("SkinId")
            End If
        End Set
    End Property

    Public Overridable Property LabourAgeCategoryId() As Integer
        Get
            Return _labourAgeCategoryId
        End Get
        Set(ByVal value As Integer)
            If (CObj(_labourAgeCategoryId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _labourAgeCategoryId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_labourAgeCategoryId) IsNot Nothing) Then
                _labourAgeCategoryId = value
                _items = Nothing
                OnPropertyChanged("LabourAgeCategoryId")
            End If
        End Set
    End Property

    Public Overridable Property PayAllBreaks() As Boolean
        Get
            Return _payAllBreaks
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_payAllBreaks) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _payAllBreaks.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_payAllBreaks) IsNot Nothing) Then
                _payAllBreaks = value
                _items = Nothing
                OnPropertyChanged("PayAllBreaks")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps the reference it is given. Later changes made to that list object through
    ''' another reference appear here and in a built Items without raising OnPropertyChanged or
    ''' clearing the cache.
    ''' </summary>
    Public Overridable Property EntityUserList() As EntityUserList
        Get
            Return _entityUserList
        End Get
        Set(ByVal value As EntityUserList)
            ' Change detection relies on EntityUserList's own Equals, so that type decides
            ' what counts as a change here.
            If (_entityUserList Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entityUserList.Equals(value)) OrElse (value Is Nothing AndAlso _entityUserList IsNot Nothing) Then
                _entityUserList = value
                _items = Nothing
                OnPropertyChanged("EntityUserList")
            End If
        End Set
    End Property

    Public Overridable Property POSClockId() As String
        Get
            Return _pOSClockId
        End Get
        Set(ByVal value As String)
            If (_pOSClockId Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _pOSClockId.Equals(value)) OrElse (value Is Nothing AndAlso _pOSClockId IsNot Nothing) Then
                _pOSClockId = value
                _items = Nothing
                OnPropertyChanged("POSClockId")
            End If
        End Set
    End Property

    Public Overridable Property OwnerEmployeeNumber() As String
        Get
            Return _ownerEmployeeNumber
        End Get
        Set(ByVal value As String)
            If (_ownerEmployeeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _ownerEmployeeNumber.Equals(value)) OrElse (value Is Nothing AndAlso _ownerEmployeeNumber IsNot Nothing) Then
                _ownerEmployeeNumber = value
                _items = Nothing
                OnPropertyChanged("OwnerEmployeeNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Short.MinValue here makes the value look unset to any code that follows the
    ''' loaders' marker.
    ''' </summary>
    Public Overridable Property PasswordVersion() As Short
        Get
            Return _passwordVersion
        End Get
        Set(ByVal value As Short)
            If (CObj(_passwordVersion) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _passwordVersion.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_passwordVersion) IsNot Nothing) Then
                _passwordVersion = value
                _items = Nothing
                OnPropertyChanged("PasswordVersion")
            End If
        End Set
    End Property

    Public Overridable Property LogonDisabled() As Boolean
        Get
            Return _logonDisabled
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_logonDisabled) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _logonDisabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_logonDisabled) IsNot Nothing) Then
                _logonDisabled = value
                _items = Nothing
                OnPropertyChanged("LogonDisabled")
            End If
        End Set
    End Property

    Public Overridable Property BadgeNo() As String
        Get
            Return _badgeNo
        End Get
        Set(ByVal value As String)
            If (_badgeNo Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _badgeNo.Equals(value)) OrElse (value Is Nothing AndAlso _badgeNo IsNot Nothing) Then
                _badgeNo = value
                _items = Nothing
                OnPropertyChanged("BadgeNo")
            End If
        End Set
    End Property

    Public Overridable Property PersonId() As Long
        Get
            Return _personId
        End Get
        Set(ByVal value As Long)
            If (CObj(_personId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _personId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_personId) IsNot Nothing) Then
                _personId = value
                _items = Nothing
                OnPropertyChanged("PersonId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its CLR default: 0, Nothing, False and Date.MinValue. These differ
    ''' from the MinValue markers used by the loaders and by Empty, so a new Employee has UserID
    ''' 0, not Long.MinValue.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no OnPropertyChanged is raised and the setters' change
    ''' checks are skipped. Parameters follow field order. Many neighbours share a type (Long or
    ''' String), so swapped arguments compile without error.
    ''' </summary>
    Public Sub New(ByVal userID As Long, _
ByVal userName As String, _
ByVal userPassword As String, _
ByVal entityID As Long, _
ByVal entityTypeID As Long, _
ByVal title As String, _
ByVal firstName As String, _
ByVal middleName As String, _
ByVal lastName As String, _
ByVal address1 As String, _
ByVal address2 As String, _
ByVal city As String, _
ByVal state As String, _
ByVal postCode As String, _
ByVal country As String, _
ByVal telephone As String, _
ByVal fax As String, _
ByVal mailAddress1 As String, _
ByVal mailAddress2 As String, _
ByVal mailCity As String, _
ByVal mailState As String, _
ByVal mailPostCode As String, _
ByVal mailCountry As String, _
ByVal jobTitle As Long, _
ByVal rank As String, _
ByVal status As String, _
ByVal user_Email As String, _
ByVal mobile As String, _
ByVal dateOfBirth As Date, _
ByVal iDNumber As String, _
ByVal employeeID As Long, _
ByVal pOSIDName As String, _
ByVal isSplashHidden As Boolean, _
ByVal pOSPswd As String, _
ByVal since As Date, _
ByVal type As String, _
ByVal divisionID As Long, _
ByVal departmentID As Long, _
ByVal jobTitleID As Long, _
ByVal teamID As Long, _
ByVal employeeNumber As String, _
ByVal languageId As Integer, _
ByVal longDateFormat As String, _
ByVal shortDateFormat As String, _
ByVal timeZoneOffsetHours As Integer, _
ByVal emergencyContact As String, _
ByVal emergencyRelationship As String, _
ByVal emergencyPhone As String, _
ByVal emergencyMobile As String, _
ByVal cultureID As Long, _
ByVal webSiteID As Integer, _
ByVal skinId As Short, _
ByVal labourAgeCategoryId As Integer, _
ByVal payAllBreaks As Boolean, _
ByVal entityUserList As EntityUserList, _
ByVal pOSClockId As String, _
ByVal ownerEmployeeNumber As String, _
ByVal passwordVersion As Short, _
ByVal logonDisabled As Boolean, _
ByVal badgeNo As String, _
ByVal personId As Long)

        ' Values are stored exactly as passed. An ID given as 0 stays 0, and only Long.MinValue
        ' matches the marker that the loaders and Empty use for an unset ID.
        _userID = userID
        _userName = userName
        _userPassword = userPassword
        _entityID = entityID
        _entityTypeID = entityTypeID
        _title = title
        _firstName = firstName
        _middleName = middleName
        _lastName = lastName
        _address1 = address1
        _address2 = address2
        _city = city
        _state = state
        _postCode = postCode
        _country = country
        _telephone = telephone
        _fax = fax
        _mailAddress1 = mailAddress1
        _mailAddress2 = mailAddress2
        _mailCity = mailCity
        _mailState = mailState
        _mailPostCode = mailPostCode
        _mailCountry = mailCountry
        _jobTitle = jobTitle
        _rank = rank
        _status = status
        _user_Email = user_Email
        _mobile = mobile
        ' To mean an unknown birth date, pass MxConstants.DATETIME_NULL, the value Age compares
        ' against.
        _dateOfBirth = dateOfBirth
        _iDNumber = iDNumber
        _employeeID = employeeID
        _pOSIDName = pOSIDName
        _isSplashHidden = isSplashHidden
        _pOSPswd = pOSPswd
        _since = since
        _type = type
        _divisionID = divisionID
        _departmentID = departmentID
        _jobTitleID = jobTitleID
        _teamID = teamID
        _employeeNumber = employeeNumber
        _languageId = languageId
        _longDateFormat = longDateFormat
        _shortDateFormat = shortDateFormat
        _timeZoneOffsetHours = timeZoneOffsetHours
        _emergencyContact = emergencyContact
        _emergencyRelationship = emergencyRelationship
        _emergencyPhone = emergencyPhone
        _emergencyMobile = emergencyMobile
        _cultureID = cultureID
        _webSiteID = webSiteID
        _skinId = skinId
        _labourAgeCategoryId = labourAgeCategoryId
        _payAllBreaks = payAllBreaks
        ' The caller's list object itself is stored, so the caller and this Employee share one
        ' list.
        _entityUserList = entityUserList
        _pOSClockId = pOSClockId
        _ownerEmployeeNumber = ownerEmployeeNumber
        _passwordVersion = passwordVersion
        _logonDisabled = logonDisabled
        _badgeNo = badgeNo
        ' _items is not touched and stays Nothing, so the first read of Items builds the
        ' dictionary from the values assigned above.
        _personId = personId
    End Sub

    ''' <summary>
    ''' Neither reader constructor advances the reader, so a typical call is made inside If
    ''' reader.Read() Then, and the reader is then closed by the two-argument form.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this one row, so a result set of several employees needs the
        ' two-argument form with False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Loads one employee from the reader's current row. This constructor never calls Read, so
    ''' the caller must have advanced the reader to a row first. EntityUserList is not read here
    ''' and stays Nothing, and ReaderPropertyInformation leaves it out to match.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Long.MinValue is the fallback handed to DataHelper and is the same marker Empty
        ' uses. An unset number is recognised by this marker, not by zero.
        _userID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
        ' Each value is looked up under the name passed here, which spells the property name
        ' exactly, so a query must expose its columns under these names for them to load.
        _userName = DataHelper.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
        _userPassword = DataHelper.TryGetValueFromReader(Of String)(reader, "UserPassword", Nothing)
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _entityTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityTypeID", Long.MinValue)
        _title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _firstName = DataHelper.TryGetValueFromReader(Of String)(reader, "FirstName", Nothing)
        _middleName = DataHelper.TryGetValueFromReader(Of String)(reader, "MiddleName", Nothing)
        _lastName = DataHelper.TryGetValueFromReader(Of String)(reader, "LastName", Nothing)
        _address1 = DataHelper.TryGetValueFromReader(Of String)(reader, "Address1", Nothing)
        _address2 = DataHelper.TryGetValueFromReader(Of String)(reader, "Address2", Nothing)
        _city = DataHelper.TryGetValueFromReader(Of String)(reader, "City", Nothing)
        _state = DataHelper.TryGetValueFromReader(Of String)(reader, "State", Nothing)
        _postCode = DataHelper.TryGetValueFromReader(Of String)(reader, "PostCode", Nothing)
        _country = DataHelper.TryGetValueFromReader(Of String)(reader, "Country", Nothing)
        _telephone = DataHelper.TryGetValueFromReader(Of String)(reader, "Telephone", Nothing)
        _fax = DataHelper.TryGetValueFromReader(Of String)(reader, "Fax", Nothing)
        _mailAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "MailAddress1", Nothing)
        _mailAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "MailAddress2", Nothing)
        _mailCity = DataHelper.TryGetValueFromReader(Of String)(reader, "MailCity", Nothing)
        _mailState = DataHelper.TryGetValueFromReader(Of String)(reader, "MailState", Nothing)
        _mailPostCode = DataHelper.TryGetValueFromReader(Of String)(reader, "MailPostCode", Nothing)
        _mailCountry = DataHelper.TryGetValueFromReader(Of String)(reader, "MailCountry", Nothing)
        ' JobTitle and JobTitleID come from two distinct columns, and this constructor does not
        ' compare them.
        _jobTitle = DataHelper.TryGetValueFromReader(Of Long)(reader, "JobTitle", Long.MinValue)
        _rank = DataHelper.TryGetValueFromReader(Of String)(reader, "Rank", Nothing)
        _status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
        _user_Email = DataHelper.TryGetValueFromReader(Of String)(reader, "User_Email", Nothing)
        _mobile = DataHelper.TryGetValueFromReader(Of String)(reader, "Mobile", Nothing)
        ' DATETIME_NULL is the fallback for dates, and Age tests against it to decide whether
        ' a birth date is known.
        _dateOfBirth = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "DateOfBirth", MxConstants.DATETIME_NULL)
        _iDNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "IDNumber", Nothing)
        ' Long.MinValue is the fallback for every Long identifier in this constructor, EmployeeID
        ' included.
        _employeeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue)
        _pOSIDName = DataHelper.TryGetValueFromReader(Of String)(reader, "POSIDName", Nothing)
        ' Nothing for a Boolean is False, so an absent flag loads as False and cannot be told
        ' apart from a stored False.
        _isSplashHidden = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsSplashHidden", Nothing)
        _pOSPswd = DataHelper.TryGetValueFromReader(Of String)(reader, "POSPswd", Nothing)
        ' Since uses the same DATETIME_NULL fallback as DateOfBirth, though no code here tests
        ' Since against it.
        _since = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "Since", MxConstants.DATETIME_NULL)
        _type = DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        _divisionID = DataHelper.TryGetValueFromReader(Of Long)(reader, "DivisionID", Long.MinValue)
        _departmentID = DataHelper.TryGetValueFromReader(Of Long)(reader, "DepartmentID", Long.MinValue)
        _jobTitleID = DataHelper.TryGetValueFromReader(Of Long)(reader, "JobTitleID", Long.MinValue)
        _teamID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TeamID", Long.MinValue)
        _employeeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "EmployeeNumber", Nothing)
        ' Integer fields use Integer.MinValue, the lowest Integer, so a stored value equal to it
        ' cannot be told from a missing one.
        _languageId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LanguageId", Integer.MinValue)
        _longDateFormat = DataHelper.TryGetValueFromReader(Of String)(reader, "LongDateFormat", Nothing)
        _shortDateFormat = DataHelper.TryGetValueFromReader(Of String)(reader, "ShortDateFormat", Nothing)
        _timeZoneOffsetHours = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TimeZoneOffsetHours", Integer.MinValue)
        _emergencyContact = DataHelper.TryGetValueFromReader(Of String)(reader, "EmergencyContact", Nothing)
        _emergencyRelationship = DataHelper.TryGetValueFromReader(Of String)(reader, "EmergencyRelationship", Nothing)
        _emergencyPhone = DataHelper.TryGetValueFromReader(Of String)(reader, "EmergencyPhone", Nothing)
        _emergencyMobile = DataHelper.TryGetValueFromReader(Of String)(reader, "EmergencyMobile", Nothing)
        _cultureID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CultureID", Long.MinValue)
        _webSiteID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "WebSiteID", Integer.MinValue)
        ' Short fields use Short.MinValue, the same marker Empty sets, so a reader-loaded SkinId
        ' that was absent equals Empty's SkinId.
        _skinId = DataHelper.TryGetValueFromReader(Of Short)(reader, "SkinId", Short.MinValue)
        _labourAgeCategoryId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LabourAgeCategoryId", Integer.MinValue)
        ' Uses the same Nothing fallback as IsSplashHidden, which reaches the field as False.
        _payAllBreaks = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "PayAllBreaks", Nothing)
        _pOSClockId = DataHelper.TryGetValueFromReader(Of String)(reader, "POSClockId", Nothing)
        _ownerEmployeeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "OwnerEmployeeNumber", Nothing)
        ' Short.MinValue, -32768, marks an unset password version.
        _passwordVersion = DataHelper.TryGetValueFromReader(Of Short)(reader, "PasswordVersion", Short.MinValue)
        _logonDisabled = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "LogonDisabled", Nothing)
        _badgeNo = DataHelper.TryGetValueFromReader(Of String)(reader, "BadgeNo", Nothing)
        ' This is the last field read, and no statement reads EntityUserList, so that field keeps
        ' its default of Nothing.
        _personId = DataHelper.TryGetValueFromReader(Of Long)(reader, "PersonId", Long.MinValue)

        ' When closeAfterRead is False the caller keeps ownership of the reader and must close
        ' it, for example after loading further rows into more employees.
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Strings fall back to String.Empty here but to Nothing in the reader constructor, so the
    ''' same absent value loads differently depending on the source. Copying a dictionary-loaded
    ''' value onto a reader-loaded employee through the setters reports a change for every such
    ''' field. This loader and the full constructor are the only places that can set
    ''' EntityUserList.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys are the same strings that Items uses, and Dictionary(Of String, Object)
        ' implements IDictionary, so another Employee's Items can be passed here. Unlike the copy
        ' constructor, this path assigns fields directly and raises no OnPropertyChanged.
        _userID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
        _userName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        _userPassword = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserPassword", String.Empty)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _entityTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTypeID", Long.MinValue)
        _title = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        _firstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FirstName", String.Empty)
        _middleName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MiddleName", String.Empty)
        _lastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastName", String.Empty)
        _address1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Address1", String.Empty)
        _address2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Address2", String.Empty)
        _city = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "City", String.Empty)
        _state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
        _postCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PostCode", String.Empty)
        _country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
        _telephone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Telephone", String.Empty)
        _fax = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Fax", String.Empty)
        _mailAddress1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailAddress1", String.Empty)
        _mailAddress2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailAddress2", String.Empty)
        _mailCity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailCity", String.Empty)
        _mailState = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailState", String.Empty)
        _mailPostCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailPostCode", String.Empty)
        _mailCountry = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailCountry", String.Empty)
        _jobTitle = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "JobTitle", Long.MinValue)
        _rank = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Rank", String.Empty)
        _status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
        _user_Email = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "User_Email", String.Empty)
        _mobile = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Mobile", String.Empty)
        ' Uses the same DATETIME_NULL fallback as the reader path, so Age gives Nothing for a
        ' missing birth date from either source.
        _dateOfBirth = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "DateOfBirth", MxConstants.DATETIME_NULL)
        _iDNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "IDNumber", String.Empty)
        _employeeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeID", Long.MinValue)
        _pOSIDName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "POSIDName", String.Empty)
        ' Nothing as the Boolean fallback reaches the field as False, the same as the reader path.
        _isSplashHidden = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSplashHidden", Nothing)
        _pOSPswd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "POSPswd", String.Empty)
        _since = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "Since", MxConstants.DATETIME_NULL)
        _type = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
        _divisionID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DivisionID", Long.MinValue)
        _departmentID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DepartmentID", Long.MinValue)
        _jobTitleID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "JobTitleID", Long.MinValue)
        _teamID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TeamID", Long.MinValue)
        _employeeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeNumber", String.Empty)
        _languageId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LanguageId", Integer.MinValue)
        _longDateFormat = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LongDateFormat", String.Empty)
        _shortDateFormat = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ShortDateFormat", String.Empty)
        _timeZoneOffsetHours = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TimeZoneOffsetHours", Integer.MinValue)
        _emergencyContact = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmergencyContact", String.Empty)
        _emergencyRelationship = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmergencyRelationship", String.Empty)
        _emergencyPhone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmergencyPhone", String.Empty)
        _emergencyMobile = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmergencyMobile", String.Empty)
        _cultureID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CultureID", Long.MinValue)
        _webSiteID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "WebSiteID", Integer.MinValue)
        _skinId = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "SkinId", Short.MinValue)
        _labourAgeCategoryId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LabourAgeCategoryId", Integer.MinValue)
        _payAllBreaks = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "PayAllBreaks", Nothing)
        ' Only this loader and the full constructor give EntityUserList a value.
        _entityUserList = DataHelper.TryGetValueFromDictionary(Of EntityUserList)(dictionary, "EntityUserList", Nothing)
        _pOSClockId = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "POSClockId", String.Empty)
        _ownerEmployeeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OwnerEmployeeNumber", String.Empty)
        _passwordVersion = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "PasswordVersion", Short.MinValue)
        _logonDisabled = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "LogonDisabled", Nothing)
        _badgeNo = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BadgeNo", String.Empty)
        ' This is the last assignment, and _items is still Nothing, so no cached dictionary holds
        ' values from before these assignments.
        _personId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "PersonId", Long.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the public setters. Every source value that differs from the new object's
    ''' CLR default (0, Nothing, False, Date.MinValue) raises OnPropertyChanged on the copy.
    ''' Values equal to those defaults raise nothing. A Nothing source throws
    ''' NullReferenceException on the first read.
    ''' </summary>
    Public Sub New(ByVal source As Employee)
        ' Worked case: a reader-loaded source holds Long.MinValue here. The copy compares it with
        ' its own 0, finds a change, stores it and raises OnPropertyChanged("UserID").
        UserID = source.UserID
        ' For strings, a source holding Nothing matches the copy's Nothing and raises nothing,
        ' while a source holding String.Empty, as a dictionary-loaded one does, raises an event.
        UserName = source.UserName
        UserPassword = source.UserPassword
        EntityID = source.EntityID
        EntityTypeID = source.EntityTypeID
        Title = source.Title
        FirstName = source.FirstName
        MiddleName = source.MiddleName
        LastName = source.LastName
        Address1 = source.Address1
        Address2 = source.Address2
        City = source.City
        State = source.State
        PostCode = source.PostCode
        Country = source.Country
        Telephone = source.Telephone
        Fax = source.Fax
        MailAddress1 = source.MailAddress1
        MailAddress2 = source.MailAddress2
        MailCity = source.MailCity
        MailState = source.MailState
        MailPostCode = source.MailPostCode
        MailCountry = source.MailCountry
        JobTitle = source.JobTitle
        Rank = source.Rank
        Status = source.Status
        User_Email = source.User_Email
        Mobile = source.Mobile
        ' A source birth date of Date.MinValue equals the copy's default, so nothing is raised and
        ' the field keeps its default. Any other date is stored and reported.
        DateOfBirth = source.DateOfBirth
        IDNumber = source.IDNumber
        EmployeeID = source.EmployeeID
        POSIDName = source.POSIDName
        ' A Boolean copy raises an event only when the source holds True, since False equals the
        ' new object's default.
        IsSplashHidden = source.IsSplashHidden
        POSPswd = source.POSPswd
        Since = source.Since
        Type = source.Type
        DivisionID = source.DivisionID
        DepartmentID = source.DepartmentID
        JobTitleID = source.JobTitleID
        TeamID = source.TeamID
        EmployeeNumber = source.EmployeeNumber
        LanguageId = source.LanguageId
        LongDateFormat = source.LongDateFormat
        ShortDateFormat = source.ShortDateFormat
        TimeZoneOffsetHours = source.TimeZoneOffsetHours
        EmergencyContact = source.EmergencyContact
        EmergencyRelationship = source.EmergencyRelationship
        EmergencyPhone = source.EmergencyPhone
        EmergencyMobile = source.EmergencyMobile
        CultureID = source.CultureID
        WebSiteID = source.WebSiteID
        SkinId = source.SkinId
        LabourAgeCategoryId = source.LabourAgeCategoryId
        PayAllBreaks = source.PayAllBreaks
        ' The list reference is shared between source and copy, so a change made to the list
        ' through one is seen through the other.
        EntityUserList = source.EntityUserList
        POSClockId = source.POSClockId
        OwnerEmployeeNumber = source.OwnerEmployeeNumber
        PasswordVersion = source.PasswordVersion
        LogonDisabled = source.LogonDisabled
        BadgeNo = source.BadgeNo
        ' Every setter that stored a value also cleared _items, which was already Nothing, so the
        ' copy builds its own Items on first read.
        PersonId = source.PersonId
    End Sub

    ''' <summary>
    ''' Built on first read and then cached. Every setter that changes a value sets _items to
    ''' Nothing, so the next read rebuilds it. Only the constructors assign fields directly, and
    ''' they run before the cache exists. The returned dictionary is the cached instance itself,
    ''' so a caller's edits to it are seen by later callers until the next property change.
    ''' XmlIgnore keeps it out of XML serialization.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' A cache that is not Nothing is returned unchanged. Setters clear it on every change,
            ' and constructors write fields only before the first read, so a returned cache
            ' matches the fields.
            If (_items Is Nothing) Then
                ' Each rebuild creates a new dictionary, so a caller still holding a previously
                ' returned dictionary keeps seeing the old values after a change.
                _items = New Dictionary(Of String, Object)
                ' Keys are the property names and must stay unique, because Dictionary.Add
                ' throws ArgumentException on a repeated key. Value-type fields are boxed when
                ' the dictionary is built, so entries hold the values as they were at that
                ' moment.
                _items.Add("UserID", _userID)
                ' String entries hold the same references as the fields. Strings cannot be changed
                ' in place, so these entries keep the text they had when the cache was built.
                _items.Add("UserName", _userName)
                _items.Add("UserPassword", _userPassword)
                _items.Add("EntityID", _entityID)
                _items.Add("EntityTypeID", _entityTypeID)
                _items.Add("Title", _title)
                _items.Add("FirstName", _firstName)
                _items.Add("MiddleName", _middleName)
                _items.Add("LastName", _lastName)
                _items.Add("Address1", _address1)
                _items.Add("Address2", _address2)
                _items.Add("City", _city)
                _items.Add("State", _state)
                _items.Add("PostCode", _postCode)
                _items.Add("Country", _country)
                _items.Add("Telephone", _telephone)
                _items.Add("Fax", _fax)
                _items.Add("MailAddress1", _mailAddress1)
                _items.Add("MailAddress2", _mailAddress2)
                _items.Add("MailCity", _mailCity)
                _items.Add("MailState", _mailState)
                _items.Add("MailPostCode", _mailPostCode)
                _items.Add("MailCountry", _mailCountry)
                _items.Add("JobTitle", _jobTitle)
                _items.Add("Rank", _rank)
                _items.Add("Status", _status)
                _items.Add("User_Email", _user_Email)
                _items.Add("Mobile", _mobile)
                ' Stored as a boxed DateTime. Age is computed on demand and has no entry here.
                _items.Add("DateOfBirth", _dateOfBirth)
                _items.Add("IDNumber", _iDNumber)
                _items.Add("EmployeeID", _employeeID)
                _items.Add("POSIDName", _pOSIDName)
                ' Booleans are boxed as well, so a reader of this entry sees False for both a
                ' cleared flag and an absent one.
                _items.Add("IsSplashHidden", _isSplashHidden)
                _items.Add("POSPswd", _pOSPswd)
                _items.Add("Since", _since)
                _items.Add("Type", _type)
                _items.Add("DivisionID", _divisionID)
                _items.Add("DepartmentID", _departmentID)
                _items.Add("JobTitleID", _jobTitleID)
                _items.Add("TeamID", _teamID)
                _items.Add("EmployeeNumber", _employeeNumber)
                _items.Add("LanguageId", _languageId)
                _items.Add("LongDateFormat", _longDateFormat)
                _items.Add("ShortDateFormat", _shortDateFormat)
                _items.Add("TimeZoneOffsetHours", _timeZoneOffsetHours)
                _items.Add("EmergencyContact", _emergencyContact)
                _items.Add("EmergencyRelationship", _emergencyRelationship)
                _items.Add("EmergencyPhone", _emergencyPhone)
                _items.Add("EmergencyMobile", _emergencyMobile)
                _items.Add("CultureID", _cultureID)
                _items.Add("WebSiteID", _webSiteID)
                ' SkinId and PasswordVersion are boxed as Short. Unboxing either with DirectCast
                ' to Integer throws InvalidCastException, so a consumer must cast to Short or
                ' convert with CType.
                _items.Add("SkinId", _skinId)
                _items.Add("LabourAgeCategoryId", _labourAgeCategoryId)
                _items.Add("PayAllBreaks", _payAllBreaks)
                ' The reader constructor never sets EntityUserList, so this entry is Nothing
                ' for a reader-loaded employee.
                _items.Add("EntityUserList", _entityUserList)
                _items.Add("POSClockId", _pOSClockId)
                _items.Add("OwnerEmployeeNumber", _ownerEmployeeNumber)
                _items.Add("PasswordVersion", _passwordVersion)
                _items.Add("LogonDisabled", _logonDisabled)
                _items.Add("BadgeNo", _badgeNo)
                ' PersonId is the 61st key, which matches the 61 properties listed by
                ' PropertyInformation.
                _items.Add("PersonId", _personId)
            End If

            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Shared across all callers in the application domain, this field holds the one instance that
    ''' Empty builds.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As Employee
    ''' <summary>
    ''' Returns one shared instance, created on first use. Its setters are public, so a change
    ''' made through Empty is seen by every later caller. Strings here are String.Empty, while
    ''' the reader constructor leaves absent strings as Nothing. A reader-loaded employee with
    ''' null columns therefore does not match Empty field by field.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As Employee
        Get
            ' The first call builds the instance, and later calls go straight to the return.
            If (_empty Is Nothing) Then
                ' Values are set through the setters, so each one that differs from its CLR
                ' default raises OnPropertyChanged on the shared instance during setup.
                Dim emptyInstance As New Employee
                ' With makes emptyInstance the target, so every assignment below runs through that
                ' instance's public setter.
                With emptyInstance
                    ' The new instance's 0 differs from Long.MinValue, so this stores the marker
                    ' and raises OnPropertyChanged("UserID").
                    .UserID = Long.MinValue
                    ' Nothing against String.Empty counts as a change under the setter's Nothing
                    ' tests, so each String.Empty assignment in this block raises an event.
                    .UserName = String.Empty
                    .UserPassword = String.Empty
                    .EntityID = Long.MinValue
                    .EntityTypeID = Long.MinValue
                    .Title = String.Empty
                    .FirstName = String.Empty
                    .MiddleName = String.Empty
                    .LastName = String.Empty
                    .Address1 = String.Empty
                    .Address2 = String.Empty
                    .City = String.Empty
                    .State = String.Empty
                    .PostCode = String.Empty
                    .Country = String.Empty
                    .Telephone = String.Empty
                    .Fax = String.Empty
                    .MailAddress1 = String.Empty
                    .MailAddress2 = String.Empty
                    .MailCity = String.Empty
                    .MailState = String.Empty
                    .MailPostCode = String.Empty
                    .MailCountry = String.Empty
                    .JobTitle = Long.MinValue
                    .Rank = String.Empty
                    .Status = String.Empty
                    .User_Email = String.Empty
                    .Mobile = String.Empty
                    ' Raises an event only if DATETIME_NULL differs from the Date.MinValue that
                    ' the new instance starts with.
                    .DateOfBirth = MxConstants.DATETIME_NULL
                    .IDNumber = String.Empty
                    .EmployeeID = Long.MinValue
                    .POSIDName = String.Empty
                    ' Nothing converts to False for a Boolean, which equals the field's
                    ' default. This assignment, like the other Boolean ones below, changes
                    ' nothing and raises no event.
                    .IsSplashHidden = Nothing
                    .POSPswd = String.Empty
                    .Since = MxConstants.DATETIME_NULL
                    .Type = String.Empty
                    .DivisionID = Long.MinValue
                    .DepartmentID = Long.MinValue
                    .JobTitleID = Long.MinValue
                    .TeamID = Long.MinValue
                    .EmployeeNumber = String.Empty
                    .LanguageId = Integer.MinValue
                    .LongDateFormat = String.Empty
                    .ShortDateFormat = String.Empty
                    ' Integer.MinValue here is the same marker both loaders use for a missing
                    ' offset.
                    .TimeZoneOffsetHours = Integer.MinValue
                    .EmergencyContact = String.Empty
                    .EmergencyRelationship = String.Empty
                    .EmergencyPhone = String.Empty
                    .EmergencyMobile = String.Empty
                    .CultureID = Long.MinValue
                    .WebSiteID = Integer.MinValue
                    ' -32768 differs from the default 0, so this value is stored and reported.
                    .SkinId = Short.MinValue
                    .LabourAgeCategoryId = Integer.MinValue
                    .PayAllBreaks = Nothing
                    ' _entityUserList is already Nothing on a new instance, so this raises no
                    ' event.
                    .EntityUserList = Nothing
                    .POSClockId = String.Empty
                    .OwnerEmployeeNumber = String.Empty
                    .PasswordVersion = Short.MinValue
                    .LogonDisabled = Nothing
                    .BadgeNo = String.Empty
                    .PersonId = Long.MinValue
                End With
                ' _empty is assigned only after every field is set, so a setter that throws during
                ' setup leaves _empty as Nothing, and the next call starts again.
                _empty = emptyInstance
            End If

            ' Every caller gets the same object. New(Employee.Empty) gives a separate Employee
            ' with the same values, built through the setters.
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Lists the 61 public properties in the same order as the fields, the full constructor and
    ''' Items. Type.GetProperty returns Nothing for a name it cannot find. Renaming a property
    ''' without updating its string here therefore adds Nothing to the collection with no error.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection is built on every call, so changes to the returned collection do not
        ' reach later calls.
        Dim properties As PropertyInfoCollection = New PropertyInfoCollection
        ' System.Type is spelled out because inside Employee the bare name Type refers to the Type
        ' property, not to the framework type.
        Dim t As System.Type = GetType(Employee)

        With properties
            ' GetProperty matches names case-sensitively among public properties, so "UserId"
            ' would not find UserID.
            .Add(t.GetProperty("UserID"))
            .Add(t.GetProperty("UserName"))
            .Add(t.GetProperty("UserPassword"))
            .Add(t.GetProperty("EntityID"))
            .Add(t.GetProperty("EntityTypeID"))
            .Add(t.GetProperty("Title"))
            .Add(t.GetProperty("FirstName"))
            .Add(t.GetProperty("MiddleName"))
            .Add(t.GetProperty("LastName"))
            .Add(t.GetProperty("Address1"))
            .Add(t.GetProperty("Address2"))
            .Add(t.GetProperty("City"))
            .Add(t.GetProperty("State"))
            .Add(t.GetProperty("PostCode"))
            .Add(t.GetProperty("Country"))
            .Add(t.GetProperty("Telephone"))
            .Add(t.GetProperty("Fax"))
            .Add(t.GetProperty("MailAddress1"))
            .Add(t.GetProperty("MailAddress2"))
            .Add(t.GetProperty("MailCity"))
            .Add(t.GetProperty("MailState"))
            .Add(t.GetProperty("MailPostCode"))
            .Add(t.GetProperty("MailCountry"))
            .Add(t.GetProperty("JobTitle"))
            .Add(t.GetProperty("Rank"))
            .Add(t.GetProperty("Status"))
            .Add(t.GetProperty("User_Email"))
            .Add(t.GetProperty("Mobile"))
            .Add(t.GetProperty("DateOfBirth"))
            .Add(t.GetProperty("IDNumber"))
            .Add(t.GetProperty("EmployeeID"))
            .Add(t.GetProperty("POSIDName"))
            .Add(t.GetProperty("IsSplashHidden"))
            .Add(t.GetProperty("POSPswd"))
            .Add(t.GetProperty("Since"))
            ' This string looks up a property by member name, so it finds the Type property
            ' declared in this class, not the framework's System.Type.
            .Add(t.GetProperty("Type"))
            .Add(t.GetProperty("DivisionID"))
            .Add(t.GetProperty("DepartmentID"))
            .Add(t.GetProperty("JobTitleID"))
            .Add(t.GetProperty("TeamID"))
            .Add(t.GetProperty("EmployeeNumber"))
            .Add(t.GetProperty("LanguageId"))
            .Add(t.GetProperty("LongDateFormat"))
            .Add(t.GetProperty("ShortDateFormat"))
            .Add(t.GetProperty("TimeZoneOffsetHours"))
            .Add(t.GetProperty("EmergencyContact"))
            .Add(t.GetProperty("EmergencyRelationship"))
            .Add(t.GetProperty("EmergencyPhone"))
            .Add(t.GetProperty("EmergencyMobile"))
            .Add(t.GetProperty("CultureID"))
            .Add(t.GetProperty("WebSiteID"))
            .Add(t.GetProperty("SkinId"))
            .Add(t.GetProperty("LabourAgeCategoryId"))
            .Add(t.GetProperty("PayAllBreaks"))
            ' Listed here but not in ReaderPropertyInformation, since the reader constructor does
            ' not fill it.
            .Add(t.GetProperty("EntityUserList"))
            .Add(t.GetProperty("POSClockId"))
            .Add(t.GetProperty("OwnerEmployeeNumber"))
            .Add(t.GetProperty("PasswordVersion"))
            .Add(t.GetProperty("LogonDisabled"))
            .Add(t.GetProperty("BadgeNo"))
            .Add(t.GetProperty("PersonId"))
        End With

        ' Entries come back in the order they were added, with UserID first and PersonId 61st.
        Return properties
    End Function

    ''' <summary>
    ''' Same list as PropertyInformation minus EntityUserList, which the reader constructor does
    ''' not load, leaving 60 entries. When a column is added, both lists, Items and the reader
    ''' constructor must be updated together.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Also built fresh on every call, independent of any collection returned by
        ' PropertyInformation.
        Dim properties As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As System.Type = GetType(Employee)

        With properties
            .Add(t.GetProperty("UserID"))
            .Add(t.GetProperty("UserName"))
            .Add(t.GetProperty("UserPassword"))
            .Add(t.GetProperty("EntityID"))
            .Add(t.GetProperty("EntityTypeID"))
            .Add(t.GetProperty("Title"))
            .Add(t.GetProperty("FirstName"))
            .Add(t.GetProperty("MiddleName"))
            .Add(t.GetProperty("LastName"))
            .Add(t.GetProperty("Address1"))
            .Add(t.GetProperty("Address2"))
            .Add(t.GetProperty("City"))
            .Add(t.GetProperty("State"))
            .Add(t.GetProperty("PostCode"))
            .Add(t.GetProperty("Country"))
            .Add(t.GetProperty("Telephone"))
            .Add(t.GetProperty("Fax"))
            .Add(t.GetProperty("MailAddress1"))
            .Add(t.GetProperty("MailAddress2"))
            .Add(t.GetProperty("MailCity"))
            .Add(t.GetProperty("MailState"))
            .Add(t.GetProperty("MailPostCode"))
            .Add(t.GetProperty("MailCountry"))
            .Add(t.GetProperty("JobTitle"))
            .Add(t.GetProperty("Rank"))
            .Add(t.GetProperty("Status"))
            .Add(t.GetProperty("User_Email"))
            .Add(t.GetProperty("Mobile"))
            .Add(t.GetProperty("DateOfBirth"))
            .Add(t.GetProperty("IDNumber"))
            .Add(t.GetProperty("EmployeeID"))
            .Add(t.GetProperty("POSIDName"))
            .Add(t.GetProperty("IsSplashHidden"))
            .Add(t.GetProperty("POSPswd"))
            .Add(t.GetProperty("Since"))
            .Add(t.GetProperty("Type"))
            .Add(t.GetProperty("DivisionID"))
            .Add(t.GetProperty("DepartmentID"))
            .Add(t.GetProperty("JobTitleID"))
            .Add(t.GetProperty("TeamID"))
            .Add(t.GetProperty("EmployeeNumber"))
            .Add(t.GetProperty("LanguageId"))
            .Add(t.GetProperty("LongDateFormat"))
            .Add(t.GetProperty("ShortDateFormat"))
            .Add(t.GetProperty("TimeZoneOffsetHours"))
            .Add(t.GetProperty("EmergencyContact"))
            .Add(t.GetProperty("EmergencyRelationship"))
            .Add(t.GetProperty("EmergencyPhone"))
            .Add(t.GetProperty("EmergencyMobile"))
            .Add(t.GetProperty("CultureID"))
            .Add(t.GetProperty("WebSiteID"))
            .Add(t.GetProperty("SkinId"))
            .Add(t.GetProperty("LabourAgeCategoryId"))
            ' PayAllBreaks is the 54th entry in both lists, and the two lists agree entry for
            ' entry up to here.
            .Add(t.GetProperty("PayAllBreaks"))
            ' With EntityUserList skipped, POSClockId is 55th here but 56th in
            ' PropertyInformation, and every later entry is likewise one place earlier.
            .Add(t.GetProperty("POSClockId"))
            .Add(t.GetProperty("OwnerEmployeeNumber"))
            .Add(t.GetProperty("PasswordVersion"))
            .Add(t.GetProperty("LogonDisabled"))
            .Add(t.GetProperty("BadgeNo"))
            .Add(t.GetProperty("PersonId"))
        End With

        Return properties
    End Function

End Class
