Imports System.Diagnostics
Imports Brinofen.Common.Domain
Imports Brinofen.BusinessObjects.BaseSystem.Customer
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities.PropertyInfoCollection
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Data.DataHelper

''' <summary>
''' Customer record. Every property setter raises a change notification only when the new value
''' differs from the stored one, and first drops the Items cache. Values can come from a full
''' argument list, a DataRow, an IDataReader, an IDictionary or another instance, and each source
''' uses its own fallbacks for absent values.
''' </summary>
<Serializable()> _
Public Class CustomerInformationExtended
    Inherits EntityBase

    ''' <summary>
    ''' DebuggerBrowsable Never hides each backing field in the debugger, so every value shows once,
    ''' under its public property, instead of twice.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerInformationID As Long
    ''' <summary>
    ''' Long with no initialiser, so New() leaves 0 here, while the row, reader and dictionary
    ''' loaders fall back to Long.MinValue and Empty assigns Long.MinValue. Code that tests for "no
    ''' entity" has to compare with the value that matches the path that built the record.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    ''' <summary>
    ''' The string fields hold Nothing after New(), after the full-argument constructor when it is
    ''' passed Nothing, and after the row or reader loader when the helper returns its Nothing
    ''' fallback. The dictionary loader and Empty put String.Empty into most of them instead. The
    ''' setters treat Nothing and "" as different values, so the source of a record decides whether
    ''' a later assignment of "" raises an event.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerName As String
    ''' <summary>
    ''' The three address lines are kept as independent values. Nothing in the class joins, trims or
    ''' reorders them, and each one has its own setter, Items key, loader column and change name.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerAddress1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerAddress2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerAddress3 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerState As String
    ''' <summary>
    ''' A String, not a number, so leading zeros and separators are kept exactly as given. For
    ''' example, "02134" and "2134" are different values to the setter, and replacing one with the
    ''' other raises CustomerZip.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerZip As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCountry As String
    ''' <summary>
    ''' The phone, cell and fax numbers are stored as text, with no format or length check anywhere
    ''' in this class. A number written with and without spaces counts as two different values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerPhone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCell As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerFax As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerEmail As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerFirstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerMiddleName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerLastName As String
    ''' <summary>
    ''' A String, and separate from the Integer fields _status and _customerStatus. The three come
    ''' from three different columns ("AccountStatus", "Status" and "CustomerStatus"), and none is
    ''' derived from another in this class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxIDNo As String
    ''' <summary>
    ''' A String even though _userID beside it is a Long, so when there is no value it holds Nothing
    ''' or String.Empty rather than a MinValue marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _employeeID As String
    ''' <summary>
    ''' Long.MinValue is the fallback in all three loaders and the value Empty assigns. New() leaves
    ''' 0, so a UserID of 0 only ever comes from New(), the full-argument constructor or an explicit
    ''' assignment.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _userID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerSalutation As String
    ''' <summary>
    ''' The DateTime fields start at DateTime.MinValue after New(), while the loaders and Empty use
    ''' MxConstants.DATETIME_NULL. Code that checks for "no date" should compare with the same
    ''' constant the record's source used.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerSince As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerOptOut As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _gender As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerType As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rewardsType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _birthday As DateTime
    ''' <summary>
    ''' Stored as the string it was given, and copied into Items under the "CustomerPassword" key
    ''' and listed by both PropertyInformation methods. Anything that walks Items or those
    ''' collections therefore meets this value alongside the others.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerPassword As String
    ''' <summary>
    ''' Kept as text, so separators between digit groups are part of the value. The setter's ordinal
    ''' compare treats "1234 5678" and "12345678" as different values.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cardNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerProfileID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _loyaltyLevelID As Integer
    ''' <summary>
    ''' A String despite its name. Its public property, also named Type, is what hides System.Type
    ''' inside this class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _type As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _religion As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maritalStatus As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _kids As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dwelling As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vehicle As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _boat As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _hobbies As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _educationLevel As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _usualProduct As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _favouriteProduct As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _preferences As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dislikes As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _services As String
    ''' <summary>
    ''' The spelling Deitary is used unchanged in the field, the property, the loader column names,
    ''' the Items key and the PropertyInformation strings. All lookups are by name, so a rename must
    ''' change every one of them together.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deitary As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _allergies As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _occupation As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _specialNotes As String
    ''' <summary>
    ''' An Integer that nothing in this class increments. It changes only through the constructors,
    ''' the loaders or the NumberOfVisits setter.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _numberOfVisits As Integer
    ''' <summary>
    ''' Stored as given and not computed from _totalPurcahse and _numberOfVisits anywhere in this
    ''' class. The three values are set independently, so nothing here keeps them in step.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _averagePurchase As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalPurcahse As Decimal
    ''' <summary>
    ''' Integer, with Integer.MinValue as the loaders' and Empty's marker for "no value", and 0
    ''' after New().
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accountingLiability As Integer
    ''' <summary>
    ''' _firstVisit and _lastVisit are set independently. No code here checks that the first visit
    ''' is not later than the last.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _firstVisit As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastVisit As DateTime
    ''' <summary>
    ''' The mail address block matches the street address block field by field, but nothing copies
    ''' values from one to the other. A record can have a street address and an empty mail address,
    ''' or the reverse.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerMailAddress1 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerMailAddress2 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerMailAddress3 As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerMailCity As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerMailState As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerMailZip As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerMailCountry As String
    ''' <summary>
    ''' Long, with Long.MinValue as the marker from the loaders and Empty, and 0 after New().
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cultureID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerLogin As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerWorkPhone As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _organizationName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _notes As String
    ''' <summary>
    ''' A separate string from _taxIDNo, loaded from its own "TaxExemptID" column. Neither value is
    ''' derived from the other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taxExemptID As String
    ''' <summary>
    ''' The default of 1 is repeated as the fallback in the row, reader and dictionary loaders and
    ''' in Empty. A change to this default has to be made in all five places to stay consistent.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerStatus As Integer = 1
    ''' <summary>
    ''' The only data field of a class type other than String. Every path that fills it stores the
    ''' reference it was given, so the list may be shared with a caller, a source record or the
    ''' dictionary it came from.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _children As CustomerChildList
    ''' <summary>
    ''' 0 is also the TenantID fallback in every loader and in Empty, so a record with no tenant
    ''' value always reads 0 rather than a MinValue marker.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tenantID As Integer = 0
    ''' <summary>
    ''' Unlike the other Long IDs, the "no value" here is 0 in every loader and in Empty, which is
    ''' also what New() leaves. A 0 therefore cannot tell a fresh instance apart from a loaded
    ''' record that has no scheme.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newLoyaltySchemeID As Long
    ''' <summary>
    ''' Nullable(Of Integer), so "no value" means HasValue is False rather than a MinValue marker,
    ''' on every construction path shown here.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nationalityId As Nullable(Of Integer)
    ''' <summary>
    ''' Kept independently of _nationalityId. Nothing in this class looks one up from the other, so
    ''' the two can disagree if they are set separately.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nationality As String
    ''' <summary>
    ''' No setter stamps this field. It changes only when it is assigned, like every other field, so
    ''' saving a record does not update it unless some caller sets it.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastUpdatedDate As DateTime
    ''' <summary>
    ''' One of three strings (with _alternateLastName and _ageRange) whose fallback is Nothing in
    ''' every loader, the dictionary loader included, and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _alternateFirstName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _alternateLastName As String
    ''' <summary>
    ''' The S suffix types the literal as Short to match the field. The same 7 is the fallback in
    ''' every loader and in Empty, so all of them have to change together.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _birthdayFlag As Short = 7S
    ''' <summary>
    ''' A free string. It is not derived from _birthday anywhere in this class, so the two can
    ''' disagree.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ageRange As String
    ''' <summary>
    ''' Nullable like _nationalityId. "No value" is HasValue False in every loader and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _howHeardAboutID As Nullable(Of Integer)
    ''' <summary>
    ''' Holds the single instance handed out by Empty. It is built on first use and then shared by
    ''' every caller in the application domain.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CustomerInformationExtended
    ''' <summary>
    ''' Cache behind Items. Nothing means "not built yet or out of date", and every setter sets it
    ''' back to Nothing after a change. It has no DebuggerBrowsable attribute, so it stays visible
    ''' in the debugger.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region " Constructors "
    ''' <summary>
    ''' Fields keep their .NET defaults here (0, Nothing, DateTime.MinValue, 0D), apart from the
    ''' three with initialisers. This differs from Empty, which uses MinValue markers. For example,
    ''' New().CustomerInformationID is 0, while Empty.CustomerInformationID is Long.MinValue.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the backing fields directly, so no change notification is raised, and _items is
    ''' still Nothing afterwards. The children list is stored by reference, so the caller's list and
    ''' this record share one object. Arguments are matched by position, so callers must follow this
    ''' exact parameter order.
    ''' </summary>
    Public Sub New(ByVal customerInformationID As Long, ByVal entityID As Long, ByVal customerName As String, ByVal customerAddress1 As String, ByVal customerAddress2 As String, ByVal customerAddress3 As String, ByVal customerCity As String, ByVal customerState As String, ByVal customerZip As String, ByVal customerCountry As String, ByVal customerPhone As String, ByVal customerCell As String, ByVal customerFax As String, ByVal customerEmail As String, ByVal customerFirstName As String, ByVal customerMiddleName As String, ByVal customerLastName As String, ByVal accountStatus As String, ByVal taxIDNo As String, ByVal employeeID As String, ByVal userID As Long, ByVal customerSalutation As String, ByVal customerSince As DateTime, ByVal customerOptOut As Integer, ByVal gender As String, ByVal customerType As Integer, ByVal rewardsType As String, ByVal birthday As DateTime, ByVal customerPassword As String, ByVal cardNumber As String, ByVal customerProfileID As Long, ByVal loyaltyLevelID As Integer, ByVal type As String, ByVal status As Integer, ByVal religion As String, ByVal maritalStatus As String, ByVal kids As String, ByVal dwelling As String, ByVal vehicle As String, ByVal boat As String, ByVal hobbies As String, ByVal educationLevel As String, ByVal usualProduct As String, ByVal favouriteProduct As String, ByVal preferences As String, ByVal dislikes As String, ByVal services As String, ByVal deitary As String, ByVal allergies As String, ByVal occupation As String, ByVal specialNotes As String, ByVal numberOfVisits As Integer, ByVal averagePurchase As Decimal, ByVal totalPurcahse As Decimal, ByVal accountingLiability As Integer, ByVal firstVisit As DateTime, ByVal lastVisit As DateTime, ByVal customerMailAddress1 As String, ByVal customerMailAddress2 As String, ByVal customerMailAddress3 As String, ByVal customerMailCity As String, ByVal customerMailState As String, ByVal customerMailZip As String, ByVal customerMailCountry As String, ByVal cultureID As Long, ByVal customerLogin As String, ByVal customerWorkPhone As String, ByVal organizationName As String, ByVal notes As String, ByVal taxExemptID As String, ByVal customerStatus As Integer, ByVal children As CustomerChildList, ByVal tenantID As Integer, ByVal newLoyaltySchemeID As Long, ByVal nationalityId As Nullable(Of Integer), ByVal nationality As String, ByVal lastUpdatedDate As DateTime, ByVal alternateFirstName As String, ByVal alternateLastName As String, ByVal birthdayFlag As Short, ByVal ageRange As String, ByVal howHeardAboutID As Nullable(Of Integer))
        ' Assignments follow the parameter order and make no checks, so a Nothing string, a
        ' MinValue marker or a negative count is stored exactly as passed. For example,
        ' numberOfVisits = -3 leaves NumberOfVisits at -3.
        _customerInformationID = customerInformationID
        _entityID = entityID
        _customerName = customerName
        _customerAddress1 = customerAddress1
        _customerAddress2 = customerAddress2
        _customerAddress3 = customerAddress3
        _customerCity = customerCity
        _customerState = customerState
        _customerZip = customerZip
        _customerCountry = customerCountry
        _customerPhone = customerPhone
        _customerCell = customerCell
        _customerFax = customerFax
        _customerEmail = customerEmail
        _customerFirstName = customerFirstName
        _customerMiddleName = customerMiddleName
        _customerLastName = customerLastName
        _accountStatus = accountStatus
        _taxIDNo = taxIDNo
        _employeeID = employeeID
        _userID = userID
        _customerSalutation = customerSalutation
        _customerSince = customerSince
        _customerOptOut = customerOptOut
        _gender = gender
        _customerType = customerType
        _rewardsType = rewardsType
        _birthday = birthday
        _customerPassword = customerPassword
        _cardNumber = cardNumber
        _customerProfileID = customerProfileID
        _loyaltyLevelID = loyaltyLevelID
        _type = type
        _status = status
        _religion = religion
        _maritalStatus = maritalStatus
        _kids = kids
        _dwelling = dwelling
        _vehicle = vehicle
        _boat = boat
        _hobbies = hobbies
        _educationLevel = educationLevel
        _usualProduct = usualProduct
        _favouriteProduct = favouriteProduct
        _preferences = preferences
        _dislikes = dislikes
        _services = services
        _deitary = deitary
        _allergies = allergies
        _occupation = occupation
        _specialNotes = specialNotes
        _numberOfVisits = numberOfVisits
        _averagePurchase = averagePurchase
        _totalPurcahse = totalPurcahse
        _accountingLiability = accountingLiability
        _firstVisit = firstVisit
        _lastVisit = lastVisit
        _customerMailAddress1 = customerMailAddress1
        _customerMailAddress2 = customerMailAddress2
        _customerMailAddress3 = customerMailAddress3
        _customerMailCity = customerMailCity
        _customerMailState = customerMailState
        _customerMailZip = customerMailZip
        _customerMailCountry = customerMailCountry
        _cultureID = cultureID
        _customerLogin = customerLogin
        _customerWorkPhone = customerWorkPhone
        _organizationName = organizationName
        _notes = notes
        _taxExemptID = taxExemptID
        ' This replaces the initialiser's 1 with whatever the caller passes. There is no fallback
        ' to 1 on this path, so passing 0 leaves CustomerStatus at 0.
        _customerStatus = customerStatus
        ' Passing Nothing leaves Children Nothing, the same state New() gives.
        _children = children
        ' Overwrites the initialiser's 0. A caller that passes 0 gets the same value a fresh
        ' instance has.
        _tenantID = tenantID
        _newLoyaltySchemeID = newLoyaltySchemeID
        ' A Nullable passed without a value stays without one. This path never turns it into 0 or
        ' a MinValue marker.
        _nationalityId = nationalityId
        _nationality = nationality
        _lastUpdatedDate = lastUpdatedDate
        _alternateFirstName = alternateFirstName
        _alternateLastName = alternateLastName
        ' Overwrites the initialiser's 7 with the argument, so passing 0S leaves BirthdayFlag at
        ' 0.
        _birthdayFlag = birthdayFlag
        _ageRange = ageRange
        _howHeardAboutID = howHeardAboutID
    End Sub

    ''' <summary>
    ''' Loads every field except none from the row. The third argument of each call is the fallback
    ''' handed to TryGetValueFromRow. Numbers use Long.MinValue, Integer.MinValue or
    ''' Decimal.MinValue, dates use MxConstants.DATETIME_NULL, and strings use Nothing. Fields are
    ''' set directly, so no change notifications are raised while loading.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        ' The string passed as the column name must match the data source exactly, including
        ' spelling such as "TotalPurcahse" and "Deitary" further down.
        _customerInformationID = TryGetValueFromRow(row, "CustomerInformationID", Long.MinValue)
        ' Falls back to Long.MinValue like every Long ID on this path except NewLoyaltySchemeID.
        ' To find a row with no entity, compare against Long.MinValue, not 0.
        _entityID = TryGetValueFromRow(row, "EntityID", Long.MinValue)
        ' DirectCast gives the Nothing fallback the static type String. A bare Nothing would be
        ' typed Object, and the call would be resolved for Object instead of String.
        _customerName = TryGetValueFromRow(row, "CustomerName", DirectCast(Nothing, String))
        _customerAddress1 = TryGetValueFromRow(row, "CustomerAddress1", DirectCast(Nothing, String))
        _customerAddress2 = TryGetValueFromRow(row, "CustomerAddress2", DirectCast(Nothing, String))
        _customerAddress3 = TryGetValueFromRow(row, "CustomerAddress3", DirectCast(Nothing, String))
        _customerCity = TryGetValueFromRow(row, "CustomerCity", DirectCast(Nothing, String))
        _customerState = TryGetValueFromRow(row, "CustomerState", DirectCast(Nothing, String))
        _customerZip = TryGetValueFromRow(row, "CustomerZip", DirectCast(Nothing, String))
        _customerCountry = TryGetValueFromRow(row, "CustomerCountry", DirectCast(Nothing, String))
        _customerPhone = TryGetValueFromRow(row, "CustomerPhone", DirectCast(Nothing, String))
        _customerCell = TryGetValueFromRow(row, "CustomerCell", DirectCast(Nothing, String))
        _customerFax = TryGetValueFromRow(row, "CustomerFax", DirectCast(Nothing, String))
        _customerEmail = TryGetValueFromRow(row, "CustomerEmail", DirectCast(Nothing, String))
        _customerFirstName = TryGetValueFromRow(row, "CustomerFirstName", DirectCast(Nothing, String))
        _customerMiddleName = TryGetValueFromRow(row, "CustomerMiddleName", DirectCast(Nothing, String))
        _customerLastName = TryGetValueFromRow(row, "CustomerLastName", DirectCast(Nothing, String))
        _accountStatus = TryGetValueFromRow(row, "AccountStatus", DirectCast(Nothing, String))
        _taxIDNo = TryGetValueFromRow(row, "TaxIDNo", DirectCast(Nothing, String))
        _employeeID = TryGetValueFromRow(row, "EmployeeID", DirectCast(Nothing, String))
        ' Long.MinValue fallback, the same marker Empty assigns to UserID.
        _userID = TryGetValueFromRow(row, "UserID", Long.MinValue)
        _customerSalutation = TryGetValueFromRow(row, "CustomerSalutation", DirectCast(Nothing, String))
        ' MxConstants.DATETIME_NULL is the fallback for every DateTime on this path:
        ' CustomerSince, Birthday, FirstVisit, LastVisit and LastUpdatedDate.
        _customerSince = TryGetValueFromRow(row, "CustomerSince", MxConstants.DATETIME_NULL)
        ' Integer.MinValue is the fallback for CustomerOptOut, CustomerType, LoyaltyLevelID,
        ' Status, NumberOfVisits and AccountingLiability. CustomerStatus (1) and TenantID (0) are
        ' the Integer exceptions.
        _customerOptOut = TryGetValueFromRow(row, "CustomerOptOut", Integer.MinValue)
        _gender = TryGetValueFromRow(row, "Gender", DirectCast(Nothing, String))
        _customerType = TryGetValueFromRow(row, "CustomerType", Integer.MinValue)
        _rewardsType = TryGetValueFromRow(row, "RewardsType", DirectCast(Nothing, String))
        _birthday = TryGetValueFromRow(row, "Birthday", MxConstants.DATETIME_NULL)
        _customerPassword = TryGetValueFromRow(row, "CustomerPassword", DirectCast(Nothing, String))
        _cardNumber = TryGetValueFromRow(row, "CardNumber", DirectCast(Nothing, String))
        _customerProfileID = TryGetValueFromRow(row, "CustomerProfileID", Long.MinValue)
        _loyaltyLevelID = TryGetValueFromRow(row, "LoyaltyLevelID", Integer.MinValue)
        ' The "Type" column fills the string field behind this class's Type property. It has
        ' nothing to do with System.Type.
        _type = TryGetValueFromRow(row, "Type", DirectCast(Nothing, String))
        _status = TryGetValueFromRow(row, "Status", Integer.MinValue)
        _religion = TryGetValueFromRow(row, "Religion", DirectCast(Nothing, String))
        _maritalStatus = TryGetValueFromRow(row, "MaritalStatus", DirectCast(Nothing, String))
        _kids = TryGetValueFromRow(row, "Kids", DirectCast(Nothing, String))
        _dwelling = TryGetValueFromRow(row, "Dwelling", DirectCast(Nothing, String))
        _vehicle = TryGetValueFromRow(row, "Vehicle", DirectCast(Nothing, String))
        _boat = TryGetValueFromRow(row, "Boat", DirectCast(Nothing, String))
        _hobbies = TryGetValueFromRow(row, "Hobbies", DirectCast(Nothing, String))
        _educationLevel = TryGetValueFromRow(row, "EducationLevel", DirectCast(Nothing, String))
        _usualProduct = TryGetValueFromRow(row, "UsualProduct", DirectCast(Nothing, String))
        _favouriteProduct = TryGetValueFromRow(row, "FavouriteProduct", DirectCast(Nothing, String))
        _preferences = TryGetValueFromRow(row, "Preferences", DirectCast(Nothing, String))
        _dislikes = TryGetValueFromRow(row, "Dislikes", DirectCast(Nothing, String))
        _services = TryGetValueFromRow(row, "Services", DirectCast(Nothing, String))
        _deitary = TryGetValueFromRow(row, "Deitary", DirectCast(Nothing, String))
        _allergies = TryGetValueFromRow(row, "Allergies", DirectCast(Nothing, String))
        _occupation = TryGetValueFromRow(row, "Occupation", DirectCast(Nothing, String))
        _specialNotes = TryGetValueFromRow(row, "SpecialNotes", DirectCast(Nothing, String))
        _numberOfVisits = TryGetValueFromRow(row, "NumberOfVisits", Integer.MinValue)
        ' AveragePurchase and TotalPurcahse both fall back to Decimal.MinValue. Code that adds
        ' purchase amounts across records has to skip that marker, or one missing value drags the
        ' sum down by Decimal.MinValue.
        _averagePurchase = TryGetValueFromRow(row, "AveragePurchase", Decimal.MinValue)
        _totalPurcahse = TryGetValueFromRow(row, "TotalPurcahse", Decimal.MinValue)
        _accountingLiability = TryGetValueFromRow(row, "AccountingLiability", Integer.MinValue)
        _firstVisit = TryGetValueFromRow(row, "FirstVisit", MxConstants.DATETIME_NULL)
        _lastVisit = TryGetValueFromRow(row, "LastVisit", MxConstants.DATETIME_NULL)
        _customerMailAddress1 = TryGetValueFromRow(row, "CustomerMailAddress1", DirectCast(Nothing, String))
        _customerMailAddress2 = TryGetValueFromRow(row, "CustomerMailAddress2", DirectCast(Nothing, String))
        _customerMailAddress3 = TryGetValueFromRow(row, "CustomerMailAddress3", DirectCast(Nothing, String))
        _customerMailCity = TryGetValueFromRow(row, "CustomerMailCity", DirectCast(Nothing, String))
        _customerMailState = TryGetValueFromRow(row, "CustomerMailState", DirectCast(Nothing, String))
        _customerMailZip = TryGetValueFromRow(row, "CustomerMailZip", DirectCast(Nothing, String))
        _customerMailCountry = TryGetValueFromRow(row, "CustomerMailCountry", DirectCast(Nothing, String))
        ' Long.MinValue fallback, matching what Empty assigns to CultureID.
        _cultureID = TryGetValueFromRow(row, "CultureID", Long.MinValue)
        _customerLogin = TryGetValueFromRow(row, "CustomerLogin", DirectCast(Nothing, String))
        _customerWorkPhone = TryGetValueFromRow(row, "CustomerWorkPhone", DirectCast(Nothing, String))
        _organizationName = TryGetValueFromRow(row, "OrganizationName", DirectCast(Nothing, String))
        _notes = TryGetValueFromRow(row, "Notes", DirectCast(Nothing, String))
        _taxExemptID = TryGetValueFromRow(row, "TaxExemptID", DirectCast(Nothing, String))
        ' The fallback 1 matches the field initialiser, so a row without CustomerStatus behaves
        ' like a new instance.
        _customerStatus = TryGetValueFromRow(row, "CustomerStatus", 1)
        ' Children is read from the row as a CustomerChildList object. The reader constructor has
        ' no counterpart to this line.
        _children = TryGetValueFromRow(row, "Children", CType(Nothing, CustomerChildList))
        ' The fallback 0 is also the field's initialiser, so after loading, a missing TenantID
        ' column and a stored tenant 0 look the same.
        _tenantID = TryGetValueFromRow(row, "TenantID", 0)
        ' The L suffix makes the fallback a Long to match the field. Unlike the other Long IDs,
        ' which fall back to Long.MinValue, a missing NewLoyaltySchemeID reads as 0.
        _newLoyaltySchemeID = TryGetValueFromRow(row, "NewLoyaltySchemeID", 0L)
        ' The Nullable fallback leaves NationalityId without a value instead of storing a numeric
        ' marker. Code that reads it should test HasValue rather than compare with MinValue.
        _nationalityId = TryGetValueFromRow(row, "NationalityId", DirectCast(Nothing, Nullable(Of Integer)))
        ' Nothing fallback here, while the dictionary loader uses String.Empty for Nationality.
        _nationality = TryGetValueFromRow(row, "Nationality", DirectCast(Nothing, String))
        ' DATETIME_NULL fallback, so a row without LastUpdatedDate does not hold DateTime.MinValue
        ' unless the two are equal.
        _lastUpdatedDate = TryGetValueFromRow(row, "LastUpdatedDate", MxConstants.DATETIME_NULL)
        _alternateFirstName = TryGetValueFromRow(row, "AlternateFirstName", DirectCast(Nothing, String))
        _alternateLastName = TryGetValueFromRow(row, "AlternateLastName", DirectCast(Nothing, String))
        ' The S suffix keeps the fallback a Short so it matches _birthdayFlag.
        _birthdayFlag = TryGetValueFromRow(row, "BirthdayFlag", 7S)
        _ageRange = TryGetValueFromRow(row, "AgeRange", DirectCast(Nothing, String))
        ' The Nullable fallback leaves HowHeardAboutID without a value, just as for NationalityId
        ' above.
        _howHeardAboutID = TryGetValueFromRow(row, "HowHeardAboutID", DirectCast(Nothing, Nullable(Of Integer)))
    End Sub

    ''' <summary>
    ''' This overload always closes the reader once the record is read. A caller that still needs
    ''' the reader, for more records or further result sets, has to use the two-argument overload
    ''' with False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' In VB a call to another constructor has to be the first statement. Delegating keeps a
        ' single copy of the field-reading code for both reader overloads.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the record the reader is currently on and never calls Read, so the caller must
    ''' already have advanced the reader to a record. Children is never read here, so it stays
    ''' Nothing after loading from a reader. ReaderPropertyInformation leaves Children out to match.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead as Boolean)
        ' Each value is requested by column name, with the same names and fallbacks as the row
        ' loader. The differences between the two paths are the missing Children read and the
        ' optional Close at the end.
        _customerInformationID = TryGetValueFromReader(reader, "CustomerInformationID", Long.MinValue)
        _entityID = TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _customerName = TryGetValueFromReader(reader, "CustomerName", DirectCast(Nothing, String))
        _customerAddress1 = TryGetValueFromReader(reader, "CustomerAddress1", DirectCast(Nothing, String))
        _customerAddress2 = TryGetValueFromReader(reader, "CustomerAddress2", DirectCast(Nothing, String))
        _customerAddress3 = TryGetValueFromReader(reader, "CustomerAddress3", DirectCast(Nothing, String))
        _customerCity = TryGetValueFromReader(reader, "CustomerCity", DirectCast(Nothing, String))
        _customerState = TryGetValueFromReader(reader, "CustomerState", DirectCast(Nothing, String))
        _customerZip = TryGetValueFromReader(reader, "CustomerZip", DirectCast(Nothing, String))
        _customerCountry = TryGetValueFromReader(reader, "CustomerCountry", DirectCast(Nothing, String))
        _customerPhone = TryGetValueFromReader(reader, "CustomerPhone", DirectCast(Nothing, String))
        _customerCell = TryGetValueFromReader(reader, "CustomerCell", DirectCast(Nothing, String))
        _customerFax = TryGetValueFromReader(reader, "CustomerFax", DirectCast(Nothing, String))
        _customerEmail = TryGetValueFromReader(reader, "CustomerEmail", DirectCast(Nothing, String))
        _customerFirstName = TryGetValueFromReader(reader, "CustomerFirstName", DirectCast(Nothing, String))
        _customerMiddleName = TryGetValueFromReader(reader, "CustomerMiddleName", DirectCast(Nothing, String))
        _customerLastName = TryGetValueFromReader(reader, "CustomerLastName", DirectCast(Nothing, String))
        _accountStatus = TryGetValueFromReader(reader, "AccountStatus", DirectCast(Nothing, String))
        _taxIDNo = TryGetValueFromReader(reader, "TaxIDNo", DirectCast(Nothing, String))
        _employeeID = TryGetValueFromReader(reader, "EmployeeID", DirectCast(Nothing, String))
        ' Long.MinValue fallback, as in the row loader.
        _userID = TryGetValueFromReader(reader, "UserID", Long.MinValue)
        _customerSalutation = TryGetValueFromReader(reader, "CustomerSalutation", DirectCast(Nothing, String))
        ' DATETIME_NULL fallback, shared with every DateTime read on this path.
        _customerSince = TryGetValueFromReader(reader, "CustomerSince", MxConstants.DATETIME_NULL)
        _customerOptOut = TryGetValueFromReader(reader, "CustomerOptOut", Integer.MinValue)
        _gender = TryGetValueFromReader(reader, "Gender", DirectCast(Nothing, String))
        _customerType = TryGetValueFromReader(reader, "CustomerType", Integer.MinValue)
        _rewardsType = TryGetValueFromReader(reader, "RewardsType", DirectCast(Nothing, String))
        _birthday = TryGetValueFromReader(reader, "Birthday", MxConstants.DATETIME_NULL)
        _customerPassword = TryGetValueFromReader(reader, "CustomerPassword", DirectCast(Nothing, String))
        _cardNumber = TryGetValueFromReader(reader, "CardNumber", DirectCast(Nothing, String))
        _customerProfileID = TryGetValueFromReader(reader, "CustomerProfileID", Long.MinValue)
        _loyaltyLevelID = TryGetValueFromReader(reader, "LoyaltyLevelID", Integer.MinValue)
        _type = TryGetValueFromReader(reader, "Type", DirectCast(Nothing, String))
        _status = TryGetValueFromReader(reader, "Status", Integer.MinValue)
        _religion = TryGetValueFromReader(reader, "Religion", DirectCast(Nothing, String))
        _maritalStatus = TryGetValueFromReader(reader, "MaritalStatus", DirectCast(Nothing, String))
        _kids = TryGetValueFromReader(reader, "Kids", DirectCast(Nothing, String))
        _dwelling = TryGetValueFromReader(reader, "Dwelling", DirectCast(Nothing, String))
        _vehicle = TryGetValueFromReader(reader, "Vehicle", DirectCast(Nothing, String))
        _boat = TryGetValueFromReader(reader, "Boat", DirectCast(Nothing, String))
        _hobbies = TryGetValueFromReader(reader, "Hobbies", DirectCast(Nothing, String))
        _educationLevel = TryGetValueFromReader(reader, "EducationLevel", DirectCast(Nothing, String))
        _usualProduct = TryGetValueFromReader(reader, "UsualProduct", DirectCast(Nothing, String))
        _favouriteProduct = TryGetValueFromReader(reader, "FavouriteProduct", DirectCast(Nothing, String))
        _preferences = TryGetValueFromReader(reader, "Preferences", DirectCast(Nothing, String))
        _dislikes = TryGetValueFromReader(reader, "Dislikes", DirectCast(Nothing, String))
        _services = TryGetValueFromReader(reader, "Services", DirectCast(Nothing, String))
        ' The column name keeps the Deitary spelling, so the query must return a column with
        ' exactly that name.
        _deitary = TryGetValueFromReader(reader, "Deitary", DirectCast(Nothing, String))
        _allergies = TryGetValueFromReader(reader, "Allergies", DirectCast(Nothing, String))
        _occupation = TryGetValueFromReader(reader, "Occupation", DirectCast(Nothing, String))
        _specialNotes = TryGetValueFromReader(reader, "SpecialNotes", DirectCast(Nothing, String))
        _numberOfVisits = TryGetValueFromReader(reader, "NumberOfVisits", Integer.MinValue)
        _averagePurchase = TryGetValueFromReader(reader, "AveragePurchase", Decimal.MinValue)
        ' The column name keeps the TotalPurcahse spelling, matching the row loader and the Items
        ' key.
        _totalPurcahse = TryGetValueFromReader(reader, "TotalPurcahse", Decimal.MinValue)
        _accountingLiability = TryGetValueFromReader(reader, "AccountingLiability", Integer.MinValue)
        _firstVisit = TryGetValueFromReader(reader, "FirstVisit", MxConstants.DATETIME_NULL)
        _lastVisit = TryGetValueFromReader(reader, "LastVisit", MxConstants.DATETIME_NULL)
        _customerMailAddress1 = TryGetValueFromReader(reader, "CustomerMailAddress1", DirectCast(Nothing, String))
        _customerMailAddress2 = TryGetValueFromReader(reader, "CustomerMailAddress2", DirectCast(Nothing, String))
        _customerMailAddress3 = TryGetValueFromReader(reader, "CustomerMailAddress3", DirectCast(Nothing, String))
        _customerMailCity = TryGetValueFromReader(reader, "CustomerMailCity", DirectCast(Nothing, String))
        _customerMailState = TryGetValueFromReader(reader, "CustomerMailState", DirectCast(Nothing, String))
        _customerMailZip = TryGetValueFromReader(reader, "CustomerMailZip", DirectCast(Nothing, String))
        _customerMailCountry = TryGetValueFromReader(reader, "CustomerMailCountry", DirectCast(Nothing, String))
        _cultureID = TryGetValueFromReader(reader, "CultureID", Long.MinValue)
        _customerLogin = TryGetValueFromReader(reader, "CustomerLogin", DirectCast(Nothing, String))
        _customerWorkPhone = TryGetValueFromReader(reader, "CustomerWorkPhone", DirectCast(Nothing, String))
        _organizationName = TryGetValueFromReader(reader, "OrganizationName", DirectCast(Nothing, String))
        _notes = TryGetValueFromReader(reader, "Notes", DirectCast(Nothing, String))
        _taxExemptID = TryGetValueFromReader(reader, "TaxExemptID", DirectCast(Nothing, String))
        ' The fallback 1 matches the field initialiser and the row and dictionary loaders.
        _customerStatus = TryGetValueFromReader(reader, "CustomerStatus", 1)
        ' There is no Children read between CustomerStatus and TenantID. The field keeps its
        ' default of Nothing.
        _tenantID = TryGetValueFromReader(reader, "TenantID", 0)
        ' 0L, not Long.MinValue, as in the other two loaders.
        _newLoyaltySchemeID = TryGetValueFromReader(reader, "NewLoyaltySchemeID", 0L)
        ' The Nullable fallback leaves NationalityId without a value when the helper returns the
        ' fallback.
        _nationalityId = TryGetValueFromReader(reader, "NationalityId", DirectCast(Nothing, Nullable(Of Integer)))
        _nationality = TryGetValueFromReader(reader, "Nationality", DirectCast(Nothing, String))
        _lastUpdatedDate = TryGetValueFromReader(reader, "LastUpdatedDate", MxConstants.DATETIME_NULL)
        _alternateFirstName = TryGetValueFromReader(reader, "AlternateFirstName", DirectCast(Nothing, String))
        _alternateLastName = TryGetValueFromReader(reader, "AlternateLastName", DirectCast(Nothing, String))
        ' 7S keeps the fallback a Short, matching _birthdayFlag and the other loaders.
        _birthdayFlag = TryGetValueFromReader(reader, "BirthdayFlag", 7S)
        _ageRange = TryGetValueFromReader(reader, "AgeRange", DirectCast(Nothing, String))
        ' Same Nullable fallback as NationalityId.
        _howHeardAboutID = TryGetValueFromReader(reader, "HowHeardAboutID", DirectCast(Nothing, Nullable(Of Integer)))

        ' The close comes after every field has been read, because reading a value from a closed
        ' reader is not possible.
        If closeAfterRead Then
            ' If any read above throws, control leaves the constructor before this line, and this
            ' constructor does not close the reader even when closeAfterRead is True. The caller's
            ' own cleanup decides what happens to it then.
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the row and reader loaders, most string fallbacks here are String.Empty rather than
    ''' Nothing. AlternateFirstName, AlternateLastName and AgeRange are the exceptions and still
    ''' fall back to Nothing. So an absent "CustomerName" key gives "", while an absent "AgeRange"
    ''' key gives Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys are the property names, the same strings Items uses. A dictionary with
        ' Items-style keys therefore supplies every field, Children included.
        _customerInformationID = TryGetValueFromDictionary(dictionary, "CustomerInformationID", Long.MinValue)
        _entityID = TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        ' String.Empty fallback, so a dictionary without "CustomerName" gives "" here, where the
        ' row loader would give Nothing.
        _customerName = TryGetValueFromDictionary(dictionary, "CustomerName", String.Empty)
        _customerAddress1 = TryGetValueFromDictionary(dictionary, "CustomerAddress1", String.Empty)
        _customerAddress2 = TryGetValueFromDictionary(dictionary, "CustomerAddress2", String.Empty)
        _customerAddress3 = TryGetValueFromDictionary(dictionary, "CustomerAddress3", String.Empty)
        _customerCity = TryGetValueFromDictionary(dictionary, "CustomerCity", String.Empty)
        _customerState = TryGetValueFromDictionary(dictionary, "CustomerState", String.Empty)
        _customerZip = TryGetValueFromDictionary(dictionary, "CustomerZip", String.Empty)
        _customerCountry = TryGetValueFromDictionary(dictionary, "CustomerCountry", String.Empty)
        _customerPhone = TryGetValueFromDictionary(dictionary, "CustomerPhone", String.Empty)
        _customerCell = TryGetValueFromDictionary(dictionary, "CustomerCell", String.Empty)
        _customerFax = TryGetValueFromDictionary(dictionary, "CustomerFax", String.Empty)
        _customerEmail = TryGetValueFromDictionary(dictionary, "CustomerEmail", String.Empty)
        _customerFirstName = TryGetValueFromDictionary(dictionary, "CustomerFirstName", String.Empty)
        _customerMiddleName = TryGetValueFromDictionary(dictionary, "CustomerMiddleName", String.Empty)
        _customerLastName = TryGetValueFromDictionary(dictionary, "CustomerLastName", String.Empty)
        _accountStatus = TryGetValueFromDictionary(dictionary, "AccountStatus", String.Empty)
        _taxIDNo = TryGetValueFromDictionary(dictionary, "TaxIDNo", String.Empty)
        _employeeID = TryGetValueFromDictionary(dictionary, "EmployeeID", String.Empty)
        ' Numbers keep the MinValue markers here, as in the row and reader loaders. Only the
        ' string fallbacks differ on this path.
        _userID = TryGetValueFromDictionary(dictionary, "UserID", Long.MinValue)
        _customerSalutation = TryGetValueFromDictionary(dictionary, "CustomerSalutation", String.Empty)
        ' DATETIME_NULL fallback, the same as the other loaders.
        _customerSince = TryGetValueFromDictionary(dictionary, "CustomerSince", MxConstants.DATETIME_NULL)
        _customerOptOut = TryGetValueFromDictionary(dictionary, "CustomerOptOut", Integer.MinValue)
        _gender = TryGetValueFromDictionary(dictionary, "Gender", String.Empty)
        _customerType = TryGetValueFromDictionary(dictionary, "CustomerType", Integer.MinValue)
        _rewardsType = TryGetValueFromDictionary(dictionary, "RewardsType", String.Empty)
        _birthday = TryGetValueFromDictionary(dictionary, "Birthday", MxConstants.DATETIME_NULL)
        _customerPassword = TryGetValueFromDictionary(dictionary, "CustomerPassword", String.Empty)
        _cardNumber = TryGetValueFromDictionary(dictionary, "CardNumber", String.Empty)
        _customerProfileID = TryGetValueFromDictionary(dictionary, "CustomerProfileID", Long.MinValue)
        _loyaltyLevelID = TryGetValueFromDictionary(dictionary, "LoyaltyLevelID", Integer.MinValue)
        _type = TryGetValueFromDictionary(dictionary, "Type", String.Empty)
        _status = TryGetValueFromDictionary(dictionary, "Status", Integer.MinValue)
        _religion = TryGetValueFromDictionary(dictionary, "Religion", String.Empty)
        _maritalStatus = TryGetValueFromDictionary(dictionary, "MaritalStatus", String.Empty)
        _kids = TryGetValueFromDictionary(dictionary, "Kids", String.Empty)
        _dwelling = TryGetValueFromDictionary(dictionary, "Dwelling", String.Empty)
        _vehicle = TryGetValueFromDictionary(dictionary, "Vehicle", String.Empty)
        _boat = TryGetValueFromDictionary(dictionary, "Boat", String.Empty)
        _hobbies = TryGetValueFromDictionary(dictionary, "Hobbies", String.Empty)
        _educationLevel = TryGetValueFromDictionary(dictionary, "EducationLevel", String.Empty)
        _usualProduct = TryGetValueFromDictionary(dictionary, "UsualProduct", String.Empty)
        _favouriteProduct = TryGetValueFromDictionary(dictionary, "FavouriteProduct", String.Empty)
        _preferences = TryGetValueFromDictionary(dictionary, "Preferences", String.Empty)
        _dislikes = TryGetValueFromDictionary(dictionary, "Dislikes", String.Empty)
        _services = TryGetValueFromDictionary(dictionary, "Services", String.Empty)
        _deitary = TryGetValueFromDictionary(dictionary, "Deitary", String.Empty)
        _allergies = TryGetValueFromDictionary(dictionary, "Allergies", String.Empty)
        _occupation = TryGetValueFromDictionary(dictionary, "Occupation", String.Empty)
        _specialNotes = TryGetValueFromDictionary(dictionary, "SpecialNotes", String.Empty)
        _numberOfVisits = TryGetValueFromDictionary(dictionary, "NumberOfVisits", Integer.MinValue)
        _averagePurchase = TryGetValueFromDictionary(dictionary, "AveragePurchase", Decimal.MinValue)
        _totalPurcahse = TryGetValueFromDictionary(dictionary, "TotalPurcahse", Decimal.MinValue)
        _accountingLiability = TryGetValueFromDictionary(dictionary, "AccountingLiability", Integer.MinValue)
        _firstVisit = TryGetValueFromDictionary(dictionary, "FirstVisit", MxConstants.DATETIME_NULL)
        _lastVisit = TryGetValueFromDictionary(dictionary, "LastVisit", MxConstants.DATETIME_NULL)
        _customerMailAddress1 = TryGetValueFromDictionary(dictionary, "CustomerMailAddress1", String.Empty)
        _customerMailAddress2 = TryGetValueFromDictionary(dictionary, "CustomerMailAddress2", String.Empty)
        _customerMailAddress3 = TryGetValueFromDictionary(dictionary, "CustomerMailAddress3", String.Empty)
        _customerMailCity = TryGetValueFromDictionary(dictionary, "CustomerMailCity", String.Empty)
        _customerMailState = TryGetValueFromDictionary(dictionary, "CustomerMailState", String.Empty)
        _customerMailZip = TryGetValueFromDictionary(dictionary, "CustomerMailZip", String.Empty)
        _customerMailCountry = TryGetValueFromDictionary(dictionary, "CustomerMailCountry", String.Empty)
        _cultureID = TryGetValueFromDictionary(dictionary, "CultureID", Long.MinValue)
        _customerLogin = TryGetValueFromDictionary(dictionary, "CustomerLogin", String.Empty)
        _customerWorkPhone = TryGetValueFromDictionary(dictionary, "CustomerWorkPhone", String.Empty)
        _organizationName = TryGetValueFromDictionary(dictionary, "OrganizationName", String.Empty)
        _notes = TryGetValueFromDictionary(dictionary, "Notes", String.Empty)
        _taxExemptID = TryGetValueFromDictionary(dictionary, "TaxExemptID", String.Empty)
        ' The fallback 1 again matches the initialiser, so a dictionary without "CustomerStatus"
        ' behaves like New().
        _customerStatus = TryGetValueFromDictionary(dictionary, "CustomerStatus", 1)
        ' Unlike the reader constructor, the dictionary can supply Children, and the stored object
        ' is whatever the dictionary holds.
        _children = TryGetValueFromDictionary(dictionary, "Children", DirectCast(Nothing, CustomerChildList))
        ' The fallback 0 equals the initialiser, as in the other loaders.
        _tenantID = TryGetValueFromDictionary(dictionary, "TenantID", 0)
        ' As in the row loader, a missing NewLoyaltySchemeID falls back to 0 rather than
        ' Long.MinValue.
        _newLoyaltySchemeID = TryGetValueFromDictionary(dictionary, "NewLoyaltySchemeID", 0L)
        ' The Nullable fallback leaves NationalityId without a value when the key is absent.
        _nationalityId = TryGetValueFromDictionary(dictionary, "NationalityId", DirectCast(Nothing,Nullable(Of Integer)))
        ' String.Empty here, unlike the three names further down that keep Nothing.
        _nationality = TryGetValueFromDictionary(dictionary, "Nationality", String.Empty)
        _lastUpdatedDate = TryGetValueFromDictionary(dictionary, "LastUpdatedDate", MxConstants.DATETIME_NULL)
        ' These three names fall back to Nothing even here, which matches the Nothing that Empty
        ' assigns to them.
        _alternateFirstName = TryGetValueFromDictionary(dictionary, "AlternateFirstName", DirectCast(Nothing, String))
        _alternateLastName = TryGetValueFromDictionary(dictionary, "AlternateLastName", DirectCast(Nothing, String))
        ' 7S fallback, the same as the row and reader loaders.
        _birthdayFlag = TryGetValueFromDictionary(dictionary, "BirthdayFlag", 7S)
        _ageRange = TryGetValueFromDictionary(dictionary, "AgeRange", DirectCast(Nothing, String))
        ' Same Nullable fallback as NationalityId.
        _howHeardAboutID = TryGetValueFromDictionary(dictionary, "HowHeardAboutID", DirectCast(Nothing, Nullable(Of Integer)))
    End Sub

    ''' <summary>
    ''' Copies through the public properties instead of the fields. Every value that differs from
    ''' the fresh instance's defaults therefore raises a change notification and clears _items.
    ''' Because the properties are Overridable, an override in a derived class runs before that
    ''' class's own constructor body. A source of Nothing throws NullReferenceException on the first
    ''' member access.
    ''' </summary>
    Public Sub New(ByVal source As CustomerInformationExtended)
        ' Runs the base constructor before the first setter call below. The field initialisers (1,
        ' 0 and 7S) have also run by then, which is why the comparisons noted below are made
        ' against those values.
        MyBase.New()
        ' Long IDs start at 0 in the new instance, so copying Long.MinValue from a loaded or Empty
        ' source counts as a change and raises the event.
        CustomerInformationID = source.CustomerInformationID
        ' Same as CustomerInformationID: a source holding Long.MinValue differs from the fresh 0
        ' and raises EntityID.
        EntityID = source.EntityID
        ' The fresh instance holds Nothing. Copying "" from a dictionary-loaded or Empty source
        ' raises an event, copying Nothing from a row- or reader-loaded source is silent, and
        ' copying any text raises one. The same holds for every string copied below.
        CustomerName = source.CustomerName
        CustomerAddress1 = source.CustomerAddress1
        CustomerAddress2 = source.CustomerAddress2
        CustomerAddress3 = source.CustomerAddress3
        CustomerCity = source.CustomerCity
        CustomerState = source.CustomerState
        CustomerZip = source.CustomerZip
        CustomerCountry = source.CustomerCountry
        CustomerPhone = source.CustomerPhone
        CustomerCell = source.CustomerCell
        CustomerFax = source.CustomerFax
        CustomerEmail = source.CustomerEmail
        CustomerFirstName = source.CustomerFirstName
        CustomerMiddleName = source.CustomerMiddleName
        CustomerLastName = source.CustomerLastName
        AccountStatus = source.AccountStatus
        TaxIDNo = source.TaxIDNo
        EmployeeID = source.EmployeeID
        ' A Long.MinValue source value differs from the fresh 0 and raises UserID, while a source
        ' UserID of 0 is silent.
        UserID = source.UserID
        CustomerSalutation = source.CustomerSalutation
        ' The fresh value is DateTime.MinValue, so this raises CustomerSince only when the
        ' source's Ticks differ from DateTime.MinValue's.
        CustomerSince = source.CustomerSince
        CustomerOptOut = source.CustomerOptOut
        Gender = source.Gender
        CustomerType = source.CustomerType
        RewardsType = source.RewardsType
        Birthday = source.Birthday
        CustomerPassword = source.CustomerPassword
        CardNumber = source.CardNumber
        CustomerProfileID = source.CustomerProfileID
        LoyaltyLevelID = source.LoyaltyLevelID
        ' The bare name Type on the left is this class's Type property, so the string is copied
        ' through its setter like the others.
        Type = source.Type
        Status = source.Status
        Religion = source.Religion
        MaritalStatus = source.MaritalStatus
        Kids = source.Kids
        Dwelling = source.Dwelling
        Vehicle = source.Vehicle
        Boat = source.Boat
        Hobbies = source.Hobbies
        EducationLevel = source.EducationLevel
        UsualProduct = source.UsualProduct
        FavouriteProduct = source.FavouriteProduct
        Preferences = source.Preferences
        Dislikes = source.Dislikes
        Services = source.Services
        Deitary = source.Deitary
        Allergies = source.Allergies
        Occupation = source.Occupation
        SpecialNotes = source.SpecialNotes
        NumberOfVisits = source.NumberOfVisits
        ' The fresh value is 0D. A Decimal.MinValue source raises AveragePurchase, and a source of
        ' 0.00 is silent because the compare ignores scale.
        AveragePurchase = source.AveragePurchase
        TotalPurcahse = source.TotalPurcahse
        AccountingLiability = source.AccountingLiability
        FirstVisit = source.FirstVisit
        LastVisit = source.LastVisit
        CustomerMailAddress1 = source.CustomerMailAddress1
        CustomerMailAddress2 = source.CustomerMailAddress2
        CustomerMailAddress3 = source.CustomerMailAddress3
        CustomerMailCity = source.CustomerMailCity
        CustomerMailState = source.CustomerMailState
        CustomerMailZip = source.CustomerMailZip
        CustomerMailCountry = source.CustomerMailCountry
        CultureID = source.CultureID
        CustomerLogin = source.CustomerLogin
        CustomerWorkPhone = source.CustomerWorkPhone
        OrganizationName = source.OrganizationName
        Notes = source.Notes
        TaxExemptID = source.TaxExemptID
        ' The new instance already holds 1 here. Copying a source whose CustomerStatus is 1 raises
        ' no event, while copying 2 does.
        CustomerStatus = source.CustomerStatus
        ' Copies the reference only, so both records share one CustomerChildList, and a change
        ' made through either one is seen by both.
        Children = source.Children
        ' TenantID starts at 0, so only a non-zero source value raises a change notification here.
        TenantID = source.TenantID
        ' A source holding the usual 0 is silent here, since the fresh instance also holds 0.
        NewLoyaltySchemeID = source.NewLoyaltySchemeID
        ' A source without a value matches the fresh state and is silent. Any source value raises
        ' NationalityId.
        NationalityId = source.NationalityId
        Nationality = source.Nationality
        ' Raises only when the source's Ticks differ from DateTime.MinValue's, as for
        ' CustomerSince.
        LastUpdatedDate = source.LastUpdatedDate
        ' Every source path leaves this Nothing when there is no value, so copying from such a
        ' source is silent.
        AlternateFirstName = source.AlternateFirstName
        AlternateLastName = source.AlternateLastName
        ' The new instance starts at 7, so copying 7 is silent, and any other value raises
        ' BirthdayFlag.
        BirthdayFlag = source.BirthdayFlag
        ' As with AlternateFirstName, a Nothing source is silent and any string, "" included,
        ' raises AgeRange.
        AgeRange = source.AgeRange
        ' Only a source that has a value raises HowHeardAboutID.
        HowHeardAboutID = source.HowHeardAboutID
    End Sub
#End Region

    ''' <summary>
    ''' XmlIgnore keeps the cached dictionary out of XmlSerializer output, so XML holds only the
    ''' individual properties. The dictionary is built on first read and rebuilt on the first read
    ''' after any setter has cleared it.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' A Nothing cache means either the first read or a change since the last build, so all
            ' entries are rebuilt from the fields.
            If _items Is Nothing Then
                ' The cache is always rebuilt whole from the fields, never patched one entry at a
                ' time.
                _items = New Dictionary(Of String, Object)
                ' Each key is the property name, in the same order as PropertyInformation.
                ' Dictionary.Add throws ArgumentException on a repeated key, so every name can
                ' appear only once. Value types are boxed when added, so the entries are copies
                ' taken at build time.
                _items.Add("CustomerInformationID", _customerInformationID)
                _items.Add("EntityID", _entityID)
                ' A Nothing string still adds an entry, so ContainsKey("CustomerName") is True
                ' even when the value is Nothing. Callers have to test the value, not the key.
                _items.Add("CustomerName", _customerName)
                _items.Add("CustomerAddress1", _customerAddress1)
                _items.Add("CustomerAddress2", _customerAddress2)
                _items.Add("CustomerAddress3", _customerAddress3)
                _items.Add("CustomerCity", _customerCity)
                _items.Add("CustomerState", _customerState)
                _items.Add("CustomerZip", _customerZip)
                _items.Add("CustomerCountry", _customerCountry)
                _items.Add("CustomerPhone", _customerPhone)
                _items.Add("CustomerCell", _customerCell)
                _items.Add("CustomerFax", _customerFax)
                _items.Add("CustomerEmail", _customerEmail)
                _items.Add("CustomerFirstName", _customerFirstName)
                _items.Add("CustomerMiddleName", _customerMiddleName)
                _items.Add("CustomerLastName", _customerLastName)
                _items.Add("AccountStatus", _accountStatus)
                _items.Add("TaxIDNo", _taxIDNo)
                _items.Add("EmployeeID", _employeeID)
                ' UserID is stored as a boxed Long. DirectCast of this entry to Integer throws
                ' InvalidCastException, so read it as Long or convert it with CType.
                _items.Add("UserID", _userID)
                _items.Add("CustomerSalutation", _customerSalutation)
                ' A boxed DateTime copy. Changing the field later does not alter this entry; the
                ' setter clears the whole cache instead.
                _items.Add("CustomerSince", _customerSince)
                _items.Add("CustomerOptOut", _customerOptOut)
                _items.Add("Gender", _gender)
                _items.Add("CustomerType", _customerType)
                _items.Add("RewardsType", _rewardsType)
                _items.Add("Birthday", _birthday)
                ' Included like every other string, so any caller that enumerates Items sees the
                ' password value too.
                _items.Add("CustomerPassword", _customerPassword)
                _items.Add("CardNumber", _cardNumber)
                _items.Add("CustomerProfileID", _customerProfileID)
                _items.Add("LoyaltyLevelID", _loyaltyLevelID)
                _items.Add("Type", _type)
                _items.Add("Status", _status)
                _items.Add("Religion", _religion)
                _items.Add("MaritalStatus", _maritalStatus)
                _items.Add("Kids", _kids)
                _items.Add("Dwelling", _dwelling)
                _items.Add("Vehicle", _vehicle)
                _items.Add("Boat", _boat)
                _items.Add("Hobbies", _hobbies)
                _items.Add("EducationLevel", _educationLevel)
                _items.Add("UsualProduct", _usualProduct)
                _items.Add("FavouriteProduct", _favouriteProduct)
                _items.Add("Preferences", _preferences)
                _items.Add("Dislikes", _dislikes)
                _items.Add("Services", _services)
                _items.Add("Deitary", _deitary)
                _items.Add("Allergies", _allergies)
                _items.Add("Occupation", _occupation)
                _items.Add("SpecialNotes", _specialNotes)
                _items.Add("NumberOfVisits", _numberOfVisits)
                ' A boxed Decimal. Unboxing it as Double with DirectCast fails, so read it as
                ' Decimal.
                _items.Add("AveragePurchase", _averagePurchase)
                _items.Add("TotalPurcahse", _totalPurcahse)
                _items.Add("AccountingLiability", _accountingLiability)
                _items.Add("FirstVisit", _firstVisit)
                _items.Add("LastVisit", _lastVisit)
                _items.Add("CustomerMailAddress1", _customerMailAddress1)
                _items.Add("CustomerMailAddress2", _customerMailAddress2)
                _items.Add("CustomerMailAddress3", _customerMailAddress3)
                _items.Add("CustomerMailCity", _customerMailCity)
                _items.Add("CustomerMailState", _customerMailState)
                _items.Add("CustomerMailZip", _customerMailZip)
                _items.Add("CustomerMailCountry", _customerMailCountry)
                _items.Add("CultureID", _cultureID)
                _items.Add("CustomerLogin", _customerLogin)
                _items.Add("CustomerWorkPhone", _customerWorkPhone)
                _items.Add("OrganizationName", _organizationName)
                _items.Add("Notes", _notes)
                _items.Add("TaxExemptID", _taxExemptID)
                ' A boxed Integer holding 1 unless something changed it.
                _items.Add("CustomerStatus", _customerStatus)
                ' Children goes in by reference. Changes made inside the list are visible through
                ' this entry, but they do not clear the cache, because they never pass through the
                ' Children setter.
                _items.Add("Children", _children)
                ' A boxed Integer, 0 by default.
                _items.Add("TenantID", _tenantID)
                ' A boxed Long, even though its usual value is 0. DirectCast to Integer fails
                ' here, just as for UserID.
                _items.Add("NewLoyaltySchemeID", _newLoyaltySchemeID)
                ' Boxing a Nullable stores either Nothing or a boxed Integer, never a boxed
                ' Nullable. Readers of this entry get Nothing or an Integer.
                _items.Add("NationalityId", _nationalityId)
                _items.Add("Nationality", _nationality)
                _items.Add("LastUpdatedDate", _lastUpdatedDate)
                _items.Add("AlternateFirstName", _alternateFirstName)
                _items.Add("AlternateLastName", _alternateLastName)
                ' A boxed Short. DirectCast of this entry to Integer throws InvalidCastException,
                ' while CType converts it.
                _items.Add("BirthdayFlag", _birthdayFlag)
                _items.Add("AgeRange", _ageRange)
                ' Boxed the same way as NationalityId, so the entry is Nothing or an Integer.
                _items.Add("HowHeardAboutID", _howHeardAboutID)
            End If

            ' The same dictionary instance is returned until a setter clears it. A caller that
            ' edits it changes what later callers of Items see, but not the backing fields.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' A shared, lazily built placeholder record with MinValue markers for numbers,
    ''' MxConstants.DATETIME_NULL for dates and String.Empty for most strings. Every caller gets the
    ''' same instance, and its properties can be set, so an assignment through Empty changes it for
    ''' every other user.
    ''' </summary>
    Public Shared ReadOnly Property Empty As CustomerInformationExtended
        Get
            ' The first call builds and stores the instance, and every later call returns the
            ' stored one without rebuilding it.
            If _empty Is Nothing Then
                ' Values are assigned through the setters after construction. Each one that
                ' differs from the fresh defaults raises a change notification on an instance that
                ' nothing has subscribed to yet.
                Dim emptyInstance As New CustomerInformationExtended
                ' New() leaves Long IDs at 0 and strings at Nothing, so almost every assignment in
                ' this block is a real change, and each one clears _items and raises its event.
                With emptyInstance
                    ' Long.MinValue differs from the fresh 0, so this assignment is a change.
                    .CustomerInformationID = Long.MinValue
                    .EntityID = Long.MinValue
                    ' "" differs from the fresh Nothing, so every String.Empty assignment in this
                    ' block raises its event.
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
                    .EmployeeID = String.Empty
                    ' Long.MinValue here matches the loaders' fallback for UserID.
                    .UserID = Long.MinValue
                    .CustomerSalutation = String.Empty
                    ' DATETIME_NULL replaces DateTime.MinValue, with an event only if the two have
                    ' different Ticks.
                    .CustomerSince = MxConstants.DATETIME_NULL
                    .CustomerOptOut = Integer.MinValue
                    .Gender = String.Empty
                    .CustomerType = Integer.MinValue
                    .RewardsType = String.Empty
                    .Birthday = MxConstants.DATETIME_NULL
                    .CustomerPassword = String.Empty
                    .CardNumber = String.Empty
                    .CustomerProfileID = Long.MinValue
                    .LoyaltyLevelID = Integer.MinValue
                    .Type = String.Empty
                    .Status = Integer.MinValue
                    .Religion = String.Empty
                    .MaritalStatus = String.Empty
                    .Kids = String.Empty
                    .Dwelling = String.Empty
                    .Vehicle = String.Empty
                    .Boat = String.Empty
                    .Hobbies = String.Empty
                    .EducationLevel = String.Empty
                    .UsualProduct = String.Empty
                    .FavouriteProduct = String.Empty
                    .Preferences = String.Empty
                    .Dislikes = String.Empty
                    .Services = String.Empty
                    .Deitary = String.Empty
                    .Allergies = String.Empty
                    .Occupation = String.Empty
                    .SpecialNotes = String.Empty
                    .NumberOfVisits = Integer.MinValue
                    ' Decimal.MinValue replaces 0D, so AveragePurchase and TotalPurcahse both
                    ' raise events.
                    .AveragePurchase = Decimal.MinValue
                    .TotalPurcahse = Decimal.MinValue
                    .AccountingLiability = Integer.MinValue
                    .FirstVisit = MxConstants.DATETIME_NULL
                    .LastVisit = MxConstants.DATETIME_NULL
                    .CustomerMailAddress1 = String.Empty
                    .CustomerMailAddress2 = String.Empty
                    .CustomerMailAddress3 = String.Empty
                    .CustomerMailCity = String.Empty
                    .CustomerMailState = String.Empty
                    .CustomerMailZip = String.Empty
                    .CustomerMailCountry = String.Empty
                    .CultureID = Long.MinValue
                    .CustomerLogin = String.Empty
                    .CustomerWorkPhone = String.Empty
                    .OrganizationName = String.Empty
                    .Notes = String.Empty
                    .TaxExemptID = String.Empty
                    ' CustomerStatus 1, TenantID 0, Children Nothing and BirthdayFlag 7 equal the
                    ' fresh instance's values, so these assignments change nothing and raise no
                    ' event.
                    .CustomerStatus = 1
                    ' When both sides are Nothing, none of the setter's three clauses is True, so
                    ' nothing happens.
                    .Children = Nothing
                    .TenantID = 0
                    ' 0 rather than Long.MinValue matches the 0L fallback the loaders use for
                    ' NewLoyaltySchemeID.
                    .NewLoyaltySchemeID = 0
                    ' Assigning Nothing to a Nullable leaves it without a value, which is already
                    ' the default state.
                    .NationalityId = Nothing
                    ' "" rather than Nothing, unlike the three alternate and age names below.
                    .Nationality = String.Empty
                    .LastUpdatedDate = MxConstants.DATETIME_NULL
                    ' Nothing rather than String.Empty matches the dictionary loader's fallback
                    ' for these three names. AlternateFirstName, AlternateLastName and AgeRange
                    ' therefore stay Nothing in Empty.
                    .AlternateFirstName = Nothing
                    .AlternateLastName = Nothing
                    ' The Integer literal 7 is narrowed to Short for the setter, and it equals the
                    ' initialiser's 7.
                    .BirthdayFlag = 7
                    .AgeRange = Nothing
                    ' No value to no value. All three clauses of the Nullable compare are False,
                    ' so this is silent.
                    .HowHeardAboutID = Nothing
                End With
                ' The shared field is set only after every property has been filled, so a caller
                ' that gets Empty through the normal path sees the finished instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds the reflection metadata for every public value, in the same order as Items.
    ''' GetProperty returns Nothing for a name that matches no public property, so these strings
    ''' have to follow any rename of a property. Children is included, unlike in
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' A new collection is built on every call, so callers can change the returned collection
        ' without affecting each other.
        Dim col As New RENVATEC.Utilities.PropertyInfoCollection
        With col
            ' Inside this class the bare name Type refers to the Type property below, so the
            ' framework type has to be written as System.Type here.
            Dim entityType As System.Type = GetType(CustomerInformationExtended)
            ' GetProperty with a name only is case-sensitive and looks at public members of this
            ' class, not of a derived type. "customerinformationid" would return Nothing.
            .Add(entityType.GetProperty("CustomerInformationID"))
            .Add(entityType.GetProperty("EntityID"))
            .Add(entityType.GetProperty("CustomerName"))
            .Add(entityType.GetProperty("CustomerAddress1"))
            .Add(entityType.GetProperty("CustomerAddress2"))
            .Add(entityType.GetProperty("CustomerAddress3"))
            .Add(entityType.GetProperty("CustomerCity"))
            .Add(entityType.GetProperty("CustomerState"))
            .Add(entityType.GetProperty("CustomerZip"))
            .Add(entityType.GetProperty("CustomerCountry"))
            .Add(entityType.GetProperty("CustomerPhone"))
            .Add(entityType.GetProperty("CustomerCell"))
            .Add(entityType.GetProperty("CustomerFax"))
            .Add(entityType.GetProperty("CustomerEmail"))
            .Add(entityType.GetProperty("CustomerFirstName"))
            .Add(entityType.GetProperty("CustomerMiddleName"))
            .Add(entityType.GetProperty("CustomerLastName"))
            .Add(entityType.GetProperty("AccountStatus"))
            .Add(entityType.GetProperty("TaxIDNo"))
            .Add(entityType.GetProperty("EmployeeID"))
            .Add(entityType.GetProperty("UserID"))
            .Add(entityType.GetProperty("CustomerSalutation"))
            .Add(entityType.GetProperty("CustomerSince"))
            .Add(entityType.GetProperty("CustomerOptOut"))
            .Add(entityType.GetProperty("Gender"))
            .Add(entityType.GetProperty("CustomerType"))
            .Add(entityType.GetProperty("RewardsType"))
            .Add(entityType.GetProperty("Birthday"))
            .Add(entityType.GetProperty("CustomerPassword"))
            .Add(entityType.GetProperty("CardNumber"))
            .Add(entityType.GetProperty("CustomerProfileID"))
            .Add(entityType.GetProperty("LoyaltyLevelID"))
            ' "Type" names this class's own string property Type, not System.Type.
            .Add(entityType.GetProperty("Type"))
            .Add(entityType.GetProperty("Status"))
            .Add(entityType.GetProperty("Religion"))
            .Add(entityType.GetProperty("MaritalStatus"))
            .Add(entityType.GetProperty("Kids"))
            .Add(entityType.GetProperty("Dwelling"))
            .Add(entityType.GetProperty("Vehicle"))
            .Add(entityType.GetProperty("Boat"))
            .Add(entityType.GetProperty("Hobbies"))
            .Add(entityType.GetProperty("EducationLevel"))
            .Add(entityType.GetProperty("UsualProduct"))
            .Add(entityType.GetProperty("FavouriteProduct"))
            .Add(entityType.GetProperty("Preferences"))
            .Add(entityType.GetProperty("Dislikes"))
            .Add(entityType.GetProperty("Services"))
            .Add(entityType.GetProperty("Deitary"))
            .Add(entityType.GetProperty("Allergies"))
            .Add(entityType.GetProperty("Occupation"))
            .Add(entityType.GetProperty("SpecialNotes"))
            .Add(entityType.GetProperty("NumberOfVisits"))
            .Add(entityType.GetProperty("AveragePurchase"))
            ' The spelling must match the property name exactly, or GetProperty returns Nothing
            ' for this entry.
            .Add(entityType.GetProperty("TotalPurcahse"))
            .Add(entityType.GetProperty("AccountingLiability"))
            .Add(entityType.GetProperty("FirstVisit"))
            .Add(entityType.GetProperty("LastVisit"))
            .Add(entityType.GetProperty("CustomerMailAddress1"))
            .Add(entityType.GetProperty("CustomerMailAddress2"))
            .Add(entityType.GetProperty("CustomerMailAddress3"))
            .Add(entityType.GetProperty("CustomerMailCity"))
            .Add(entityType.GetProperty("CustomerMailState"))
            .Add(entityType.GetProperty("CustomerMailZip"))
            .Add(entityType.GetProperty("CustomerMailCountry"))
            .Add(entityType.GetProperty("CultureID"))
            .Add(entityType.GetProperty("CustomerLogin"))
            .Add(entityType.GetProperty("CustomerWorkPhone"))
            .Add(entityType.GetProperty("OrganizationName"))
            .Add(entityType.GetProperty("Notes"))
            .Add(entityType.GetProperty("TaxExemptID"))
            .Add(entityType.GetProperty("CustomerStatus"))
            ' Children is listed here, after CustomerStatus and before TenantID, the same position
            ' it has in Items.
            .Add(entityType.GetProperty("Children"))
            .Add(entityType.GetProperty("TenantID"))
            .Add(entityType.GetProperty("NewLoyaltySchemeID"))
            .Add(entityType.GetProperty("NationalityId"))
            .Add(entityType.GetProperty("Nationality"))
            .Add(entityType.GetProperty("LastUpdatedDate"))
            .Add(entityType.GetProperty("AlternateFirstName"))
            .Add(entityType.GetProperty("AlternateLastName"))
            .Add(entityType.GetProperty("BirthdayFlag"))
            .Add(entityType.GetProperty("AgeRange"))
            ' The last entry, matching the last key added to Items.
            .Add(entityType.GetProperty("HowHeardAboutID"))
        End With
        ' Returns the collection built above. Nothing caches it between calls.
        Return col
    End Function

    ''' <summary>
    ''' Same list as PropertyInformation but without Children, to match the reader constructor,
    ''' which never reads that field. If either list or the reader constructor gains or loses a
    ''' value, the other two need the same change.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Like PropertyInformation, each call builds a fresh collection.
        Dim col As New PropertyInfoCollection
        With col
            Dim entityType As System.Type = GetType(CustomerInformationExtended)
            ' The entries follow the reader constructor's read order, with the same names as the
            ' column strings.
            .Add(entityType.GetProperty("CustomerInformationID"))
            .Add(entityType.GetProperty("EntityID"))
            .Add(entityType.GetProperty("CustomerName"))
            .Add(entityType.GetProperty("CustomerAddress1"))
            .Add(entityType.GetProperty("CustomerAddress2"))
            .Add(entityType.GetProperty("CustomerAddress3"))
            .Add(entityType.GetProperty("CustomerCity"))
            .Add(entityType.GetProperty("CustomerState"))
            .Add(entityType.GetProperty("CustomerZip"))
            .Add(entityType.GetProperty("CustomerCountry"))
            .Add(entityType.GetProperty("CustomerPhone"))
            .Add(entityType.GetProperty("CustomerCell"))
            .Add(entityType.GetProperty("CustomerFax"))
            .Add(entityType.GetProperty("CustomerEmail"))
            .Add(entityType.GetProperty("CustomerFirstName"))
            .Add(entityType.GetProperty("CustomerMiddleName"))
            .Add(entityType.GetProperty("CustomerLastName"))
            .Add(entityType.GetProperty("AccountStatus"))
            .Add(entityType.GetProperty("TaxIDNo"))
            .Add(entityType.GetProperty("EmployeeID"))
            .Add(entityType.GetProperty("UserID"))
            .Add(entityType.GetProperty("CustomerSalutation"))
            .Add(entityType.GetProperty("CustomerSince"))
            .Add(entityType.GetProperty("CustomerOptOut"))
            .Add(entityType.GetProperty("Gender"))
            .Add(entityType.GetProperty("CustomerType"))
            .Add(entityType.GetProperty("RewardsType"))
            .Add(entityType.GetProperty("Birthday"))
            .Add(entityType.GetProperty("CustomerPassword"))
            .Add(entityType.GetProperty("CardNumber"))
            .Add(entityType.GetProperty("CustomerProfileID"))
            .Add(entityType.GetProperty("LoyaltyLevelID"))
            .Add(entityType.GetProperty("Type"))
            .Add(entityType.GetProperty("Status"))
            .Add(entityType.GetProperty("Religion"))
            .Add(entityType.GetProperty("MaritalStatus"))
            .Add(entityType.GetProperty("Kids"))
            .Add(entityType.GetProperty("Dwelling"))
            .Add(entityType.GetProperty("Vehicle"))
            .Add(entityType.GetProperty("Boat"))
            .Add(entityType.GetProperty("Hobbies"))
            .Add(entityType.GetProperty("EducationLevel"))
            .Add(entityType.GetProperty("UsualProduct"))
            .Add(entityType.GetProperty("FavouriteProduct"))
            .Add(entityType.GetProperty("Preferences"))
            .Add(entityType.GetProperty("Dislikes"))
            .Add(entityType.GetProperty("Services"))
            .Add(entityType.GetProperty("Deitary"))
            .Add(entityType.GetProperty("Allergies"))
            .Add(entityType.GetProperty("Occupation"))
            .Add(entityType.GetProperty("SpecialNotes"))
            .Add(entityType.GetProperty("NumberOfVisits"))
            .Add(entityType.GetProperty("AveragePurchase"))
            .Add(entityType.GetProperty("TotalPurcahse"))
            .Add(entityType.GetProperty("AccountingLiability"))
            .Add(entityType.GetProperty("FirstVisit"))
            .Add(entityType.GetProperty("LastVisit"))
            .Add(entityType.GetProperty("CustomerMailAddress1"))
            .Add(entityType.GetProperty("CustomerMailAddress2"))
            .Add(entityType.GetProperty("CustomerMailAddress3"))
            .Add(entityType.GetProperty("CustomerMailCity"))
            .Add(entityType.GetProperty("CustomerMailState"))
            .Add(entityType.GetProperty("CustomerMailZip"))
            .Add(entityType.GetProperty("CustomerMailCountry"))
            .Add(entityType.GetProperty("CultureID"))
            .Add(entityType.GetProperty("CustomerLogin"))
            .Add(entityType.GetProperty("CustomerWorkPhone"))
            .Add(entityType.GetProperty("OrganizationName"))
            .Add(entityType.GetProperty("Notes"))
            .Add(entityType.GetProperty("TaxExemptID"))
            ' Children is left out between CustomerStatus and TenantID here.
            .Add(entityType.GetProperty("CustomerStatus"))
            ' TenantID follows CustomerStatus directly here, one position earlier than in
            ' PropertyInformation.
            .Add(entityType.GetProperty("TenantID"))
            .Add(entityType.GetProperty("NewLoyaltySchemeID"))
            .Add(entityType.GetProperty("NationalityId"))
            .Add(entityType.GetProperty("Nationality"))
            .Add(entityType.GetProperty("LastUpdatedDate"))
            .Add(entityType.GetProperty("AlternateFirstName"))
            .Add(entityType.GetProperty("AlternateLastName"))
            .Add(entityType.GetProperty("BirthdayFlag"))
            .Add(entityType.GetProperty("AgeRange"))
            .Add(entityType.GetProperty("HowHeardAboutID"))
        End With
        ' The returned collection has one entry fewer than PropertyInformation's, since Children
        ' is left out.
        Return col
    End Function

    #Region " Properties "
    ''' <summary>
    ''' Value-type setters compare with &lt;&gt;. Assigning an equal value does nothing: no event is
    ''' raised and the cache is kept. On a change the field is set first, then _items is cleared,
    ''' then the event is raised. A handler that reads Items during the event therefore gets the
    ''' new value.
    ''' </summary>
    Public Overridable Property CustomerInformationID As Long
        Get
            Return _customerInformationID
        End Get
        Set
                If _customerInformationID <> value Then
                    _customerInformationID = value
                    _items = Nothing
                    OnPropertyChanged("CustomerInformationID")
                End If
        End Set
    End Property

    Public Overridable Property EntityID As Long
        Get
            Return _entityID
        End Get
        Set
                ' Long compare. On a New() instance, assigning Long.MinValue raises EntityID,
                ' because 0 differs from it.
                If _entityID <> value Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
        End Set
    End Property

    Public Overridable Property CustomerName As String
        Get
            Return _customerName
        End Get
        Set
                ' Three cases count as a change: Nothing to text, text to different text, and text
                ' to Nothing. When the field is Nothing and value is not, the first clause is
                ' true, so OrElse never reaches Equals on a Nothing field. String.Equals is
                ' ordinal and case-sensitive, so "smith" to "Smith" raises an event, and "" and
                ' Nothing count as different values.
                If (_customerName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerName.Equals(value)) OrElse (value Is Nothing AndAlso _customerName IsNot Nothing) Then
                    _customerName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerName")
                End If
        End Set
    End Property

    Public Overridable Property CustomerAddress1 As String
        Get
            Return _customerAddress1
        End Get
        Set
                ' The compare is exact, with no trimming, so "Flat 2" replaced by "Flat 2 "
                ' (trailing space) raises CustomerAddress1.
                If (_customerAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerAddress1.Equals(value)) OrElse (value Is Nothing AndAlso _customerAddress1 IsNot Nothing) Then
                    _customerAddress1 = value
                    _items = Nothing
                    OnPropertyChanged("CustomerAddress1")
                End If
        End Set
    End Property

    Public Overridable Property CustomerAddress2 As String
        Get
            Return _customerAddress2
        End Get
        Set
                ' Nothing to Nothing makes all three clauses False and is silent. A row-loaded
                ' record with no second line holds Nothing, so assigning "" to it raises
                ' CustomerAddress2.
                If (_customerAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerAddress2.Equals(value)) OrElse (value Is Nothing AndAlso _customerAddress2 IsNot Nothing) Then
                    _customerAddress2 = value
                    _items = Nothing
                    OnPropertyChanged("CustomerAddress2")
                End If
        End Set
    End Property

    Public Overridable Property CustomerAddress3 As String
        Get
            Return _customerAddress3
        End Get
        Set
                ' A dictionary-loaded record holds "" here when the key is absent, so assigning ""
                ' is silent there but raises on a row-loaded record.
                If (_customerAddress3 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerAddress3.Equals(value)) OrElse (value Is Nothing AndAlso _customerAddress3 IsNot Nothing) Then
                    _customerAddress3 = value
                    _items = Nothing
                    OnPropertyChanged("CustomerAddress3")
                End If
        End Set
    End Property

    Public Overridable Property CustomerCity As String
        Get
            Return _customerCity
        End Get
        Set
                ' Case matters, so changing "paris" to "Paris" raises CustomerCity.
                If (_customerCity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerCity.Equals(value)) OrElse (value Is Nothing AndAlso _customerCity IsNot Nothing) Then
                    _customerCity = value
                    _items = Nothing
                    OnPropertyChanged("CustomerCity")
                End If
        End Set
    End Property

    Public Overridable Property CustomerState As String
        Get
            Return _customerState
        End Get
        Set
                ' Abbreviated and full forms of the same place are different strings and count as
                ' a change.
                If (_customerState Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerState.Equals(value)) OrElse (value Is Nothing AndAlso _customerState IsNot Nothing) Then
                    _customerState = value
                    _items = Nothing
                    OnPropertyChanged("CustomerState")
                End If
        End Set
    End Property

    Public Overridable Property CustomerZip As String
        Get
            Return _customerZip
        End Get
        Set
                ' "02134" replaced by "2134" raises CustomerZip, because the text differs.
                If (_customerZip Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerZip.Equals(value)) OrElse (value Is Nothing AndAlso _customerZip IsNot Nothing) Then
                    _customerZip = value
                    _items = Nothing
                    OnPropertyChanged("CustomerZip")
                End If
        End Set
    End Property

    Public Overridable Property CustomerCountry As String
        Get
            Return _customerCountry
        End Get
        Set
                ' Country text is compared exactly, so two spellings of the same country are two
                ' values.
                If (_customerCountry Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerCountry.Equals(value)) OrElse (value Is Nothing AndAlso _customerCountry IsNot Nothing) Then
                    _customerCountry = value
                    _items = Nothing
                    OnPropertyChanged("CustomerCountry")
                End If
        End Set
    End Property

    Public Overridable Property CustomerPhone As String
        Get
            Return _customerPhone
        End Get
        Set
                ' A number written with and without spaces counts as a change.
                If (_customerPhone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerPhone.Equals(value)) OrElse (value Is Nothing AndAlso _customerPhone IsNot Nothing) Then
                    _customerPhone = value
                    _items = Nothing
                    OnPropertyChanged("CustomerPhone")
                End If
        End Set
    End Property

    Public Overridable Property CustomerCell As String
        Get
            Return _customerCell
        End Get
        Set
                ' Same exact-text compare as CustomerPhone.
                If (_customerCell Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerCell.Equals(value)) OrElse (value Is Nothing AndAlso _customerCell IsNot Nothing) Then
                    _customerCell = value
                    _items = Nothing
                    OnPropertyChanged("CustomerCell")
                End If
        End Set
    End Property

    Public Overridable Property CustomerFax As String
        Get
            Return _customerFax
        End Get
        Set
                ' Same exact-text compare as CustomerPhone.
                If (_customerFax Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerFax.Equals(value)) OrElse (value Is Nothing AndAlso _customerFax IsNot Nothing) Then
                    _customerFax = value
                    _items = Nothing
                    OnPropertyChanged("CustomerFax")
                End If
        End Set
    End Property

    Public Overridable Property CustomerEmail As String
        Get
            Return _customerEmail
        End Get
        Set
                ' Values that differ only in letter case are different here and raise
                ' CustomerEmail.
                If (_customerEmail Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerEmail.Equals(value)) OrElse (value Is Nothing AndAlso _customerEmail IsNot Nothing) Then
                    _customerEmail = value
                    _items = Nothing
                    OnPropertyChanged("CustomerEmail")
                End If
        End Set
    End Property

    Public Overridable Property CustomerFirstName As String
        Get
            Return _customerFirstName
        End Get
        Set
                ' Assigning the same text again returns without touching _items, so a later read
                ' of Items reuses the cached dictionary.
                If (_customerFirstName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerFirstName.Equals(value)) OrElse (value Is Nothing AndAlso _customerFirstName IsNot Nothing) Then
                    _customerFirstName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerFirstName")
                End If
        End Set
    End Property

    Public Overridable Property CustomerMiddleName As String
        Get
            Return _customerMiddleName
        End Get
        Set
                ' On an Empty-style record this holds "", so assigning Nothing raises
                ' CustomerMiddleName through the third clause.
                If (_customerMiddleName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMiddleName.Equals(value)) OrElse (value Is Nothing AndAlso _customerMiddleName IsNot Nothing) Then
                    _customerMiddleName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerMiddleName")
                End If
        End Set
    End Property

    Public Overridable Property CustomerLastName As String
        Get
            Return _customerLastName
        End Get
        Set
                ' Ordinal compare, so names that differ only in accents or letter case count as
                ' changes.
                If (_customerLastName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerLastName.Equals(value)) OrElse (value Is Nothing AndAlso _customerLastName IsNot Nothing) Then
                    _customerLastName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerLastName")
                End If
        End Set
    End Property

    Public Overridable Property AccountStatus As String
        Get
            Return _accountStatus
        End Get
        Set
                ' Compared as text. The Integer Status and CustomerStatus properties are
                ' unaffected by it.
                If (_accountStatus Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _accountStatus.Equals(value)) OrElse (value Is Nothing AndAlso _accountStatus IsNot Nothing) Then
                    _accountStatus = value
                    _items = Nothing
                    OnPropertyChanged("AccountStatus")
                End If
        End Set
    End Property

    Public Overridable Property TaxIDNo As String
        Get
            Return _taxIDNo
        End Get
        Set
                ' Separators inside the number are part of the value, so two formats of one number
                ' are two values.
                If (_taxIDNo Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taxIDNo.Equals(value)) OrElse (value Is Nothing AndAlso _taxIDNo IsNot Nothing) Then
                    _taxIDNo = value
                    _items = Nothing
                    OnPropertyChanged("TaxIDNo")
                End If
        End Set
    End Property

    Public Overridable Property EmployeeID As String
        Get
            Return _employeeID
        End Get
        Set
                ' A String compare, so "007" to "7" raises EmployeeID even though the digits mean
                ' the same number.
                If (_employeeID Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _employeeID.Equals(value)) OrElse (value Is Nothing AndAlso _employeeID IsNot Nothing) Then
                    _employeeID = value
                    _items = Nothing
                    OnPropertyChanged("EmployeeID")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Long compare. Moving between 0 and the Long.MinValue marker counts as a change.
    ''' </summary>
    Public Overridable Property UserID As Long
        Get
            Return _userID
        End Get
        Set
                If _userID <> value Then
                    _userID = value
                    _items = Nothing
                    OnPropertyChanged("UserID")
                End If
        End Set
    End Property

    Public Overridable Property CustomerSalutation As String
        Get
            Return _customerSalutation
        End Get
        Set
                ' "Mr" to "Mr." raises CustomerSalutation, because the strings differ.
                If (_customerSalutation Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerSalutation.Equals(value)) OrElse (value Is Nothing AndAlso _customerSalutation IsNot Nothing) Then
                    _customerSalutation = value
                    _items = Nothing
                    OnPropertyChanged("CustomerSalutation")
                End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime &lt;&gt; compares Ticks only. Two values with equal Ticks but a different Kind
    ''' count as equal, so such an assignment neither raises an event nor updates the stored Kind.
    ''' </summary>
    Public Overridable Property CustomerSince As DateTime
        Get
            Return _customerSince
        End Get
        Set
                ' For example, assigning DATETIME_NULL to a New() instance raises CustomerSince
                ' only when that constant's Ticks differ from DateTime.MinValue's.
                If _customerSince <> value Then
                    _customerSince = value
                    _items = Nothing
                    OnPropertyChanged("CustomerSince")
                End If
        End Set
    End Property

    ''' <summary>
    ''' CustomerOptOut is an Integer rather than a Boolean, so any integer is stored, including the
    ''' Integer.MinValue marker used by the loaders and by Empty.
    ''' </summary>
    Public Overridable Property CustomerOptOut As Integer
        Get
            Return _customerOptOut
        End Get
        Set
                ' For example, 1 to 1 is silent, while Integer.MinValue to 0 raises
                ' CustomerOptOut.
                If _customerOptOut <> value Then
                    _customerOptOut = value
                    _items = Nothing
                    OnPropertyChanged("CustomerOptOut")
                End If
        End Set
    End Property

    Public Overridable Property Gender As String
        Get
            Return _gender
        End Get
        Set
                ' Exact text, so "F" and "f" are different values here.
                If (_gender Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _gender.Equals(value)) OrElse (value Is Nothing AndAlso _gender IsNot Nothing) Then
                    _gender = value
                    _items = Nothing
                    OnPropertyChanged("Gender")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Integer compare. The loaders and Empty leave Integer.MinValue here when there is no value.
    ''' </summary>
    Public Overridable Property CustomerType As Integer
        Get
            Return _customerType
        End Get
        Set
                ' Assigning Integer.MinValue to a New() instance raises CustomerType, because the
                ' fresh value is 0.
                If _customerType <> value Then
                    _customerType = value
                    _items = Nothing
                    OnPropertyChanged("CustomerType")
                End If
        End Set
    End Property

    Public Overridable Property RewardsType As String
        Get
            Return _rewardsType
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_rewardsType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _rewardsType.Equals(value)) OrElse (value Is Nothing AndAlso _rewardsType IsNot Nothing) Then
                    _rewardsType = value
                    _items = Nothing
                    OnPropertyChanged("RewardsType")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same Ticks-only comparison as CustomerSince. Loaders and Empty use
    ''' MxConstants.DATETIME_NULL when there is no birthday.
    ''' </summary>
    Public Overridable Property Birthday As DateTime
        Get
            Return _birthday
        End Get
        Set
                ' A birthday given as a date with a time part differs from the same date at
                ' midnight, because Ticks differ.
                If _birthday <> value Then
                    _birthday = value
                    _items = Nothing
                    OnPropertyChanged("Birthday")
                End If
        End Set
    End Property

    Public Overridable Property CustomerPassword As String
        Get
            Return _customerPassword
        End Get
        Set
                ' Compared ordinally like the other strings, so changing the case of a single
                ' letter counts as a change and raises CustomerPassword.
                If (_customerPassword Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerPassword.Equals(value)) OrElse (value Is Nothing AndAlso _customerPassword IsNot Nothing) Then
                    _customerPassword = value
                    _items = Nothing
                    OnPropertyChanged("CustomerPassword")
                End If
        End Set
    End Property

    Public Overridable Property CardNumber As String
        Get
            Return _cardNumber
        End Get
        Set
                ' A card number with and without spaces between digit groups counts as a change.
                If (_cardNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _cardNumber.Equals(value)) OrElse (value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
                    _cardNumber = value
                    _items = Nothing
                    OnPropertyChanged("CardNumber")
                End If
        End Set
    End Property

    Public Overridable Property CustomerProfileID As Long
        Get
            Return _customerProfileID
        End Get
        Set
                ' Long compare, with Long.MinValue as the marker from the loaders and Empty.
                If _customerProfileID <> value Then
                    _customerProfileID = value
                    _items = Nothing
                    OnPropertyChanged("CustomerProfileID")
                End If
        End Set
    End Property

    Public Overridable Property LoyaltyLevelID As Integer
        Get
            Return _loyaltyLevelID
        End Get
        Set
                ' Integer compare. On a New() instance, assigning Integer.MinValue raises
                ' LoyaltyLevelID, because 0 differs from it.
                If _loyaltyLevelID <> value Then
                    _loyaltyLevelID = value
                    _items = Nothing
                    OnPropertyChanged("LoyaltyLevelID")
                End If
        End Set
    End Property

    ''' <summary>
    ''' This property's name hides System.Type everywhere inside the class. Code here that needs the
    ''' framework type must qualify it as System.Type.
    ''' </summary>
    Public Overridable Property Type As String
        Get
            Return _type
        End Get
        Set
                ' Raises a change named "Type", the string property, not anything about
                ' System.Type.
                If (_type Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (value Is Nothing AndAlso _type IsNot Nothing) Then
                    _type = value
                    _items = Nothing
                    OnPropertyChanged("Type")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Status is separate from both AccountStatus (a string) and CustomerStatus. Its "no value"
    ''' marker is Integer.MinValue, while CustomerStatus defaults to 1.
    ''' </summary>
    Public Overridable Property Status As Integer
        Get
            Return _status
        End Get
        Set
                ' For example, Integer.MinValue to 0 raises Status, while 0 to 0 is silent.
                If _status <> value Then
                    _status = value
                    _items = Nothing
                    OnPropertyChanged("Status")
                End If
        End Set
    End Property

    Public Overridable Property Religion As String
        Get
            Return _religion
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_religion Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _religion.Equals(value)) OrElse (value Is Nothing AndAlso _religion IsNot Nothing) Then
                    _religion = value
                    _items = Nothing
                    OnPropertyChanged("Religion")
                End If
        End Set
    End Property

    Public Overridable Property MaritalStatus As String
        Get
            Return _maritalStatus
        End Get
        Set
                ' Exact-text compare. A row-loaded record holds Nothing here, and a
                ' dictionary-loaded one "".
                If (_maritalStatus Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _maritalStatus.Equals(value)) OrElse (value Is Nothing AndAlso _maritalStatus IsNot Nothing) Then
                    _maritalStatus = value
                    _items = Nothing
                    OnPropertyChanged("MaritalStatus")
                End If
        End Set
    End Property

    Public Overridable Property Kids As String
        Get
            Return _kids
        End Get
        Set
                ' Stored as a String, so "2" and "two" are just different texts to this setter.
                If (_kids Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _kids.Equals(value)) OrElse (value Is Nothing AndAlso _kids IsNot Nothing) Then
                    _kids = value
                    _items = Nothing
                    OnPropertyChanged("Kids")
                End If
        End Set
    End Property

    Public Overridable Property Dwelling As String
        Get
            Return _dwelling
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_dwelling Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _dwelling.Equals(value)) OrElse (value Is Nothing AndAlso _dwelling IsNot Nothing) Then
                    _dwelling = value
                    _items = Nothing
                    OnPropertyChanged("Dwelling")
                End If
        End Set
    End Property

    Public Overridable Property Vehicle As String
        Get
            Return _vehicle
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_vehicle Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _vehicle.Equals(value)) OrElse (value Is Nothing AndAlso _vehicle IsNot Nothing) Then
                    _vehicle = value
                    _items = Nothing
                    OnPropertyChanged("Vehicle")
                End If
        End Set
    End Property

    Public Overridable Property Boat As String
        Get
            Return _boat
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_boat Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _boat.Equals(value)) OrElse (value Is Nothing AndAlso _boat IsNot Nothing) Then
                    _boat = value
                    _items = Nothing
                    OnPropertyChanged("Boat")
                End If
        End Set
    End Property

    Public Overridable Property Hobbies As String
        Get
            Return _hobbies
        End Get
        Set
                ' A list written in a different order is a different string and raises Hobbies.
                If (_hobbies Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _hobbies.Equals(value)) OrElse (value Is Nothing AndAlso _hobbies IsNot Nothing) Then
                    _hobbies = value
                    _items = Nothing
                    OnPropertyChanged("Hobbies")
                End If
        End Set
    End Property

    Public Overridable Property EducationLevel As String
        Get
            Return _educationLevel
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_educationLevel Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _educationLevel.Equals(value)) OrElse (value Is Nothing AndAlso _educationLevel IsNot Nothing) Then
                    _educationLevel = value
                    _items = Nothing
                    OnPropertyChanged("EducationLevel")
                End If
        End Set
    End Property

    Public Overridable Property UsualProduct As String
        Get
            Return _usualProduct
        End Get
        Set
                ' Exact-text compare. Nothing links this value to FavouriteProduct.
                If (_usualProduct Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _usualProduct.Equals(value)) OrElse (value Is Nothing AndAlso _usualProduct IsNot Nothing) Then
                    _usualProduct = value
                    _items = Nothing
                    OnPropertyChanged("UsualProduct")
                End If
        End Set
    End Property

    Public Overridable Property FavouriteProduct As String
        Get
            Return _favouriteProduct
        End Get
        Set
                ' Exact-text compare, set independently of UsualProduct.
                If (_favouriteProduct Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _favouriteProduct.Equals(value)) OrElse (value Is Nothing AndAlso _favouriteProduct IsNot Nothing) Then
                    _favouriteProduct = value
                    _items = Nothing
                    OnPropertyChanged("FavouriteProduct")
                End If
        End Set
    End Property

    Public Overridable Property Preferences As String
        Get
            Return _preferences
        End Get
        Set
                ' A whole-string compare. A long text that differs in a single character still
                ' counts as a change.
                If (_preferences Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _preferences.Equals(value)) OrElse (value Is Nothing AndAlso _preferences IsNot Nothing) Then
                    _preferences = value
                    _items = Nothing
                    OnPropertyChanged("Preferences")
                End If
        End Set
    End Property

    Public Overridable Property Dislikes As String
        Get
            Return _dislikes
        End Get
        Set
                ' Exact-text compare, like Preferences.
                If (_dislikes Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _dislikes.Equals(value)) OrElse (value Is Nothing AndAlso _dislikes IsNot Nothing) Then
                    _dislikes = value
                    _items = Nothing
                    OnPropertyChanged("Dislikes")
                End If
        End Set
    End Property

    Public Overridable Property Services As String
        Get
            Return _services
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_services Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _services.Equals(value)) OrElse (value Is Nothing AndAlso _services IsNot Nothing) Then
                    _services = value
                    _items = Nothing
                    OnPropertyChanged("Services")
                End If
        End Set
    End Property

    Public Overridable Property Deitary As String
        Get
            Return _deitary
        End Get
        Set
                ' Raises a change named with the Deitary spelling, so handlers that filter by name
                ' must use that spelling.
                If (_deitary Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _deitary.Equals(value)) OrElse (value Is Nothing AndAlso _deitary IsNot Nothing) Then
                    _deitary = value
                    _items = Nothing
                    OnPropertyChanged("Deitary")
                End If
        End Set
    End Property

    Public Overridable Property Allergies As String
        Get
            Return _allergies
        End Get
        Set
                ' Exact-text compare. Nothing in this class reads or checks the content.
                If (_allergies Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _allergies.Equals(value)) OrElse (value Is Nothing AndAlso _allergies IsNot Nothing) Then
                    _allergies = value
                    _items = Nothing
                    OnPropertyChanged("Allergies")
                End If
        End Set
    End Property

    Public Overridable Property Occupation As String
        Get
            Return _occupation
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_occupation Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _occupation.Equals(value)) OrElse (value Is Nothing AndAlso _occupation IsNot Nothing) Then
                    _occupation = value
                    _items = Nothing
                    OnPropertyChanged("Occupation")
                End If
        End Set
    End Property

    Public Overridable Property SpecialNotes As String
        Get
            Return _specialNotes
        End Get
        Set
                ' A whole-string compare, as for Preferences.
                If (_specialNotes Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _specialNotes.Equals(value)) OrElse (value Is Nothing AndAlso _specialNotes IsNot Nothing) Then
                    _specialNotes = value
                    _items = Nothing
                    OnPropertyChanged("SpecialNotes")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Integer compare. Integer.MinValue is the loaders' marker for "no value", not a visit count.
    ''' </summary>
    Public Overridable Property NumberOfVisits As Integer
        Get
            Return _numberOfVisits
        End Get
        Set
                ' For example, 4 to 5 raises NumberOfVisits, while Integer.MinValue to
                ' Integer.MinValue is silent.
                If _numberOfVisits <> value Then
                    _numberOfVisits = value
                    _items = Nothing
                    OnPropertyChanged("NumberOfVisits")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal &lt;&gt; compares numeric value and ignores scale. Assigning 12.50 when 12.5 is
    ''' stored is not a change, so the stored scale stays 12.5.
    ''' </summary>
    Public Overridable Property AveragePurchase As Decimal
        Get
            Return _averagePurchase
        End Get
        Set
                ' For example, Decimal.MinValue to 0D raises AveragePurchase, while 0D to 0.00 is
                ' silent because the compare ignores scale.
                If _averagePurchase <> value Then
                    _averagePurchase = value
                    _items = Nothing
                    OnPropertyChanged("AveragePurchase")
                End If
        End Set
    End Property

    ''' <summary>
    ''' The property name, its backing field, the loader column name, the Items key and the
    ''' PropertyInformation string all use the spelling TotalPurcahse. A rename has to change every
    ''' one of them.
    ''' </summary>
    Public Overridable Property TotalPurcahse As Decimal
        Get
            Return _totalPurcahse
        End Get
        Set
                ' The Decimal compare ignores scale, as in AveragePurchase, so 100 to 100.00 is
                ' silent.
                If _totalPurcahse <> value Then
                    _totalPurcahse = value
                    _items = Nothing
                    OnPropertyChanged("TotalPurcahse")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Integer compare. The loaders and Empty use Integer.MinValue here when there is no value.
    ''' </summary>
    Public Overridable Property AccountingLiability As Integer
        Get
            Return _accountingLiability
        End Get
        Set
                ' Integer compare. 0 to Integer.MinValue raises AccountingLiability.
                If _accountingLiability <> value Then
                    _accountingLiability = value
                    _items = Nothing
                    OnPropertyChanged("AccountingLiability")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same Ticks-only comparison as CustomerSince.
    ''' </summary>
    Public Overridable Property FirstVisit As DateTime
        Get
            Return _firstVisit
        End Get
        Set
                ' Ticks-only compare, set independently of LastVisit.
                If _firstVisit <> value Then
                    _firstVisit = value
                    _items = Nothing
                    OnPropertyChanged("FirstVisit")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same Ticks-only comparison as CustomerSince.
    ''' </summary>
    Public Overridable Property LastVisit As DateTime
        Get
            Return _lastVisit
        End Get
        Set
                ' Ticks-only compare, with no check against FirstVisit.
                If _lastVisit <> value Then
                    _lastVisit = value
                    _items = Nothing
                    OnPropertyChanged("LastVisit")
                End If
        End Set
    End Property

    Public Overridable Property CustomerMailAddress1 As String
        Get
            Return _customerMailAddress1
        End Get
        Set
                ' Exact-text compare, set independently of CustomerAddress1.
                If (_customerMailAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailAddress1.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailAddress1 IsNot Nothing) Then
                    _customerMailAddress1 = value
                    _items = Nothing
                    OnPropertyChanged("CustomerMailAddress1")
                End If
        End Set
    End Property

    Public Overridable Property CustomerMailAddress2 As String
        Get
            Return _customerMailAddress2
        End Get
        Set
                ' Nothing to "" raises CustomerMailAddress2, as for the street address lines.
                If (_customerMailAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailAddress2.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailAddress2 IsNot Nothing) Then
                    _customerMailAddress2 = value
                    _items = Nothing
                    OnPropertyChanged("CustomerMailAddress2")
                End If
        End Set
    End Property

    Public Overridable Property CustomerMailAddress3 As String
        Get
            Return _customerMailAddress3
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_customerMailAddress3 Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailAddress3.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailAddress3 IsNot Nothing) Then
                    _customerMailAddress3 = value
                    _items = Nothing
                    OnPropertyChanged("CustomerMailAddress3")
                End If
        End Set
    End Property

    Public Overridable Property CustomerMailCity As String
        Get
            Return _customerMailCity
        End Get
        Set
                ' Case matters here, as for CustomerCity.
                If (_customerMailCity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailCity.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailCity IsNot Nothing) Then
                    _customerMailCity = value
                    _items = Nothing
                    OnPropertyChanged("CustomerMailCity")
                End If
        End Set
    End Property

    Public Overridable Property CustomerMailState As String
        Get
            Return _customerMailState
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_customerMailState Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailState.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailState IsNot Nothing) Then
                    _customerMailState = value
                    _items = Nothing
                    OnPropertyChanged("CustomerMailState")
                End If
        End Set
    End Property

    Public Overridable Property CustomerMailZip As String
        Get
            Return _customerMailZip
        End Get
        Set
                ' Leading zeros count, as for CustomerZip.
                If (_customerMailZip Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailZip.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailZip IsNot Nothing) Then
                    _customerMailZip = value
                    _items = Nothing
                    OnPropertyChanged("CustomerMailZip")
                End If
        End Set
    End Property

    Public Overridable Property CustomerMailCountry As String
        Get
            Return _customerMailCountry
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_customerMailCountry Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerMailCountry.Equals(value)) OrElse (value Is Nothing AndAlso _customerMailCountry IsNot Nothing) Then
                    _customerMailCountry = value
                    _items = Nothing
                    OnPropertyChanged("CustomerMailCountry")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Long compare. The loaders and Empty use Long.MinValue here when there is no value.
    ''' </summary>
    Public Overridable Property CultureID As Long
        Get
            Return _cultureID
        End Get
        Set
                ' Long compare. Long.MinValue to 0 raises CultureID.
                If _cultureID <> value Then
                    _cultureID = value
                    _items = Nothing
                    OnPropertyChanged("CultureID")
                End If
        End Set
    End Property

    Public Overridable Property CustomerLogin As String
        Get
            Return _customerLogin
        End Get
        Set
                ' Ordinal compare, so "Admin" to "admin" is a change here.
                If (_customerLogin Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerLogin.Equals(value)) OrElse (value Is Nothing AndAlso _customerLogin IsNot Nothing) Then
                    _customerLogin = value
                    _items = Nothing
                    OnPropertyChanged("CustomerLogin")
                End If
        End Set
    End Property

    Public Overridable Property CustomerWorkPhone As String
        Get
            Return _customerWorkPhone
        End Get
        Set
                ' Exact-text compare, as for CustomerPhone.
                If (_customerWorkPhone Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _customerWorkPhone.Equals(value)) OrElse (value Is Nothing AndAlso _customerWorkPhone IsNot Nothing) Then
                    _customerWorkPhone = value
                    _items = Nothing
                    OnPropertyChanged("CustomerWorkPhone")
                End If
        End Set
    End Property

    Public Overridable Property OrganizationName As String
        Get
            Return _organizationName
        End Get
        Set
                ' Exact-text compare, like the other strings.
                If (_organizationName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _organizationName.Equals(value)) OrElse (value Is Nothing AndAlso _organizationName IsNot Nothing) Then
                    _organizationName = value
                    _items = Nothing
                    OnPropertyChanged("OrganizationName")
                End If
        End Set
    End Property

    Public Overridable Property Notes As String
        Get
            Return _notes
        End Get
        Set
                ' A whole-string compare. A single edited character raises Notes.
                If (_notes Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _notes.Equals(value)) OrElse (value Is Nothing AndAlso _notes IsNot Nothing) Then
                    _notes = value
                    _items = Nothing
                    OnPropertyChanged("Notes")
                End If
        End Set
    End Property

    Public Overridable Property TaxExemptID As String
        Get
            Return _taxExemptID
        End Get
        Set
                ' Exact-text compare, set independently of TaxIDNo.
                If (_taxExemptID Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taxExemptID.Equals(value)) OrElse (value Is Nothing AndAlso _taxExemptID IsNot Nothing) Then
                    _taxExemptID = value
                    _items = Nothing
                    OnPropertyChanged("TaxExemptID")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at 1 from the field initialiser, so assigning 1 to a new instance raises no event.
    ''' </summary>
    Public Overridable Property CustomerStatus As Integer
        Get
            Return _customerStatus
        End Get
        Set
            ' For example, 1 to 2 raises CustomerStatus, while 1 to 1 is silent.
            If _customerStatus <> value Then
                _customerStatus = value
                _items = Nothing
                OnPropertyChanged("CustomerStatus")
            End If
        End Set
    End Property

    Public Overridable Property Children As CustomerChildList
        Get
            Return _children
        End Get
        Set
            ' Whether this counts as a change is decided by CustomerChildList.Equals on the stored
            ' list. Adding to or removing from the list in place never passes through this setter,
            ' so it raises no event and leaves the Items cache as it is.
            If (_children Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _children.Equals(value)) OrElse (value Is Nothing AndAlso _children IsNot Nothing) Then
                _children = value
                _items = Nothing
                OnPropertyChanged("Children")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TenantID starts at 0, so only a non-zero assignment to a new instance raises an event.
    ''' </summary>
    Public Overridable Property TenantID As Integer
        Get
            Return _tenantID
        End Get
        Set(value As Integer)
            ' For example, 0 to 5 raises TenantID, while 0 to 0 is silent.
            If _tenantID <> value Then
                _tenantID = value
                _items = Nothing
                OnPropertyChanged("TenantID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Long compare. 0 is the loaders' fallback here, not Long.MinValue.
    ''' </summary>
    Public Overridable Property NewLoyaltySchemeID As Long
        Get
            Return _newLoyaltySchemeID
        End Get
        Set(value As Long)
            ' For example, 0 to 3 raises NewLoyaltySchemeID. Assigning 0 to a loaded record that
            ' has no scheme is silent.
            If _newLoyaltySchemeID <> value Then
                _newLoyaltySchemeID = value
                _items = Nothing
                OnPropertyChanged("NewLoyaltySchemeID")
            End If
        End Set
    End Property

    Public Overridable Property NationalityId As Nullable(Of Integer)
        Get
            Return _nationalityId
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            ' A change means having a value to having none, having none to having a value, or one
            ' value to a different value. Equals is reached only when both sides have values, so
            ' it always compares two integers. For example, 5 to 5 is silent, while Nothing to 5
            ' and 5 to Nothing both raise NationalityId.
            If (((_nationalityId.HasValue = True)  _
                        AndAlso (Value.HasValue = False))  _
                        OrElse ((_nationalityId.HasValue = False)  _
                        AndAlso (Value.HasValue = True)))  _
                        OrElse ((_nationalityId.HasValue = True)  _
                        AndAlso (_nationalityId.Value.Equals(Value) = False)) Then
                ' The whole Nullable is stored, so assigning Nothing clears the value rather than
                ' storing 0.
                _nationalityId = Value
                _items = Nothing
                OnPropertyChanged("NationalityId")
            End If
        End Set
    End Property

    Public Overridable Property Nationality As String
        Get
            Return _nationality
        End Get
        Set
                ' Exact-text compare. Changing Nationality does not touch NationalityId.
                If (_nationality Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _nationality.Equals(value)) OrElse (value Is Nothing AndAlso _nationality IsNot Nothing) Then
                    _nationality = value
                    _items = Nothing
                    OnPropertyChanged("Nationality")
                End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same Ticks-only comparison as CustomerSince. Loaders and Empty use
    ''' MxConstants.DATETIME_NULL here.
    ''' </summary>
    Public Overridable Property LastUpdatedDate As DateTime
        Get
            Return _lastUpdatedDate
        End Get
        Set(ByVal value As DateTime)
            ' Ticks-only compare, like the other DateTime setters.
            If _lastUpdatedDate <> value Then
                _lastUpdatedDate = value
                _items = Nothing
                OnPropertyChanged("LastUpdatedDate")
            End If
        End Set
    End Property

    Public Overridable Property AlternateFirstName As String
        Get
            Return _alternateFirstName
        End Get
        Set(ByVal Value As String)
            ' Uses the same three-case null-aware comparison as CustomerName. Nothing, the
            ' fallback used by all loaders and by Empty, differs from "", so assigning "" to a
            ' freshly loaded record raises an event.
            If (_alternateFirstName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _alternateFirstName.Equals(Value)) OrElse (Value Is Nothing AndAlso _alternateFirstName IsNot Nothing) Then
                _alternateFirstName = Value
                _items = Nothing
                OnPropertyChanged("AlternateFirstName")
            End If
        End Set
    End Property

    Public Overridable Property AlternateLastName As String
        Get
            Return _alternateLastName
        End Get
        Set(ByVal Value As String)
            ' Same null-aware compare as AlternateFirstName. Every source leaves Nothing here, so
            ' "" raises an event on a freshly loaded record.
            If (_alternateLastName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _alternateLastName.Equals(Value)) OrElse (Value Is Nothing AndAlso _alternateLastName IsNot Nothing) Then
                _alternateLastName = Value
                _items = Nothing
                OnPropertyChanged("AlternateLastName")
            End If
        End Set
    End Property

    Public Overridable Property BirthdayFlag As Short
        Get
            Return _birthdayFlag
        End Get
        Set(ByVal value As Short)
            ' Short compare. The default 7 is set in the initialiser, the loaders and Empty, so
            ' assigning 7 to any of these raises no event.
            If _birthdayFlag <> value Then
                _birthdayFlag = value
                _items = Nothing
                OnPropertyChanged("BirthdayFlag")
            End If
        End Set
    End Property

    Public Overridable Property AgeRange As String
        Get
            Return _ageRange
        End Get
        Set(ByVal Value As String)
            ' Uses the same null-aware comparison as CustomerName. AgeRange stays Nothing in Empty
            ' and in the dictionary loader, unlike most other strings.
            If (_ageRange Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _ageRange.Equals(Value)) OrElse (Value Is Nothing AndAlso _ageRange IsNot Nothing) Then
                _ageRange = Value
                _items = Nothing
                OnPropertyChanged("AgeRange")
            End If
        End Set
    End Property

    Public Overridable Property HowHeardAboutID As Nullable(Of Integer)
        Get
            Return _howHeardAboutID
        End Get
        Set(ByVal Value As Nullable(Of Integer))
            ' Uses the same three-case Nullable comparison as NationalityId. Equals is reached
            ' only when both sides have values.
            If (((_howHeardAboutID.HasValue = True)  _
                        AndAlso (Value.HasValue = False))  _
                        OrElse ((_howHeardAboutID.HasValue = False)  _
                        AndAlso (Value.HasValue = True)))  _
                        OrElse ((_howHeardAboutID.HasValue = True)  _
                        AndAlso (_howHeardAboutID.Value.Equals(Value) = False)) Then
                _howHeardAboutID = Value
                _items = Nothing
                OnPropertyChanged("HowHeardAboutID")
            End If
        End Set
    End Property

    #End Region
End Class
