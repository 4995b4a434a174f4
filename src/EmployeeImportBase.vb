Partial Public Class EmployeeImport
#Region " Fields "
    ''' <summary>
    ''' Each field below is read and written through the matching property; the setters raise
    ''' OnPropertyChanged and clear _items only when the value actually changes.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _employeeNumber As String
    ''' <summary>
    ''' DebuggerBrowsable(Never) hides each backing field from the debugger's variable windows. A
    ''' watched instance then shows each value once, through its property, instead of twice.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _storeNumber As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _title As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _firstName As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _middleName As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _lastName As String
    ''' <summary>
    ''' A Date field cannot hold Nothing, and until it is set it holds Date.MinValue. "No date" can
    ''' therefore only be written as a chosen Date value, never as Nothing.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _dateOfBirth As Date
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _dateHired As Date
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _address1 As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _address2 As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _city As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _state As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _postcode As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _country As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _primaryJob As String
    ''' <summary>
    ''' A non-nullable Decimal starts at zero, so zero and "no rate" cannot be told apart unless a
    ''' sentinel such as Decimal.MinValue is written here.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _primaryPayRate As Decimal
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _employeeType As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _status As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _posID As String
    ''' <summary>
    ''' The Long IDs start at 0 on a plain new instance but at Long.MinValue on Empty. A record
    ''' built with New and one built from Empty therefore differ even when nothing else was set.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _entityID As Long
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _entityTypeID As Long
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _employeeID As Long
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _userID As Long
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _userEntityID As Long
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _userName As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _primaryJobID As Long
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _countryID As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _telephone As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _mobile As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _userEmail As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _posPswd As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _iposPosSecurity As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _iposAdministrator As Boolean
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _iposEagleDriver As Boolean
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _operation As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _isSalaried As Boolean
    ''' <summary>
    ''' BaseHours is the only Double field. Double.MinValue is a large negative number, not zero, so
    ''' arithmetic on an unset value gives huge negative results rather than failing.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _baseHours As Double
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _socialSecurityNumber As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _pOSClockId As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _useSystemEmployeeIdAsEmployeeNumber As Boolean
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _gender As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _emergencyContact As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _emergencyRelationship As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _emergencyPhone As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _emergencyMobile As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _primarySchedulePayScaleType As String
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _primarySchedulePayScaleTypeID As Long
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _password As String
    ''' <summary>
    ''' GlobalPayRate and AnnualSalary are the only fields that can hold "no value" directly. When
    ''' they have no value, their Items entries box to Nothing.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _globalPayRate As Nullable(Of Decimal)
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _annualSalary As Nullable(Of Decimal)
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _allowBlankPassword As Boolean
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _removeUnassignedEntities As Boolean
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _employeeIsOperator As Boolean
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _isDFLStoreEmployee As Boolean
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _personID As Long
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private _operatorId As Long
    ''' <summary>
    ''' One shared instance for the whole process, built on first use by Empty.
    ''' </summary>
    <Diagnostics.DebuggerBrowsable(Diagnostics.DebuggerBrowsableState.Never)> Private Shared _empty As EmployeeImport
    ''' <summary>
    ''' Cache for Items; Nothing means it is built again on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region

#Region " Properties "
    Public Overridable Property EmployeeNumber() As String
        Get
            Return _employeeNumber
        End Get
        Set(ByVal value As String)
            ' Raises a change only when the value really differs: Nothing to text, text to
            ' different text, or text to Nothing. String.Equals is ordinal, so "smith" to
            ' "Smith" counts as a change, while Nothing to Nothing does not. The first clause
            ' has to come first: it covers a Nothing field, on which the Equals call in the
            ' second clause would throw.
            If (Me._employeeNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._employeeNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._employeeNumber Is Nothing) Then
                ' The order of these three steps matters: store the value, drop the Items cache,
                ' then notify. A handler that reads Items during the notification gets a fresh
                ' snapshot holding the new value; notifying before clearing would hand it the old
                ' cached dictionary.
                Me._employeeNumber = value
                ' Clearing _items makes the next Items read rebuild the snapshot from the
                ' current fields.
                Me._items = Nothing
                ' The name passed is a string literal. Renaming the property does not change it,
                ' and the same literal text is used as the Items key and in PropertyInformation.
                OnPropertyChanged("EmployeeNumber")
            End If
        End Set
    End Property
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            ' Setting a new store number leaves EntityID as it was; Validate judges the store
            ' by EntityID, so both have to be set together.
            If (Me._storeNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._storeNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._storeNumber Is Nothing) Then
                ' Worked case: the field holds String.Empty and value is Nothing. Clause one fails
                ' because the field is not Nothing, and clause two fails because value is Nothing.
                ' Clause three is true, so clearing text to Nothing still clears _items and
                ' notifies.
                Me._storeNumber = value
                Me._items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property
    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            ' Validate compares this with the EmployeeTitle descriptions for every operation
            ' except "D".
            If (Me._title Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._title.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._title Is Nothing) Then
                ' The setter neither trims nor changes case. "Manager" followed by "Manager "
                ' (trailing space) counts as a change and raises a notification.
                Me._title = value
                Me._items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property
    Public Overridable Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            If (Me._firstName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._firstName.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._firstName Is Nothing) Then
                ' Setting the same value twice makes every clause false on the second call. That
                ' call then leaves _items alone and raises nothing, so repeated assignment from an
                ' import loop is harmless to the cache.
                Me._firstName = value
                Me._items = Nothing
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property
    Public Overridable Property MiddleName() As String
        Get
            Return _middleName
        End Get
        Set(ByVal value As String)
            If (Me._middleName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._middleName.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._middleName Is Nothing) Then
                ' From a new instance, setting MiddleName from Nothing to String.Empty passes
                ' clause one and raises a change, though both look blank. Empty's String.Empty
                ' assignments therefore each notify.
                Me._middleName = value
                Me._items = Nothing
                OnPropertyChanged("MiddleName")
            End If
        End Set
    End Property
    Public Overridable Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            If (Me._lastName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._lastName.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._lastName Is Nothing) Then
                ' String.Equals is used rather than VB's = operator. With =, Nothing and ""
                ' compare equal and Option Compare Text would ignore case; here both cases count
                ' as changes.
                Me._lastName = value
                Me._items = Nothing
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property
    Public Overridable Property DateOfBirth() As Date
        Get
            Return _dateOfBirth
        End Get
        Set(ByVal value As Date)
            ' A boxed Date is never Nothing, so only the Equals clause can be true. DATE_NULL
            ' is the value the constructors use for no date, and setting it over another date
            ' raises a change like any other value.
            If (CObj(Me._dateOfBirth) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._dateOfBirth.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._dateOfBirth) Is Nothing) Then
                ' Only Not _dateOfBirth.Equals(value) decides the outcome. DateTime.Equals
                ' compares ticks and ignores Kind, so the same clock time marked Utc and then
                ' Local raises no change.
                Me._dateOfBirth = value
                Me._items = Nothing
                OnPropertyChanged("DateOfBirth")
            End If
        End Set
    End Property
    Public Overridable Property DateHired() As Date
        Get
            Return _dateHired
        End Get
        Set(ByVal value As Date)
            If (CObj(Me._dateHired) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._dateHired.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._dateHired) Is Nothing) Then
                ' A change here does not touch DateOfBirth or any other date. The setter applies
                ' no ordering rule between the two dates, so any pair is stored as given.
                Me._dateHired = value
                Me._items = Nothing
                OnPropertyChanged("DateHired")
            End If
        End Set
    End Property
    Public Overridable Property Address1() As String
        Get
            Return _address1
        End Get
        Set(ByVal value As String)
            If (Me._address1 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._address1.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._address1 Is Nothing) Then
                ' Each address part is its own property. Setting Address1, City, State and
                ' Postcode in turn raises four notifications and clears _items four times, but
                ' Items is rebuilt only once, on its next read.
                Me._address1 = value
                Me._items = Nothing
                OnPropertyChanged("Address1")
            End If
        End Set
    End Property
    Public Overridable Property Address2() As String
        Get
            Return _address2
        End Get
        Set(ByVal value As String)
            If (Me._address2 Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._address2.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._address2 Is Nothing) Then
                ' Address2 may stay Nothing while Address1 is set. The setter does not check one
                ' part against the other.
                Me._address2 = value
                Me._items = Nothing
                OnPropertyChanged("Address2")
            End If
        End Set
    End Property
    Public Overridable Property City() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            If (Me._city Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._city.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._city Is Nothing) Then
                ' City is compared case-sensitively, so changing only the letter case of the city
                ' name counts as a change.
                Me._city = value
                Me._items = Nothing
                OnPropertyChanged("City")
            End If
        End Set
    End Property
    Public Overridable Property State() As String
        Get
            Return _state
        End Get
        Set(ByVal value As String)
            If (Me._state Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._state.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._state Is Nothing) Then
                ' The State property holds text, such as a region name, and has no link to any
                ' object state. It follows the same three-clause change test as the other strings.
                Me._state = value
                Me._items = Nothing
                OnPropertyChanged("State")
            End If
        End Set
    End Property
    Public Overridable Property Postcode() As String
        Get
            Return _postcode
        End Get
        Set(ByVal value As String)
            If (Me._postcode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._postcode.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._postcode Is Nothing) Then
                ' Postcode is kept as text, so leading zeros survive. Replacing "0800" with "800"
                ' counts as a change, and neither value is parsed or checked here.
                Me._postcode = value
                Me._items = Nothing
                OnPropertyChanged("Postcode")
            End If
        End Set
    End Property
    Public Overridable Property Country() As String
        Get
            Return _country
        End Get
        Set(ByVal value As String)
            If (Me._country Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._country.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._country Is Nothing) Then
                ' Setting Country leaves CountryID as it was. Code that changes one must set the
                ' other as well, or the pair stops matching.
                Me._country = value
                Me._items = Nothing
                OnPropertyChanged("Country")
            End If
        End Set
    End Property
    ''' <summary>
    ''' An empty primary job is accepted by Validate; a non-empty one also needs PrimaryJobID
    ''' resolved.
    ''' </summary>
    Public Overridable Property PrimaryJob() As String
        Get
            Return _primaryJob
        End Get
        Set(ByVal value As String)
            If (Me._primaryJob Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._primaryJob.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._primaryJob Is Nothing) Then
                ' Setting PrimaryJob does not resolve or reset PrimaryJobID. The two are stored
                ' independently and must be set together.
                Me._primaryJob = value
                Me._items = Nothing
                OnPropertyChanged("PrimaryJob")
            End If
        End Set
    End Property
    Public Overridable Property PrimaryPayRate() As Decimal
        Get
            Return _primaryPayRate
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares value, not scale, so changing 1.0 to 1.00 raises no
            ' change. Decimal.MinValue is the constructors' fallback when no rate is given,
            ' and Validate compares extra job rates with this value.
            If (CObj(Me._primaryPayRate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._primaryPayRate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._primaryPayRate) Is Nothing) Then
                ' No range check is made. A negative rate such as -5 is stored as given, and so is
                ' Decimal.MinValue.
                Me._primaryPayRate = value
                Me._items = Nothing
                OnPropertyChanged("PrimaryPayRate")
            End If
        End Set
    End Property
    Public Overridable Property EmployeeType() As String
        Get
            Return _employeeType
        End Get
        Set(ByVal value As String)
            ' Validate compares this with the EmploymentType descriptions for every operation
            ' except "D".
            If (Me._employeeType Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._employeeType.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._employeeType Is Nothing) Then
                ' EmployeeType is stored exactly as given, so a description that differs from a
                ' lookup text only by case or spacing is kept unchanged.
                Me._employeeType = value
                Me._items = Nothing
                OnPropertyChanged("EmployeeType")
            End If
        End Set
    End Property
    Public Overridable Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            ' Validate compares this with the EmployeeStatus descriptions and reports empty
            ' text as missing.
            If (Me._status Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._status.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._status Is Nothing) Then
                Me._status = value
                Me._items = Nothing
                OnPropertyChanged("Status")
            End If
        End Set
    End Property
    Public Overridable Property PosID() As String
        Get
            Return _posID
        End Get
        Set(ByVal value As String)
            If (Me._posID Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._posID.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._posID Is Nothing) Then
                ' PosID is text rather than a number, so "007" and "7" are different values and
                ' switching between them raises a change.
                Me._posID = value
                Me._items = Nothing
                OnPropertyChanged("PosID")
            End If
        End Set
    End Property
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Long.MinValue here means the store number has no matching store; Validate
            ' reports that as an unrecognised store.
            If (CObj(Me._entityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._entityID) Is Nothing) Then
                ' Long.Equals is an exact comparison with no special case for the sentinel.
                ' Writing Long.MinValue over 42 raises a change, and writing it again raises
                ' nothing.
                Me._entityID = value
                Me._items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
    Public Overridable Property EntityTypeID() As Long
        Get
            Return _entityTypeID
        End Get
        Set(ByVal value As Long)
            ' For a Long, CObj never yields Nothing, so clauses one and three are always false.
            ' The test reduces to Not _entityTypeID.Equals(value), at the cost of a boxing
            ' allocation on each call.
            If (CObj(Me._entityTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._entityTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._entityTypeID) Is Nothing) Then
                Me._entityTypeID = value
                Me._items = Nothing
                OnPropertyChanged("EntityTypeID")
            End If
        End Set
    End Property
    Public Overridable Property EmployeeID() As Long
        Get
            Return _employeeID
        End Get
        Set(ByVal value As Long)
            If (CObj(Me._employeeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._employeeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._employeeID) Is Nothing) Then
                ' EmployeeID, UserID, UserEntityID, PersonID and OperatorId are separate fields.
                ' Setting one never updates any of the others.
                Me._employeeID = value
                Me._items = Nothing
                OnPropertyChanged("EmployeeID")
            End If
        End Set
    End Property
    Public Overridable Property UserID() As Long
        Get
            Return _userID
        End Get
        Set(ByVal value As Long)
            If (CObj(Me._userID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._userID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._userID) Is Nothing) Then
                Me._userID = value
                Me._items = Nothing
                OnPropertyChanged("UserID")
            End If
        End Set
    End Property
    Public Overridable Property UserEntityID() As Long
        Get
            Return _userEntityID
        End Get
        Set(ByVal value As Long)
            If (CObj(Me._userEntityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._userEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._userEntityID) Is Nothing) Then
                Me._userEntityID = value
                Me._items = Nothing
                OnPropertyChanged("UserEntityID")
            End If
        End Set
    End Property
    Public Overridable Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            If (Me._userName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._userName.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._userName Is Nothing) Then
                ' UserName is compared case-sensitively, so "JSmith" to "jsmith" raises a change
                ' and clears _items.
                Me._userName = value
                Me._items = Nothing
                OnPropertyChanged("UserName")
            End If
        End Set
    End Property
    Public Overridable Property PrimaryJobID() As Long
        Get
            Return _primaryJobID
        End Get
        Set(ByVal value As Long)
            ' Long.MinValue here with a non-empty PrimaryJob is reported as an unrecognised
            ' primary job, and it keeps extra jobs from being matched against the primary job.
            If (CObj(Me._primaryJobID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._primaryJobID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._primaryJobID) Is Nothing) Then
                Me._primaryJobID = value
                Me._items = Nothing
                OnPropertyChanged("PrimaryJobID")
            End If
        End Set
    End Property
    Public Overridable Property CountryID() As String
        Get
            Return _countryID
        End Get
        Set(ByVal value As String)
            ' An empty CountryID together with a non-empty Country is reported as an
            ' unrecognised country.
            If (Me._countryID Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._countryID.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._countryID Is Nothing) Then
                Me._countryID = value
                Me._items = Nothing
                OnPropertyChanged("CountryID")
            End If
        End Set
    End Property
    Public Overridable Property Telephone() As String
        Get
            Return _telephone
        End Get
        Set(ByVal value As String)
            If (Me._telephone Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._telephone.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._telephone Is Nothing) Then
                ' Telephone is stored verbatim. The same number written with and without spaces or
                ' dashes gives two different values, and moving between them raises a change.
                Me._telephone = value
                Me._items = Nothing
                OnPropertyChanged("Telephone")
            End If
        End Set
    End Property
    Public Overridable Property Mobile() As String
        Get
            Return _mobile
        End Get
        Set(ByVal value As String)
            If (Me._mobile Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._mobile.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._mobile Is Nothing) Then
                Me._mobile = value
                Me._items = Nothing
                OnPropertyChanged("Mobile")
            End If
        End Set
    End Property
    Public Overridable Property UserEmail() As String
        Get
            Return _userEmail
        End Get
        Set(ByVal value As String)
            If (Me._userEmail Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._userEmail.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._userEmail Is Nothing) Then
                ' UserEmail is compared case-sensitively, so an address that differs only in
                ' letter case counts as a new value.
                Me._userEmail = value
                Me._items = Nothing
                OnPropertyChanged("UserEmail")
            End If
        End Set
    End Property
    Public Overridable Property PosPswd() As String
        Get
            Return _posPswd
        End Get
        Set(ByVal value As String)
            If (Me._posPswd Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._posPswd.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._posPswd Is Nothing) Then
                ' PosPswd is stored as given and appears in Items under the key "PosPswd", the
                ' same as any other field.
                Me._posPswd = value
                Me._items = Nothing
                OnPropertyChanged("PosPswd")
            End If
        End Set
    End Property
    Public Overridable Property IposPosSecurity() As String
        Get
            Return _iposPosSecurity
        End Get
        Set(ByVal value As String)
            ' When not empty, Validate requires exactly 8 characters, each Y or N.
            If (Me._iposPosSecurity Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._iposPosSecurity.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._iposPosSecurity Is Nothing) Then
                Me._iposPosSecurity = value
                Me._items = Nothing
                OnPropertyChanged("IposPosSecurity")
            End If
        End Set
    End Property
    Public Overridable Property IposAdministrator() As Boolean
        Get
            Return _iposAdministrator
        End Get
        Set(ByVal value As Boolean)
            If (CObj(Me._iposAdministrator) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._iposAdministrator.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._iposAdministrator) Is Nothing) Then
                ' Boolean fields start False. Setting False on a fresh instance raises nothing;
                ' only a real True/False flip clears _items and notifies.
                Me._iposAdministrator = value
                Me._items = Nothing
                OnPropertyChanged("IposAdministrator")
            End If
        End Set
    End Property
    Public Overridable Property IposEagleDriver() As Boolean
        Get
            Return _iposEagleDriver
        End Get
        Set(ByVal value As Boolean)
            If (CObj(Me._iposEagleDriver) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._iposEagleDriver.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._iposEagleDriver) Is Nothing) Then
                Me._iposEagleDriver = value
                Me._items = Nothing
                OnPropertyChanged("IposEagleDriver")
            End If
        End Set
    End Property
    Public Overridable Property Operation() As String
        Get
            Return _operation
        End Get
        Set(ByVal value As String)
            ' When this is exactly "D", Validate checks only employee number, status and
            ' store.
            If (Me._operation Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._operation.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._operation Is Nothing) Then
                ' The setter does not change case. "d" is stored as "d" and stays distinct from
                ' "D".
                Me._operation = value
                Me._items = Nothing
                OnPropertyChanged("Operation")
            End If
        End Set
    End Property
    Public Overridable Property IsSalaried() As Boolean
        Get
            Return _isSalaried
        End Get
        Set(ByVal value As Boolean)
            If (CObj(Me._isSalaried) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._isSalaried.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._isSalaried) Is Nothing) Then
                Me._isSalaried = value
                Me._items = Nothing
                OnPropertyChanged("IsSalaried")
            End If
        End Set
    End Property
    Public Overridable Property BaseHours() As Double
        Get
            Return _baseHours
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats NaN as equal to NaN, so setting NaN twice raises one
            ' change. Double.MinValue is the constructors' fallback when no hours are given.
            If (CObj(Me._baseHours) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._baseHours.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._baseHours) Is Nothing) Then
                ' Double.Equals also treats 0.0 and -0.0 as equal, so moving between them raises
                ' no change. Values that differ only in the last bit still count as different.
                Me._baseHours = value
                Me._items = Nothing
                OnPropertyChanged("BaseHours")
            End If
        End Set
    End Property
    Public Overridable Property SocialSecurityNumber() As String
        Get
            Return _socialSecurityNumber
        End Get
        Set(ByVal value As String)
            If (Me._socialSecurityNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._socialSecurityNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._socialSecurityNumber Is Nothing) Then
                Me._socialSecurityNumber = value
                Me._items = Nothing
                OnPropertyChanged("SocialSecurityNumber")
            End If
        End Set
    End Property
    Public Overridable Property POSClockId() As String
        Get
            Return _pOSClockId
        End Get
        Set(ByVal value As String)
            If (Me._pOSClockId Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._pOSClockId.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._pOSClockId Is Nothing) Then
                ' The backing field is spelled _pOSClockId, but the notification and Items key use
                ' the property name "POSClockId". Searches by name must use the property spelling.
                Me._pOSClockId = value
                Me._items = Nothing
                OnPropertyChanged("POSClockId")
            End If
        End Set
    End Property
    Public Overridable Property UseSystemEmployeeIdAsEmployeeNumber() As Boolean
        Get
            Return _useSystemEmployeeIdAsEmployeeNumber
        End Get
        Set(ByVal value As Boolean)
            ' When True, Validate accepts an empty employee number.
            If (CObj(Me._useSystemEmployeeIdAsEmployeeNumber) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._useSystemEmployeeIdAsEmployeeNumber.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._useSystemEmployeeIdAsEmployeeNumber) Is Nothing) Then
                ' Only a change of the flag itself notifies. Turning it on does not clear or alter
                ' EmployeeNumber, which keeps whatever text it had.
                Me._useSystemEmployeeIdAsEmployeeNumber = value
                Me._items = Nothing
                OnPropertyChanged("UseSystemEmployeeIdAsEmployeeNumber")
            End If
        End Set
    End Property
    Public Overridable Property Gender() As String
        Get
            Return _gender
        End Get
        Set(ByVal value As String)
            If (Me._gender Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._gender.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._gender Is Nothing) Then
                ' Gender is free text. No set of allowed values is enforced here, so any string,
                ' including String.Empty, is stored.
                Me._gender = value
                Me._items = Nothing
                OnPropertyChanged("Gender")
            End If
        End Set
    End Property
    Public Overridable Property EmergencyContact() As String
        Get
            Return _emergencyContact
        End Get
        Set(ByVal value As String)
            If (Me._emergencyContact Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._emergencyContact.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._emergencyContact Is Nothing) Then
                ' The four emergency fields are independent. Clearing EmergencyContact leaves
                ' EmergencyPhone and EmergencyMobile unchanged.
                Me._emergencyContact = value
                Me._items = Nothing
                OnPropertyChanged("EmergencyContact")
            End If
        End Set
    End Property
    Public Overridable Property EmergencyRelationship() As String
        Get
            Return _emergencyRelationship
        End Get
        Set(ByVal value As String)
            If (Me._emergencyRelationship Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._emergencyRelationship.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._emergencyRelationship Is Nothing) Then
                Me._emergencyRelationship = value
                Me._items = Nothing
                OnPropertyChanged("EmergencyRelationship")
            End If
        End Set
    End Property
    Public Overridable Property EmergencyPhone() As String
        Get
            Return _emergencyPhone
        End Get
        Set(ByVal value As String)
            If (Me._emergencyPhone Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._emergencyPhone.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._emergencyPhone Is Nothing) Then
                Me._emergencyPhone = value
                Me._items = Nothing
                OnPropertyChanged("EmergencyPhone")
            End If
        End Set
    End Property
    Public Overridable Property EmergencyMobile() As String
        Get
            Return _emergencyMobile
        End Get
        Set(ByVal value As String)
            If (Me._emergencyMobile Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._emergencyMobile.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._emergencyMobile Is Nothing) Then
                Me._emergencyMobile = value
                Me._items = Nothing
                OnPropertyChanged("EmergencyMobile")
            End If
        End Set
    End Property
    Public Overridable Property PrimarySchedulePayScaleType() As String
        Get
            Return _primarySchedulePayScaleType
        End Get
        Set(ByVal value As String)
            If (Me._primarySchedulePayScaleType Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._primarySchedulePayScaleType.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._primarySchedulePayScaleType Is Nothing) Then
                ' Like the other text/ID pairs, setting PrimarySchedulePayScaleType does not
                ' change PrimarySchedulePayScaleTypeID. Both must be set to stay consistent.
                Me._primarySchedulePayScaleType = value
                Me._items = Nothing
                OnPropertyChanged("PrimarySchedulePayScaleType")
            End If
        End Set
    End Property
    Public Overridable Property PrimarySchedulePayScaleTypeID() As Long
        Get
            Return _primarySchedulePayScaleTypeID
        End Get
        Set(ByVal value As Long)
            If (CObj(Me._primarySchedulePayScaleTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._primarySchedulePayScaleTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._primarySchedulePayScaleTypeID) Is Nothing) Then
                Me._primarySchedulePayScaleTypeID = value
                Me._items = Nothing
                OnPropertyChanged("PrimarySchedulePayScaleTypeID")
            End If
        End Set
    End Property
    Public Overridable Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            If (Me._password Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not Me._password.Equals(value)) OrElse (value Is Nothing AndAlso Not Me._password Is Nothing) Then
                ' Password is stored as given, with no length or content check, and is copied into
                ' Items under the key "Password".
                Me._password = value
                Me._items = Nothing
                OnPropertyChanged("Password")
            End If
        End Set
    End Property
    Public Overridable Property GlobalPayRate() As Nullable(Of Decimal)
        Get
            Return _globalPayRate
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' Nothing to a value, a value to a different value, or a value to Nothing raises a
            ' change; Nothing to Nothing does not. The incoming value is boxed before Equals,
            ' so 5.0 to 5.00 is no change.
            If (Not Me._globalPayRate.HasValue AndAlso value.HasValue) OrElse (Me._globalPayRate.HasValue AndAlso Not Me._globalPayRate.Value.Equals(value)) Then
                ' Worked case: the field has no value and value is Nothing. Clause one fails
                ' because value has no value, and clause two fails because the field has no value.
                ' Nothing is stored and nothing is raised.
                Me._globalPayRate = value
                Me._items = Nothing
                OnPropertyChanged("GlobalPayRate")
            End If
        End Set
    End Property
    Public Overridable Property AnnualSalary() As Nullable(Of Decimal)
        Get
            Return _annualSalary
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' Same change rule as GlobalPayRate: Nothing to Nothing raises nothing, and 5.0 to
            ' 5.00 is no change.
            If (Not Me._annualSalary.HasValue AndAlso value.HasValue) OrElse (Me._annualSalary.HasValue AndAlso Not Me._annualSalary.Value.Equals(value)) Then
                ' AnnualSalary is stored independently of IsSalaried. Setting an amount does not
                ' turn the flag on, and clearing the flag leaves the amount in place.
                Me._annualSalary = value
                Me._items = Nothing
                OnPropertyChanged("AnnualSalary")
            End If
        End Set
    End Property
    Public Overridable Property AllowBlankPassword() As Boolean
        Get
            Return _allowBlankPassword
        End Get
        Set(ByVal value As Boolean)
            If (CObj(Me._allowBlankPassword) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._allowBlankPassword.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._allowBlankPassword) Is Nothing) Then
                ' Changing this flag does not touch Password. An empty Password stays empty
                ' whichever way the flag is set.
                Me._allowBlankPassword = value
                Me._items = Nothing
                OnPropertyChanged("AllowBlankPassword")
            End If
        End Set
    End Property
    Public Overridable Property RemoveUnassignedEntities() As Boolean
        Get
            Return _removeUnassignedEntities
        End Get
        Set(ByVal value As Boolean)
            If (CObj(Me._removeUnassignedEntities) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._removeUnassignedEntities.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._removeUnassignedEntities) Is Nothing) Then
                Me._removeUnassignedEntities = value
                Me._items = Nothing
                OnPropertyChanged("RemoveUnassignedEntities")
            End If
        End Set
    End Property
    Public Overridable Property EmployeeIsOperator() As Boolean
        Get
            Return _employeeIsOperator
        End Get
        Set(ByVal value As Boolean)
            If (CObj(Me._employeeIsOperator) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._employeeIsOperator.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._employeeIsOperator) Is Nothing) Then
                ' EmployeeIsOperator and OperatorId are stored independently. Setting the flag to
                ' False leaves any OperatorId value in place.
                Me._employeeIsOperator = value
                Me._items = Nothing
                OnPropertyChanged("EmployeeIsOperator")
            End If
        End Set
    End Property
    Public Overridable Property IsDFLStoreEmployee() As Boolean
        Get
            Return _isDFLStoreEmployee
        End Get
        Set(ByVal value As Boolean)
            If (CObj(Me._isDFLStoreEmployee) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._isDFLStoreEmployee.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._isDFLStoreEmployee) Is Nothing) Then
                ' Only a True/False flip changes this flag. Because it starts False on a fresh
                ' instance, the first assignment of False is silent.
                Me._isDFLStoreEmployee = value
                Me._items = Nothing
                OnPropertyChanged("IsDFLStoreEmployee")
            End If
        End Set
    End Property
    Public Overridable Property PersonID() As Long
        Get
            Return _personID
        End Get
        Set(ByVal value As Long)
            ' Long.MinValue here fails validation for every operation except "D".
            If (CObj(Me._personID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._personID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._personID) Is Nothing) Then
                ' PersonID starts at 0 on a plain new instance. Only an explicit assignment, as in
                ' Empty, gives it the Long.MinValue sentinel.
                Me._personID = value
                Me._items = Nothing
                OnPropertyChanged("PersonID")
            End If
        End Set
    End Property
    Public Overridable Property OperatorId() As Long
        Get
            Return _operatorId
        End Get
        Set(ByVal value As Long)
            If (CObj(Me._operatorId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._operatorId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(Me._operatorId) Is Nothing) Then
                ' OperatorId follows the Long pattern exactly: Long.Equals decides, and 0 and
                ' Long.MinValue are two distinct values.
                Me._operatorId = value
                Me._items = Nothing
                OnPropertyChanged("OperatorId")
            End If
        End Set
    End Property
#End Region
End Class
