Option Explicit On 

Imports System.Data

Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities


''' <summary>
''' One staff user record, filled from a data row, a dictionary or the full constructor. Setters
''' raise PropertyChanged only when the value really changes, after dropping the cached Items
''' dictionary. The class is marked Serializable, so every field of this class, including the
''' _items cache, takes part in binary serialization.
''' </summary>
<Serializable()> _
Public Class FullUser
    Inherits EntityBase


#Region " Class Member Declarations "

    ''' <summary>
    ''' Holds whatever the constructor or UserID setter last stored. No code in this class checks it
    ''' against a range, so a negative value, including the Long.MinValue fallback, is kept as
    ''' given.
    ''' </summary>
    Private _userID As Long
    ''' <summary>
    ''' Both values are held as plain strings with no change made to them in this class.
    ''' UserPassword, like POSPswd, is also copied into Items and listed by PropertyInformation, so
    ''' any code that walks either list sees it next to the other fields.
    ''' </summary>
    Private _userName, _userPassword As String
    ''' <summary>
    ''' EntityID and EntityTypeID are independent Longs. No setter here changes one when the other
    ''' is set, and both fall back to Long.MinValue when a loading source lacks them.
    ''' </summary>
    Private _entityID, _entityTypeID As Long
    ''' <summary>
    ''' These fields are declared together on one line, but each is an independent field. Each has
    ''' its own property, setter test, Items entry, reader column, dictionary key and
    ''' PropertyInformation entry. Adding a field here means adding it in all of those places and in
    ''' the full constructor's parameter list.
    ''' </summary>
    Private _title, _firstName, _middleName, _lastName, _address1, _address2, _city, _state As String
    Private _postCode, _country, _telephone, _fax As String
    ''' <summary>
    ''' The mail address fields form a second set, separate from the home address fields above.
    ''' Nothing in this class copies values from one set to the other, so an empty mail address
    ''' stays empty even when the home address is filled.
    ''' </summary>
    Private _mailAddress1, _mailAddress2, _mailCity, _mailState, _mailPostCode, _mailCountry As String
    ''' <summary>
    ''' JobTitle and JobTitleID are separate fields, columns and Items entries; setting one
    ''' never changes the other.
    ''' </summary>
    Private _jobTitle As Long
    ''' <summary>
    ''' _user_Email keeps the underscore of its property User_Email. The same underscored text is
    ''' the event name, the Items key, the column and dictionary key, and the reflection lookup. A
    ''' source column named Email without the underscore is not requested by either loading
    ''' constructor.
    ''' </summary>
    Private _rank, _status, _user_Email, _mobile As String
    ''' <summary>
    ''' Holds Date.MinValue after the parameterless constructor. It holds MxConstants.DATETIME_NULL
    ''' after a loading constructor that found no value, and in Empty.
    ''' </summary>
    Private _dateOfBirth As Date
    Private _iDNumber As String
    ''' <summary>
    ''' _employeeID is a Long, and _employeeNumber below is a separate String. Each has its own
    ''' column and Items key, and neither is derived from the other.
    ''' </summary>
    Private _employeeID As Long
    Private _pOSIDName As String
    ''' <summary>
    ''' A Boolean has no absent state, so this flag and _hasHandHeldAccess start at False under the
    ''' parameterless constructor and in Empty. They also fall back to False in both loading
    ''' constructors.
    ''' </summary>
    Private _isSplashHidden As Boolean
    Private _pOSPswd As String
    Private _since As Date
    Private _type As String
    ''' <summary>
    ''' Division, department, job title and team IDs are four independent Longs, each with
    ''' Long.MinValue as the loading fallback. Nothing in this class checks that they agree with one
    ''' another.
    ''' </summary>
    Private _divisionID As Long
    Private _departmentID As Long
    Private _jobTitleID As Long
    Private _teamID As Long
    Private _employeeNumber As String
    ''' <summary>
    ''' _languageId and _webSiteID are Integer while _cultureID is Long, so their markers differ.
    ''' These two use Integer.MinValue, and _cultureID uses Long.MinValue.
    ''' </summary>
    Private _languageId As Integer
    ''' <summary>
    ''' The two date format strings are kept as text only. No code in this class applies them to a
    ''' Date, and no format is checked when a value is stored.
    ''' </summary>
    Private _longDateFormat As String
    Private _shortDateFormat As String
    ''' <summary>
    ''' An Integer count of hours, so only whole-hour offsets can be held. An offset of five and a
    ''' half hours has no exact representation in this field.
    ''' </summary>
    Private _timeZoneOffsetHours As Integer
    Private _emergencyContact, _emergencyRelationship, _emergencyPhone, _emergencyMobile As String
    ''' <summary>
    ''' _cultureID is independent of _languageId. Nothing here derives one from the other or checks
    ''' that they match.
    ''' </summary>
    Private _cultureID As Long
    Private _webSiteID As Integer
    Private _badgeNo As String
    Private _hasHandHeldAccess As Boolean
    Private _pOSClockId As String
    ''' <summary>
    ''' Cache behind Items. Nothing means the dictionary must be rebuilt from the fields on the
    ''' next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Class Member Properties "

    ''' <summary>
    ''' Built on each read from FirstName and LastName only; Title and MiddleName are left out.
    ''' String.Format writes Nothing as an empty string. FirstName "X" with LastName Nothing
    ''' gives "X " with a trailing space, and two empty names give a single space. No
    ''' PropertyChanged event uses the name DisplayName. It is not listed in Items and not
    ''' returned by PropertyInformation.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            ' Reads through the Overridable FirstName and LastName properties rather than the
            ' fields, so a subclass that overrides either getter changes DisplayName as well.
            ' Example: FirstName "A" and LastName "B" give "A B".
            Return String.Format("{0} {1}", Me.FirstName, Me.LastName)
        End Get
    End Property

    ''' <summary>
    ''' Every property here is Overridable. The cache clear and the event happen only inside this
    ''' base setter. An override therefore has to call it through MyBase for Items and
    ''' PropertyChanged listeners to follow the change.
    ''' </summary>
    Public Overridable Property UserID() As Long
        Get
            ' Returns the field directly. Getters never touch _items, so reading a property
            ' neither builds nor refreshes the cached dictionary.
            Return _userID
        End Get
        Set(ByVal value As Long)
            ' Numeric and Boolean setters compare with the type's own Equals. Assigning the
            ' current value raises no event and keeps the cached Items.
            If Not Me._userID.Equals(value) Then
                ' The field is written before the cache is cleared and the event raised. A handler
                ' that reads UserID during the event therefore sees the new value. Example: UserID
                ' 5 set to 7 stores 7, drops the cache, then raises UserID.
                Me._userID = value
                Me._items = Nothing
                ' The string passed here is the same text used as the Items key and in
                ' PropertyInformation. The compiler does not check it, so a misspelt name still
                ' builds.
                Me.OnPropertyChanged("UserID")
            End If
        End Set
    End Property

    Public Overridable Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            ' The three clauses cover three cases: Nothing to a value, a value to a different
            ' value, and a value to Nothing. Nothing to Nothing and equal strings fall through
            ' with no event. OrElse short-circuits, so the middle clause only calls
            ' Me._userName.Equals after the first clause has ruled out _userName being
            ' Nothing. Reordering the clauses can throw NullReferenceException. String.Equals
            ' is ordinal and case-sensitive, so "abc" to "ABC" counts as a change. Nothing and
            ' String.Empty also count as different values. Every string setter in this class
            ' uses this same test.
            If (Me._userName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._userName.Equals(value)) OrElse (value Is Nothing AndAlso Me._userName IsNot Nothing) Then
                ' The new reference is stored as is, with no trimming or copying. "  x " keeps its
                ' spaces and compares unequal to "x" on the next assignment, so setting "x" later
                ' raises UserName again.
                Me._userName = value
                ' The cache is cleared before the event is raised, so a handler that reads Items
                ' during the event sees the new value. Every
                ' setter in this class keeps this order.
                ' Clearing the cache makes the next read of Items rebuild it from the fields.
                ' A new property needs this line in its setter and an entry in Items, or Items
                ' keeps returning its old value.
                Me._items = Nothing
                Me.OnPropertyChanged("UserName")
            End If
        End Set
    End Property

    Public Overridable Property UserPassword() As String
        Get
            Return _userPassword
        End Get
        Set(ByVal value As String)
            ' Trace of the three clauses. Current "a" with new Nothing gives False, False, True,
            ' so the value is cleared and UserPassword is raised. Current Nothing with new Nothing
            ' gives False, False, False, and nothing happens. Current "a" with new "a" also fails
            ' all three, because the middle clause finds the strings equal.
            If (Me._userPassword Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._userPassword.Equals(value)) OrElse (value Is Nothing AndAlso Me._userPassword IsNot Nothing) Then
                Me._userPassword = value
                Me._items = Nothing
                Me.OnPropertyChanged("UserPassword")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If Not Me._entityID.Equals(value) Then
                Me._entityID = value
                Me._items = Nothing
                Me.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property EntityTypeID() As Long
        Get
            Return _entityTypeID
        End Get
        Set(ByVal value As Long)
            If Not Me._entityTypeID.Equals(value) Then
                Me._entityTypeID = value
                Me._items = Nothing
                Me.OnPropertyChanged("EntityTypeID")
            End If
        End Set
    End Property

    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            If (Me._title Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._title.Equals(value)) OrElse (value Is Nothing AndAlso Me._title IsNot Nothing) Then
                Me._title = value
                Me._items = Nothing
                Me.OnPropertyChanged("Title")
            End If
        End Set
    End Property

    Public Overridable Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            If (Me._firstName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._firstName.Equals(value)) OrElse (value Is Nothing AndAlso Me._firstName IsNot Nothing) Then
                Me._firstName = value
                Me._items = Nothing
                ' Only the name FirstName is raised here. DisplayName depends on this value but
                ' gets no event of its own, so a listener that shows DisplayName has to refresh
                ' when it sees FirstName.
                Me.OnPropertyChanged("FirstName")
            End If
        End Set
    End Property

    Public Overridable Property MiddleName() As String
        Get
            Return _middleName
        End Get
        Set(ByVal value As String)
            If (Me._middleName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._middleName.Equals(value)) OrElse (value Is Nothing AndAlso Me._middleName IsNot Nothing) Then
                Me._middleName = value
                Me._items = Nothing
                Me.OnPropertyChanged("MiddleName")
            End If
        End Set
    End Property

    Public Overridable Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            If (Me._lastName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._lastName.Equals(value)) OrElse (value Is Nothing AndAlso Me._lastName IsNot Nothing) Then
                Me._lastName = value
                Me._items = Nothing
                ' As with FirstName, a LastName change alters DisplayName without an event under
                ' that name, so listeners must react to LastName itself.
                Me.OnPropertyChanged("LastName")
            End If
        End Set
    End Property

    Public Overridable Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal value As String)
            If (Me._address1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._address1.Equals(value)) OrElse (value Is Nothing AndAlso Me._address1 IsNot Nothing) Then
                Me._address1 = value
                Me._items = Nothing
                Me.OnPropertyChanged("Address1")
            End If
        End Set
    End Property

    Public Overridable Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal value As String)
            If (Me._address2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._address2.Equals(value)) OrElse (value Is Nothing AndAlso Me._address2 IsNot Nothing) Then
                Me._address2 = value
                Me._items = Nothing
                Me.OnPropertyChanged("Address2")
            End If
        End Set
    End Property

    Public Overridable Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            If (Me._city Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._city.Equals(value)) OrElse (value Is Nothing AndAlso Me._city IsNot Nothing) Then
                Me._city = value
                Me._items = Nothing
                Me.OnPropertyChanged("City")
            End If
        End Set
    End Property

    Public Overridable Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal value As String)
            If (Me._state Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._state.Equals(value)) OrElse (value Is Nothing AndAlso Me._state IsNot Nothing) Then
                Me._state = value
                Me._items = Nothing
                Me.OnPropertyChanged("State")
            End If
        End Set
    End Property

    Public Overridable Property PostCode() As String
        Get
            Return _postCode
        End Get
        Set(ByVal value As String)
            If (Me._postCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._postCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._postCode IsNot Nothing) Then
                Me._postCode = value
                Me._items = Nothing
                Me.OnPropertyChanged("PostCode")
            End If
        End Set
    End Property

    Public Overridable Property Country() As String
        Get
            Return _country
        End Get
        Set(ByVal value As String)
            If (Me._country Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._country.Equals(value)) OrElse (value Is Nothing AndAlso Me._country IsNot Nothing) Then
                Me._country = value
                Me._items = Nothing
                Me.OnPropertyChanged("Country")
            End If
        End Set
    End Property

    Public Overridable Property Telephone() As String
        Get
            Return _telephone
        End Get
        Set(ByVal value As String)
            If (Me._telephone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._telephone.Equals(value)) OrElse (value Is Nothing AndAlso Me._telephone IsNot Nothing) Then
                Me._telephone = value
                Me._items = Nothing
                Me.OnPropertyChanged("Telephone")
            End If
        End Set
    End Property

    Public Overridable Property Fax() As String
        Get
            Return _fax
        End Get
        Set(ByVal value As String)
            If (Me._fax Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._fax.Equals(value)) OrElse (value Is Nothing AndAlso Me._fax IsNot Nothing) Then
                Me._fax = value
                Me._items = Nothing
                Me.OnPropertyChanged("Fax")
            End If
        End Set
    End Property

    Public Overridable Property MailAddress1() As String
        Get
            Return _mailAddress1
        End Get
        Set(ByVal value As String)
            If (Me._mailAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._mailAddress1.Equals(value)) OrElse (value Is Nothing AndAlso Me._mailAddress1 IsNot Nothing) Then
                Me._mailAddress1 = value
                Me._items = Nothing
                Me.OnPropertyChanged("MailAddress1")
            End If
        End Set
    End Property

    Public Overridable Property MailAddress2() As String
        Get
            Return _mailAddress2
        End Get
        Set(ByVal value As String)
            If (Me._mailAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._mailAddress2.Equals(value)) OrElse (value Is Nothing AndAlso Me._mailAddress2 IsNot Nothing) Then
                Me._mailAddress2 = value
                Me._items = Nothing
                Me.OnPropertyChanged("MailAddress2")
            End If
        End Set
    End Property

    Public Overridable Property MailCity() As String
        Get
            Return _mailCity
        End Get
        Set(ByVal value As String)
            If (Me._mailCity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._mailCity.Equals(value)) OrElse (value Is Nothing AndAlso Me._mailCity IsNot Nothing) Then
                Me._mailCity = value
                Me._items = Nothing
                Me.OnPropertyChanged("MailCity")
            End If
        End Set
    End Property

    Public Overridable Property MailState() As String
        Get
            Return _mailState
        End Get
        Set(ByVal value As String)
            If (Me._mailState Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._mailState.Equals(value)) OrElse (value Is Nothing AndAlso Me._mailState IsNot Nothing) Then
                Me._mailState = value
                Me._items = Nothing
                Me.OnPropertyChanged("MailState")
            End If
        End Set
    End Property

    Public Overridable Property MailPostCode() As String
        Get
            Return _mailPostCode
        End Get
        Set(ByVal value As String)
            If (Me._mailPostCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._mailPostCode.Equals(value)) OrElse (value Is Nothing AndAlso Me._mailPostCode IsNot Nothing) Then
                Me._mailPostCode = value
                Me._items = Nothing
                Me.OnPropertyChanged("MailPostCode")
            End If
        End Set
    End Property

    Public Overridable Property MailCountry() As String
        Get
            Return _mailCountry
        End Get
        Set(ByVal value As String)
            If (Me._mailCountry Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._mailCountry.Equals(value)) OrElse (value Is Nothing AndAlso Me._mailCountry IsNot Nothing) Then
                Me._mailCountry = value
                Me._items = Nothing
                Me.OnPropertyChanged("MailCountry")
            End If
        End Set
    End Property

    Public Overridable Property JobTitle() As Long
        Get
            Return _jobTitle
        End Get
        Set(ByVal value As Long)
            If Not Me._jobTitle.Equals(value) Then
                Me._jobTitle = value
                Me._items = Nothing
                Me.OnPropertyChanged("JobTitle")
            End If
        End Set
    End Property

    Public Overridable Property Rank() As String
        Get
            Return _rank
        End Get
        Set(ByVal value As String)
            If (Me._rank Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._rank.Equals(value)) OrElse (value Is Nothing AndAlso Me._rank IsNot Nothing) Then
                Me._rank = value
                Me._items = Nothing
                Me.OnPropertyChanged("Rank")
            End If
        End Set
    End Property

    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            If (Me._status Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._status.Equals(value)) OrElse (value Is Nothing AndAlso Me._status IsNot Nothing) Then
                Me._status = value
                Me._items = Nothing
                Me.OnPropertyChanged("Status")
            End If
        End Set
    End Property

    Public Overridable Property User_Email() As String
        Get
            Return _user_Email
        End Get
        Set(ByVal value As String)
            If (Me._user_Email Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._user_Email.Equals(value)) OrElse (value Is Nothing AndAlso Me._user_Email IsNot Nothing) Then
                Me._user_Email = value
                Me._items = Nothing
                Me.OnPropertyChanged("User_Email")
            End If
        End Set
    End Property

    Public Overridable Property Mobile() As String
        Get
            Return _mobile
        End Get
        Set(ByVal value As String)
            If (Me._mobile Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._mobile.Equals(value)) OrElse (value Is Nothing AndAlso Me._mobile IsNot Nothing) Then
                Me._mobile = value
                Me._items = Nothing
                Me.OnPropertyChanged("Mobile")
            End If
        End Set
    End Property

    Public Overridable Property DateOfBirth() As Date
        Get
            Return _dateOfBirth
        End Get
        Set(ByVal value As Date)
            ' Date.Equals compares ticks only. A new value with the same ticks but a different
            ' Kind is treated as unchanged, raises no event and keeps the cached Items. Since
            ' behaves the same way.
            If Not Me._dateOfBirth.Equals(value) Then
                Me._dateOfBirth = value
                Me._items = Nothing
                Me.OnPropertyChanged("DateOfBirth")
            End If
        End Set
    End Property

    Public Overridable Property IDNumber() As String
        Get
            Return _iDNumber
        End Get
        Set(ByVal value As String)
            If (Me._iDNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._iDNumber.Equals(value)) OrElse (value Is Nothing AndAlso Me._iDNumber IsNot Nothing) Then
                Me._iDNumber = value
                Me._items = Nothing
                Me.OnPropertyChanged("IDNumber")
            End If
        End Set
    End Property

    Public Overridable Property EmployeeID() As Long
        Get
            Return _employeeID
        End Get
        Set(ByVal value As Long)
            If Not Me._employeeID.Equals(value) Then
                Me._employeeID = value
                Me._items = Nothing
                Me.OnPropertyChanged("EmployeeID")
            End If
        End Set
    End Property

    Public Overridable Property POSIDName() As String
        Get
            Return _pOSIDName
        End Get
        Set(ByVal value As String)
            If (Me._pOSIDName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._pOSIDName.Equals(value)) OrElse (value Is Nothing AndAlso Me._pOSIDName IsNot Nothing) Then
                Me._pOSIDName = value
                Me._items = Nothing
                Me.OnPropertyChanged("POSIDName")
            End If
        End Set
    End Property

    Public Overridable Property IsSplashHidden() As Boolean
        Get
            Return _isSplashHidden
        End Get
        Set(ByVal value As Boolean)
            If Not Me._isSplashHidden.Equals(value) Then
                Me._isSplashHidden = value
                Me._items = Nothing
                Me.OnPropertyChanged("IsSplashHidden")
            End If
        End Set
    End Property

    Public Overridable Property POSPswd() As String
        Get
            Return _pOSPswd
        End Get
        Set(ByVal value As String)
            If (Me._pOSPswd Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._pOSPswd.Equals(value)) OrElse (value Is Nothing AndAlso Me._pOSPswd IsNot Nothing) Then
                Me._pOSPswd = value
                Me._items = Nothing
                Me.OnPropertyChanged("POSPswd")
            End If
        End Set
    End Property

    Public Overridable Property Since() As Date
        Get
            Return _since
        End Get
        Set(ByVal value As Date)
            If Not Me._since.Equals(value) Then
                Me._since = value
                Me._items = Nothing
                Me.OnPropertyChanged("Since")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The brackets are needed because Type is a Visual Basic keyword. The event name, the
    ''' Items key, the reader column and the reflection lookup all use the plain name "Type".
    ''' </summary>
    Public Overridable Property [Type]() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            If (Me._type Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._type.Equals(value)) OrElse (value Is Nothing AndAlso Me._type IsNot Nothing) Then
                Me._type = value
                Me._items = Nothing
                Me.OnPropertyChanged("Type")
            End If
        End Set
    End Property

    Public Overridable Property DivisionID() As Long
        Get
            Return _divisionID
        End Get
        Set(ByVal value As Long)
            If Not Me._divisionID.Equals(value) Then
                Me._divisionID = value
                Me._items = Nothing
                Me.OnPropertyChanged("DivisionID")
            End If
        End Set
    End Property

    Public Overridable Property DepartmentID() As Long
        Get
            Return _departmentID
        End Get
        Set(ByVal value As Long)
            If Not Me._departmentID.Equals(value) Then
                Me._departmentID = value
                Me._items = Nothing
                Me.OnPropertyChanged("DepartmentID")
            End If
        End Set
    End Property

    Public Overridable Property JobTitleID() As Long
        Get
            Return _jobTitleID
        End Get
        Set(ByVal value As Long)
            If Not Me._jobTitleID.Equals(value) Then
                Me._jobTitleID = value
                Me._items = Nothing
                Me.OnPropertyChanged("JobTitleID")
            End If
        End Set
    End Property

    Public Overridable Property TeamID() As Long
        Get
            Return _teamID
        End Get
        Set(ByVal value As Long)
            If Not Me._teamID.Equals(value) Then
                Me._teamID = value
                Me._items = Nothing
                Me.OnPropertyChanged("TeamID")
            End If
        End Set
    End Property

    Public Overridable Property EmployeeNumber() As String
        Get
            Return _employeeNumber
        End Get
        Set(ByVal value As String)
            If (Me._employeeNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._employeeNumber.Equals(value)) OrElse (value Is Nothing AndAlso Me._employeeNumber IsNot Nothing) Then
                Me._employeeNumber = value
                Me._items = Nothing
                Me.OnPropertyChanged("EmployeeNumber")
            End If
        End Set
    End Property

    Public Overridable Property LanguageId() As Integer
        Get
            Return _languageId
        End Get
        Set(ByVal value As Integer)
            If Not Me._languageId.Equals(value) Then
                Me._languageId = value
                Me._items = Nothing
                Me.OnPropertyChanged("LanguageId")
            End If
        End Set
    End Property

    Public Overridable Property LongDateFormat() As String
        Get
            Return _longDateFormat
        End Get
        Set(ByVal value As String)
            ' Any text is accepted, including String.Empty or a pattern that would fail when later
            ' used to format a Date. The setter compares strings only and does not check the
            ' format.
            If (Me._longDateFormat Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._longDateFormat.Equals(value)) OrElse (value Is Nothing AndAlso Me._longDateFormat IsNot Nothing) Then
                Me._longDateFormat = value
                Me._items = Nothing
                Me.OnPropertyChanged("LongDateFormat")
            End If
        End Set
    End Property

    Public Overridable Property ShortDateFormat() As String
        Get
            Return _shortDateFormat
        End Get
        Set(ByVal value As String)
            If (Me._shortDateFormat Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._shortDateFormat.Equals(value)) OrElse (value Is Nothing AndAlso Me._shortDateFormat IsNot Nothing) Then
                Me._shortDateFormat = value
                Me._items = Nothing
                Me.OnPropertyChanged("ShortDateFormat")
            End If
        End Set
    End Property

    Public Overridable Property TimeZoneOffsetHours() As Integer
        Get
            Return _timeZoneOffsetHours
        End Get
        Set(ByVal value As Integer)
            ' There is no range check. Any Integer is stored and raised as a change, including the
            ' Integer.MinValue marker or a value such as 100 that no real offset reaches.
            If Not Me._timeZoneOffsetHours.Equals(value) Then
                Me._timeZoneOffsetHours = value
                Me._items = Nothing
                Me.OnPropertyChanged("TimeZoneOffsetHours")
            End If
        End Set
    End Property

    Public Overridable Property EmergencyContact() As String
        Get
            Return _emergencyContact
        End Get
        Set(ByVal value As String)
            If (Me._emergencyContact Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._emergencyContact.Equals(value)) OrElse (value Is Nothing AndAlso Me._emergencyContact IsNot Nothing) Then
                Me._emergencyContact = value
                Me._items = Nothing
                Me.OnPropertyChanged("EmergencyContact")
            End If
        End Set
    End Property

    Public Overridable Property EmergencyRelationship() As String
        Get
            Return _emergencyRelationship
        End Get
        Set(ByVal value As String)
            If (Me._emergencyRelationship Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._emergencyRelationship.Equals(value)) OrElse (value Is Nothing AndAlso Me._emergencyRelationship IsNot Nothing) Then
                Me._emergencyRelationship = value
                Me._items = Nothing
                Me.OnPropertyChanged("EmergencyRelationship")
            End If
        End Set
    End Property

    Public Overridable Property EmergencyPhone() As String
        Get
            Return _emergencyPhone
        End Get
        Set(ByVal value As String)
            If (Me._emergencyPhone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._emergencyPhone.Equals(value)) OrElse (value Is Nothing AndAlso Me._emergencyPhone IsNot Nothing) Then
                Me._emergencyPhone = value
                Me._items = Nothing
                Me.OnPropertyChanged("EmergencyPhone")
            End If
        End Set
    End Property

    Public Overridable Property EmergencyMobile() As String
        Get
            Return _emergencyMobile
        End Get
        Set(ByVal value As String)
            If (Me._emergencyMobile Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._emergencyMobile.Equals(value)) OrElse (value Is Nothing AndAlso Me._emergencyMobile IsNot Nothing) Then
                Me._emergencyMobile = value
                Me._items = Nothing
                Me.OnPropertyChanged("EmergencyMobile")
            End If
        End Set
    End Property

    Public Overridable Property CultureID() As Long
        Get
            Return _cultureID
        End Get
        Set(ByVal value As Long)
            If Not Me._cultureID.Equals(value) Then
                Me._cultureID = value
                Me._items = Nothing
                Me.OnPropertyChanged("CultureID")
            End If
        End Set
    End Property

    Public Overridable Property WebSiteID() As Integer
        Get
            Return _webSiteID
        End Get
        Set(ByVal value As Integer)
            If Not Me._webSiteID.Equals(value) Then
                Me._webSiteID = value
                Me._items = Nothing
                Me.OnPropertyChanged("WebSiteID")
            End If
        End Set
    End Property

    Public Overridable Property BadgeNo() As String
        Get
            Return _badgeNo
        End Get
        Set(ByVal value As String)
            If (Me._badgeNo Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._badgeNo.Equals(value)) OrElse (value Is Nothing AndAlso Me._badgeNo IsNot Nothing) Then
                Me._badgeNo = value
                Me._items = Nothing
                Me.OnPropertyChanged("BadgeNo")
            End If
        End Set
    End Property

    Public Overridable Property HasHandHeldAccess() As Boolean
        Get
            Return _hasHandHeldAccess
        End Get
        Set(ByVal value As Boolean)
            If Not Me._hasHandHeldAccess.Equals(value) Then
                Me._hasHandHeldAccess = value
                Me._items = Nothing
                Me.OnPropertyChanged("HasHandHeldAccess")
            End If
        End Set
    End Property

    Public Overridable Property POSClockId() As String
        Get
            Return _pOSClockId
        End Get
        Set(ByVal value As String)
            If (Me._pOSClockId Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not Me._pOSClockId.Equals(value)) OrElse (value Is Nothing AndAlso Me._pOSClockId IsNot Nothing) Then
                Me._pOSClockId = value
                Me._items = Nothing
                Me.OnPropertyChanged("POSClockId")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves every field at its type default: 0 for numbers, Nothing for strings, False for
    ''' flags and Date.MinValue for dates. These are not the markers used by Empty and the
    ''' loading constructors. Code that treats Long.MinValue as "no ID" will see a new
    ''' FullUser's UserID of 0 as a real ID.
    ''' </summary>
    Public Sub New()
        ' Only the base constructor runs, and no field of this class is assigned. _items is
        ' Nothing, so the first Items read builds the dictionary from the type defaults.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns each argument to its field in declaration order, without raising events. Many
    ''' neighbouring parameters share a type; divisionID, departmentID, jobTitleID and teamID,
    ''' for example, are all Long. A positional call with two of them swapped still compiles and
    ''' stores the wrong IDs, which named arguments avoid.
    ''' </summary>
    Public Sub New( _
                    ByVal userID As Long, _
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
                    ByVal badgeNo As String, _
                    ByVal hasHandHeldAccess As Boolean, _
                    ByVal pOSClockId As String _
                )

        ' No constructor call is written, so Visual Basic inserts an implicit MyBase.New() before
        ' this line. Fields are assigned directly rather than through the properties, so no
        ' PropertyChanged is raised and _items stays Nothing until Items is first read.
        Me._userID = userID
        ' Strings are stored as passed: Nothing stays Nothing and String.Empty stays String.Empty.
        ' There is no trimming or conversion, unlike the fallbacks the loading constructors apply.
        Me._userName = userName
        Me._userPassword = userPassword
        Me._entityID = entityID
        Me._entityTypeID = entityTypeID
        Me._title = title
        Me._firstName = firstName
        Me._middleName = middleName
        Me._lastName = lastName
        Me._address1 = address1
        Me._address2 = address2
        Me._city = city
        Me._state = state
        Me._postCode = postCode
        Me._country = country
        Me._telephone = telephone
        Me._fax = fax
        Me._mailAddress1 = mailAddress1
        Me._mailAddress2 = mailAddress2
        Me._mailCity = mailCity
        Me._mailState = mailState
        Me._mailPostCode = mailPostCode
        Me._mailCountry = mailCountry
        ' jobTitle, the 24th argument, fills _jobTitle, while jobTitleID, the 39th, fills
        ' _jobTitleID further down. Both are Long, so a positional call that passes the same ID to
        ' both, or swaps them, compiles.
        Me._jobTitle = jobTitle
        Me._rank = rank
        Me._status = status
        Me._user_Email = user_Email
        Me._mobile = mobile
        ' The Date is stored unchanged, including its Kind. No conversion to local or universal
        ' time is made here.
        Me._dateOfBirth = dateOfBirth
        Me._iDNumber = iDNumber
        Me._employeeID = employeeID
        Me._pOSIDName = pOSIDName
        Me._isSplashHidden = isSplashHidden
        Me._pOSPswd = pOSPswd
        Me._since = since
        Me._type = type
        Me._divisionID = divisionID
        Me._departmentID = departmentID
        Me._jobTitleID = jobTitleID
        Me._teamID = teamID
        Me._employeeNumber = employeeNumber
        Me._languageId = languageId
        Me._longDateFormat = longDateFormat
        Me._shortDateFormat = shortDateFormat
        Me._timeZoneOffsetHours = timeZoneOffsetHours
        Me._emergencyContact = emergencyContact
        Me._emergencyRelationship = emergencyRelationship
        Me._emergencyPhone = emergencyPhone
        Me._emergencyMobile = emergencyMobile
        Me._cultureID = cultureID
        Me._webSiteID = webSiteID
        Me._badgeNo = badgeNo
        Me._hasHandHeldAccess = hasHandHeldAccess
        ' This is the last assignment. After it the instance holds all 54 values, matching the 54
        ' keys Items builds and the 54 entries PropertyInformation returns.
        Me._pOSClockId = pOSClockId

    End Sub

    ''' <summary>
    ''' Closes the reader after this one row, so this form suits a single-row result. Use the
    ''' two-argument form when reading several rows from the same reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)

        ' Delegates with closeAfterRead True. Me.New must be the first statement of the
        ' constructor, so nothing can run before the delegated read.
        Me.New(reader, True)

    End Sub

    ''' <summary>
    ''' Reads the row the reader is currently on; Read is not called here, so the caller
    ''' positions the reader first. The third argument to each DataHelper call is the fallback
    ''' value. Numbers use Long.MinValue or Integer.MinValue, dates use
    ''' MxConstants.DATETIME_NULL, flags use False and strings use Nothing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' Each column is requested by name, and the names are the property names, so a column
        ' under any other name is not requested. The implicit base constructor runs first, and no
        ' setter is used, so no events are raised and _items stays Nothing.
        Me._userID = DataHelper.TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
        ' Strings fall back to Nothing here, but to String.Empty in the dictionary constructor
        ' and in Empty. The setters treat Nothing and String.Empty as different values. So a
        ' user loaded from a reader and one loaded from a dictionary can differ on the same
        ' absent column.
        Me._userName = DataHelper.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
        Me._userPassword = DataHelper.TryGetValueFromReader(Of String)(reader, "UserPassword", Nothing)
        Me._entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._entityTypeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityTypeID", Long.MinValue)
        Me._title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        Me._firstName = DataHelper.TryGetValueFromReader(Of String)(reader, "FirstName", Nothing)
        Me._middleName = DataHelper.TryGetValueFromReader(Of String)(reader, "MiddleName", Nothing)
        Me._lastName = DataHelper.TryGetValueFromReader(Of String)(reader, "LastName", Nothing)
        Me._address1 = DataHelper.TryGetValueFromReader(Of String)(reader, "Address1", Nothing)
        Me._address2 = DataHelper.TryGetValueFromReader(Of String)(reader, "Address2", Nothing)
        Me._city = DataHelper.TryGetValueFromReader(Of String)(reader, "City", Nothing)
        Me._state = DataHelper.TryGetValueFromReader(Of String)(reader, "State", Nothing)
        Me._postCode = DataHelper.TryGetValueFromReader(Of String)(reader, "PostCode", Nothing)
        Me._country = DataHelper.TryGetValueFromReader(Of String)(reader, "Country", Nothing)
        Me._telephone = DataHelper.TryGetValueFromReader(Of String)(reader, "Telephone", Nothing)
        Me._fax = DataHelper.TryGetValueFromReader(Of String)(reader, "Fax", Nothing)
        Me._mailAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "MailAddress1", Nothing)
        Me._mailAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "MailAddress2", Nothing)
        Me._mailCity = DataHelper.TryGetValueFromReader(Of String)(reader, "MailCity", Nothing)
        Me._mailState = DataHelper.TryGetValueFromReader(Of String)(reader, "MailState", Nothing)
        Me._mailPostCode = DataHelper.TryGetValueFromReader(Of String)(reader, "MailPostCode", Nothing)
        Me._mailCountry = DataHelper.TryGetValueFromReader(Of String)(reader, "MailCountry", Nothing)
        ' JobTitle is read from its own JobTitle column and JobTitleID from a separate JobTitleID
        ' column. Neither fills in for the other when missing.
        Me._jobTitle = DataHelper.TryGetValueFromReader(Of Long)(reader, "JobTitle", Long.MinValue)
        Me._rank = DataHelper.TryGetValueFromReader(Of String)(reader, "Rank", Nothing)
        Me._status = DataHelper.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
        Me._user_Email = DataHelper.TryGetValueFromReader(Of String)(reader, "User_Email", Nothing)
        Me._mobile = DataHelper.TryGetValueFromReader(Of String)(reader, "Mobile", Nothing)
        ' Dates use the MxConstants.DATETIME_NULL fallback in both loading constructors and in
        ' Empty. Comparing against that constant is therefore how a missing date from any of those
        ' sources is recognised.
        Me._dateOfBirth = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateOfBirth", MxConstants.DATETIME_NULL)
        Me._iDNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "IDNumber", Nothing)
        Me._employeeID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue)
        Me._pOSIDName = DataHelper.TryGetValueFromReader(Of String)(reader, "POSIDName", Nothing)
        ' A missing flag falls back to False, so an absent value and a stored False look the
        ' same after loading.
        Me._isSplashHidden = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsSplashHidden", False)
        Me._pOSPswd = DataHelper.TryGetValueFromReader(Of String)(reader, "POSPswd", Nothing)
        Me._since = DataHelper.TryGetValueFromReader(Of Date)(reader, "Since", MxConstants.DATETIME_NULL)
        Me._type = DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        Me._divisionID = DataHelper.TryGetValueFromReader(Of Long)(reader, "DivisionID", Long.MinValue)
        Me._departmentID = DataHelper.TryGetValueFromReader(Of Long)(reader, "DepartmentID", Long.MinValue)
        Me._jobTitleID = DataHelper.TryGetValueFromReader(Of Long)(reader, "JobTitleID", Long.MinValue)
        Me._teamID = DataHelper.TryGetValueFromReader(Of Long)(reader, "TeamID", Long.MinValue)
        Me._employeeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "EmployeeNumber", Nothing)
        ' Integer fields use Integer.MinValue, not Long.MinValue, because the fallback has the
        ' type given by Of Integer and must fit in that type.
        Me._languageId = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LanguageId", Integer.MinValue)
        Me._longDateFormat = DataHelper.TryGetValueFromReader(Of String)(reader, "LongDateFormat", Nothing)
        Me._shortDateFormat = DataHelper.TryGetValueFromReader(Of String)(reader, "ShortDateFormat", Nothing)
        ' Integer.MinValue here marks an absent value, not an offset. Code that applies this
        ' field to a time must test for it first, since DateTime.AddHours(Integer.MinValue) is
        ' out of range and throws.
        Me._timeZoneOffsetHours = DataHelper.TryGetValueFromReader(Of Integer)(reader, "TimeZoneOffsetHours", Integer.MinValue)
        Me._emergencyContact = DataHelper.TryGetValueFromReader(Of String)(reader, "EmergencyContact", Nothing)
        Me._emergencyRelationship = DataHelper.TryGetValueFromReader(Of String)(reader, "EmergencyRelationship", Nothing)
        Me._emergencyPhone = DataHelper.TryGetValueFromReader(Of String)(reader, "EmergencyPhone", Nothing)
        Me._emergencyMobile = DataHelper.TryGetValueFromReader(Of String)(reader, "EmergencyMobile", Nothing)
        Me._cultureID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CultureID", Long.MinValue)
        Me._webSiteID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "WebSiteID", Integer.MinValue)
        Me._badgeNo = DataHelper.TryGetValueFromReader(Of String)(reader, "BadgeNo", Nothing)
        Me._hasHandHeldAccess = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "HasHandHeldAccess", False)
        Me._pOSClockId = DataHelper.TryGetValueFromReader(Of String)(reader, "POSClockId", Nothing)

        ' Close is reached only when every read above returns. If a read throws, the reader
        ' stays open and the caller has to dispose of it. Passing False keeps the reader open
        ' for further rows, for example when building one FullUser per row in a loop.
        If (closeAfterRead) Then

            ' After Close the reader cannot return further rows. With the one-argument
            ' constructor, a reader the caller opened is closed here on the caller's behalf.
            reader.Close()

        End If

    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no PropertyChanged events are raised and _items stays
    ''' Nothing until Items is first read. String fields fall back to String.Empty. Numbers,
    ''' dates and flags fall back to the same markers as the reader constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)


        ' Reads from the non-generic IDictionary. Items returns a Dictionary(Of String, Object),
        ' which also implements IDictionary and uses these same keys, so an instance's Items can
        ' be handed to this constructor.
        Me._userID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
        ' Missing strings fall back to String.Empty here, the same value Empty assigns. A
        ' dictionary-built user and Empty therefore agree on absent text, while a reader-built
        ' user holds Nothing instead.
        Me._userName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        Me._userPassword = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UserPassword", String.Empty)
        Me._entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._entityTypeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTypeID", Long.MinValue)
        Me._title = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        Me._firstName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FirstName", String.Empty)
        Me._middleName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MiddleName", String.Empty)
        Me._lastName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LastName", String.Empty)
        Me._address1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Address1", String.Empty)
        Me._address2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Address2", String.Empty)
        Me._city = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "City", String.Empty)
        Me._state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
        Me._postCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PostCode", String.Empty)
        Me._country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
        Me._telephone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Telephone", String.Empty)
        Me._fax = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Fax", String.Empty)
        Me._mailAddress1 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailAddress1", String.Empty)
        Me._mailAddress2 = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailAddress2", String.Empty)
        Me._mailCity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailCity", String.Empty)
        Me._mailState = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailState", String.Empty)
        Me._mailPostCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailPostCode", String.Empty)
        Me._mailCountry = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "MailCountry", String.Empty)
        Me._jobTitle = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "JobTitle", Long.MinValue)
        Me._rank = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Rank", String.Empty)
        Me._status = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
        Me._user_Email = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "User_Email", String.Empty)
        Me._mobile = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Mobile", String.Empty)
        Me._dateOfBirth = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateOfBirth", MxConstants.DATETIME_NULL)
        Me._iDNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "IDNumber", String.Empty)
        Me._employeeID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeID", Long.MinValue)
        Me._pOSIDName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "POSIDName", String.Empty)
        Me._isSplashHidden = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSplashHidden", False)
        Me._pOSPswd = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "POSPswd", String.Empty)
        Me._since = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "Since", MxConstants.DATETIME_NULL)
        ' The key read is the plain text Type, so a source dictionary has to use that name, not
        ' the bracketed form.
        Me._type = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
        Me._divisionID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DivisionID", Long.MinValue)
        Me._departmentID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DepartmentID", Long.MinValue)
        Me._jobTitleID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "JobTitleID", Long.MinValue)
        Me._teamID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "TeamID", Long.MinValue)
        Me._employeeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmployeeNumber", String.Empty)
        Me._languageId = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "LanguageId", Integer.MinValue)
        Me._longDateFormat = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LongDateFormat", String.Empty)
        Me._shortDateFormat = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ShortDateFormat", String.Empty)
        Me._timeZoneOffsetHours = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "TimeZoneOffsetHours", Integer.MinValue)
        Me._emergencyContact = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmergencyContact", String.Empty)
        Me._emergencyRelationship = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmergencyRelationship", String.Empty)
        Me._emergencyPhone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmergencyPhone", String.Empty)
        Me._emergencyMobile = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EmergencyMobile", String.Empty)
        Me._cultureID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CultureID", Long.MinValue)
        Me._webSiteID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "WebSiteID", Integer.MinValue)
        Me._badgeNo = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BadgeNo", String.Empty)
        Me._hasHandHeldAccess = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "HasHandHeldAccess", False)
        ' The source dictionary is not kept; only the extracted values are held. Later changes to
        ' that dictionary do not reach this instance.
        Me._pOSClockId = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "POSClockId", String.Empty)

    End Sub

#End Region

#Region "Items Supports"

    ''' <summary>
    ''' XmlSerializer cannot serialize a Dictionary, so XmlIgnore keeps Items out of XML output.
    ''' The same values are serialized through the individual properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get

            ' _items is Nothing after construction and after any setter that changed a value.
            ' The dictionary is therefore built on first read and reused until the next
            ' change. It holds boxed copies of the value-type fields and the string references
            ' current at build time.
            If Me._items Is Nothing Then

                ' Created with the default comparer, so key lookups are ordinal and
                ' case-sensitive. Items("UserID") finds the entry, while Items("userid") throws
                ' KeyNotFoundException.
                Me._items = New Generic.Dictionary(Of String, Object)
                ' Keys match the property names exactly, so values can be looked up by the
                ' names PropertyInformation returns. Dictionary.Add throws ArgumentException
                ' on a duplicate key, so each name may appear only once in this list.
                Me._items.Add("UserID", Me._userID)
                ' String entries can hold Nothing, for example after the reader constructor found
                ' no UserName. Items("UserName") may then return Nothing rather than String.Empty.
                Me._items.Add("UserName", Me._userName)
                Me._items.Add("UserPassword", Me._userPassword)
                Me._items.Add("EntityID", Me._entityID)
                Me._items.Add("EntityTypeID", Me._entityTypeID)
                Me._items.Add("Title", Me._title)
                Me._items.Add("FirstName", Me._firstName)
                Me._items.Add("MiddleName", Me._middleName)
                Me._items.Add("LastName", Me._lastName)
                Me._items.Add("Address1", Me._address1)
                Me._items.Add("Address2", Me._address2)
                Me._items.Add("City", Me._city)
                Me._items.Add("State", Me._state)
                Me._items.Add("PostCode", Me._postCode)
                Me._items.Add("Country", Me._country)
                Me._items.Add("Telephone", Me._telephone)
                Me._items.Add("Fax", Me._fax)
                Me._items.Add("MailAddress1", Me._mailAddress1)
                Me._items.Add("MailAddress2", Me._mailAddress2)
                Me._items.Add("MailCity", Me._mailCity)
                Me._items.Add("MailState", Me._mailState)
                Me._items.Add("MailPostCode", Me._mailPostCode)
                Me._items.Add("MailCountry", Me._mailCountry)
                ' JobTitle and JobTitleID are present as separate keys. The dictionary keeps one
                ' entry per property that PropertyInformation lists.
                Me._items.Add("JobTitle", Me._jobTitle)
                Me._items.Add("Rank", Me._rank)
                Me._items.Add("Status", Me._status)
                Me._items.Add("User_Email", Me._user_Email)
                Me._items.Add("Mobile", Me._mobile)
                ' Values are copies taken at build time. Replacing Items("DateOfBirth") with
                ' another Date changes only the dictionary, not _dateOfBirth or the DateOfBirth
                ' property.
                Me._items.Add("DateOfBirth", Me._dateOfBirth)
                Me._items.Add("IDNumber", Me._iDNumber)
                Me._items.Add("EmployeeID", Me._employeeID)
                Me._items.Add("POSIDName", Me._pOSIDName)
                Me._items.Add("IsSplashHidden", Me._isSplashHidden)
                Me._items.Add("POSPswd", Me._pOSPswd)
                Me._items.Add("Since", Me._since)
                Me._items.Add("Type", Me._type)
                Me._items.Add("DivisionID", Me._divisionID)
                Me._items.Add("DepartmentID", Me._departmentID)
                Me._items.Add("JobTitleID", Me._jobTitleID)
                Me._items.Add("TeamID", Me._teamID)
                Me._items.Add("EmployeeNumber", Me._employeeNumber)
                Me._items.Add("LanguageId", Me._languageId)
                Me._items.Add("LongDateFormat", Me._longDateFormat)
                Me._items.Add("ShortDateFormat", Me._shortDateFormat)
                Me._items.Add("TimeZoneOffsetHours", Me._timeZoneOffsetHours)
                Me._items.Add("EmergencyContact", Me._emergencyContact)
                Me._items.Add("EmergencyRelationship", Me._emergencyRelationship)
                Me._items.Add("EmergencyPhone", Me._emergencyPhone)
                Me._items.Add("EmergencyMobile", Me._emergencyMobile)
                Me._items.Add("CultureID", Me._cultureID)
                Me._items.Add("WebSiteID", Me._webSiteID)
                Me._items.Add("BadgeNo", Me._badgeNo)
                Me._items.Add("HasHandHeldAccess", Me._hasHandHeldAccess)
                ' This is the last of the 54 entries. A field left out of this list has no key,
                ' and reading Items with its name throws KeyNotFoundException.
                Me._items.Add("POSClockId", Me._pOSClockId)

            End If

            ' Returns the cached dictionary itself. A caller that changes an entry changes
            ' what later reads of Items see, until a setter clears the cache.
            Return Me._items

        End Get
    End Property

#End Region

#Region "Empty Instance supports"

    ''' <summary>
    ''' Shared, so there is one Empty instance per application domain. Binary serialization of a
    ''' FullUser does not include it, because shared fields belong to the type rather than to an
    ''' instance.
    ''' </summary>
    Private Shared _empty As FullUser
    ''' <summary>
    ''' Built on the first read and returned on every later call, so all callers share this one
    ''' instance. Values go through the property setters, so each Nothing-to-String.Empty
    ''' assignment raises PropertyChanged on the new object and clears its cache. Numbers use
    ''' Long.MinValue or Integer.MinValue rather than 0, matching the fallbacks in the loading
    ''' constructors.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As FullUser
        Get
            ' Checks only for Nothing. Once built, _empty is not rebuilt by this class, even if
            ' its properties are later changed.
            If _empty Is Nothing Then
                ' Starts from the parameterless constructor's defaults, so each setter below
                ' compares against 0, Nothing or False. UserID going from 0 to Long.MinValue
                ' raises UserID. IsSplashHidden and HasHandHeldAccess are already False, so their
                ' assignments raise nothing.
                Dim emptyInstance As New FullUser
                ' The object is created as a plain FullUser, so these assignments run this class's
                ' own setters even when subclasses override the properties.
                With emptyInstance
                    ' Each setter that sees a change clears _items. Items is never read during
                    ' this block, so the cache is still Nothing afterwards, and the first Items
                    ' read on Empty builds it from these marker values.
                    .UserID = Long.MinValue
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
                    .DateOfBirth = MxConstants.DATETIME_NULL
                    .IDNumber = String.Empty
                    .EmployeeID = Long.MinValue
                    .POSIDName = String.Empty
                    .IsSplashHidden = False
                    .POSPswd = String.Empty
                    .Since = MxConstants.DATETIME_NULL
                    ' Inside a With block the member after the leading dot needs no brackets, so
                    ' .Type reaches the bracketed Type property directly.
                    .Type = String.Empty
                    .DivisionID = Long.MinValue
                    .DepartmentID = Long.MinValue
                    .JobTitleID = Long.MinValue
                    .TeamID = Long.MinValue
                    .EmployeeNumber = String.Empty
                    ' LanguageId and WebSiteID take Integer.MinValue because they are Integer
                    ' properties. Long.MinValue would overflow an Integer.
                    .LanguageId = Integer.MinValue
                    .LongDateFormat = String.Empty
                    .ShortDateFormat = String.Empty
                    .TimeZoneOffsetHours = Integer.MinValue
                    .EmergencyContact = String.Empty
                    .EmergencyRelationship = String.Empty
                    .EmergencyPhone = String.Empty
                    .EmergencyMobile = String.Empty
                    .CultureID = Long.MinValue
                    .WebSiteID = Integer.MinValue
                    .BadgeNo = String.Empty
                    .HasHandHeldAccess = False
                    .POSClockId = String.Empty
                End With
                ' The shared field is set only after every property has been assigned. A caller
                ' that gets Empty through this path therefore receives the fully filled instance.
                _empty = emptyInstance
            End If

            ' The same reference is returned each time. A property set on the result, such as
            ' Empty.FirstName = "X", is seen by every later reader of Empty.
            Return _empty
        End Get
    End Property

#End Region

#Region "Property Information"

    ''' <summary>
    ''' Returns a new collection on each call, in the same order as the Items keys. Properties
    ''' are found by string name. Renaming a property means changing, together, its entry here,
    ''' its Items key, its OnPropertyChanged name and its column name in both loading
    ''' constructors. GetType(FullUser) is fixed, so properties added by a subclass are not
    ''' listed.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' A new collection is built on each call, so one caller's changes to its collection do not
        ' show up in the result of a later call.
        Dim propertyInfos As New PropertyInfoCollection
        ' GetType(FullUser) is used because a Shared function has no Me to call GetType on. The
        ' result is the same whatever instance, if any, the caller holds.
        Dim currentType As System.Type = GetType(FullUser)

        ' GetProperty returns Nothing when a name matches no public property, and that Nothing
        ' is passed to Add.
        propertyInfos.Add(currentType.GetProperty("UserID"))
        propertyInfos.Add(currentType.GetProperty("UserName"))
        propertyInfos.Add(currentType.GetProperty("UserPassword"))
        propertyInfos.Add(currentType.GetProperty("EntityID"))
        propertyInfos.Add(currentType.GetProperty("EntityTypeID"))
        propertyInfos.Add(currentType.GetProperty("Title"))
        propertyInfos.Add(currentType.GetProperty("FirstName"))
        propertyInfos.Add(currentType.GetProperty("MiddleName"))
        propertyInfos.Add(currentType.GetProperty("LastName"))
        propertyInfos.Add(currentType.GetProperty("Address1"))
        propertyInfos.Add(currentType.GetProperty("Address2"))
        propertyInfos.Add(currentType.GetProperty("City"))
        propertyInfos.Add(currentType.GetProperty("State"))
        propertyInfos.Add(currentType.GetProperty("PostCode"))
        propertyInfos.Add(currentType.GetProperty("Country"))
        propertyInfos.Add(currentType.GetProperty("Telephone"))
        propertyInfos.Add(currentType.GetProperty("Fax"))
        propertyInfos.Add(currentType.GetProperty("MailAddress1"))
        propertyInfos.Add(currentType.GetProperty("MailAddress2"))
        propertyInfos.Add(currentType.GetProperty("MailCity"))
        propertyInfos.Add(currentType.GetProperty("MailState"))
        propertyInfos.Add(currentType.GetProperty("MailPostCode"))
        propertyInfos.Add(currentType.GetProperty("MailCountry"))
        propertyInfos.Add(currentType.GetProperty("JobTitle"))
        propertyInfos.Add(currentType.GetProperty("Rank"))
        propertyInfos.Add(currentType.GetProperty("Status"))
        propertyInfos.Add(currentType.GetProperty("User_Email"))
        propertyInfos.Add(currentType.GetProperty("Mobile"))
        propertyInfos.Add(currentType.GetProperty("DateOfBirth"))
        propertyInfos.Add(currentType.GetProperty("IDNumber"))
        propertyInfos.Add(currentType.GetProperty("EmployeeID"))
        propertyInfos.Add(currentType.GetProperty("POSIDName"))
        propertyInfos.Add(currentType.GetProperty("IsSplashHidden"))
        propertyInfos.Add(currentType.GetProperty("POSPswd"))
        propertyInfos.Add(currentType.GetProperty("Since"))
        propertyInfos.Add(currentType.GetProperty("Type"))
        propertyInfos.Add(currentType.GetProperty("DivisionID"))
        propertyInfos.Add(currentType.GetProperty("DepartmentID"))
        propertyInfos.Add(currentType.GetProperty("JobTitleID"))
        propertyInfos.Add(currentType.GetProperty("TeamID"))
        propertyInfos.Add(currentType.GetProperty("EmployeeNumber"))
        propertyInfos.Add(currentType.GetProperty("LanguageId"))
        propertyInfos.Add(currentType.GetProperty("LongDateFormat"))
        propertyInfos.Add(currentType.GetProperty("ShortDateFormat"))
        propertyInfos.Add(currentType.GetProperty("TimeZoneOffsetHours"))
        propertyInfos.Add(currentType.GetProperty("EmergencyContact"))
        propertyInfos.Add(currentType.GetProperty("EmergencyRelationship"))
        propertyInfos.Add(currentType.GetProperty("EmergencyPhone"))
        propertyInfos.Add(currentType.GetProperty("EmergencyMobile"))
        propertyInfos.Add(currentType.GetProperty("CultureID"))
        propertyInfos.Add(currentType.GetProperty("WebSiteID"))
        propertyInfos.Add(currentType.GetProperty("BadgeNo"))
        propertyInfos.Add(currentType.GetProperty("HasHandHeldAccess"))
        ' The list ends with the same entry that ends Items, keeping the two orders aligned
        ' position for position.
        propertyInfos.Add(currentType.GetProperty("POSClockId"))

        Return propertyInfos

    End Function

    ''' <summary>
    ''' The reader constructor uses the property names as column names, so the reader-facing
    ''' list is the same PropertyInformation list.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Calls PropertyInformation each time, so it also returns a new collection. Any change to
        ' that list applies here too, as does any change to the column names the reader
        ' constructor reads.
        Return PropertyInformation()
    End Function

#End Region


End Class
