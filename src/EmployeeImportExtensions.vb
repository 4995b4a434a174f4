#Region " Imports "
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports Brinofen.Common.Utilities
Imports System.Collections
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper
#End Region

Partial Public Class EmployeeImport
#Region " Methods "
  ''' <summary>
  ''' Built once and shared by every caller, so changes made through the returned object are seen
  ''' by all later callers. Text is String.Empty rather than Nothing and IDs use the Long.MinValue
  ''' sentinel, so the fields differ from a plain New EmployeeImport, whose fields start as
  ''' Nothing and zero. Each assignment goes through its setter, which raises a change
  ''' notification on this shared object.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As EmployeeImport
    Get
      ' The first read builds the instance and later reads return it. The check is not locked, so
      ' two threads reading at the same moment can each build an instance, and the last assignment
      ' wins.
      If _empty Is Nothing Then
        ' The instance is filled in a local variable and published to _empty only after all 56
        ' assignments. A read through _empty never sees a half-filled object from this path.
        Dim emptyInstance As New EmployeeImport
        With emptyInstance
          .EmployeeNumber = String.Empty
          .StoreNumber = String.Empty
          .Title = String.Empty
          .FirstName = String.Empty
          .MiddleName = String.Empty
          .LastName = String.Empty
          ' DATE_NULL comes from MxConstants and is used for both dates, so a date field equal to
          ' it means no date was given.
          .DateOfBirth = MxConstants.DATE_NULL
          .DateHired = MxConstants.DATE_NULL
          .Address1 = String.Empty
          .Address2 = String.Empty
          .City = String.Empty
          .State = String.Empty
          .Postcode = String.Empty
          .Country = String.Empty
          .PrimaryJob = String.Empty
          ' Setting Decimal.MinValue over the default zero raises a change. In the same way, each
          ' String.Empty, Long.MinValue and Double.MinValue assignment here notifies once.
          .PrimaryPayRate = Decimal.MinValue
          .EmployeeType = String.Empty
          .Status = String.Empty
          .PosID = String.Empty
          .EntityID = Long.MinValue
          .EntityTypeID = Long.MinValue
          .EmployeeID = Long.MinValue
          .UserID = Long.MinValue
          .UserEntityID = Long.MinValue
          .UserName = String.Empty
          .PrimaryJobID = Long.MinValue
          .CountryID = String.Empty
          .Telephone = String.Empty
          .Mobile = String.Empty
          .UserEmail = String.Empty
          .PosPswd = String.Empty
          .IposPosSecurity = String.Empty
          ' The eight Boolean assignments write False over a default False. They pass no setter
          ' test and raise no notifications.
          .IposAdministrator = False
          .IposEagleDriver = False
          .Operation = String.Empty
          .IsSalaried = False
          .BaseHours = Double.MinValue
          .SocialSecurityNumber = String.Empty
          .POSClockId = String.Empty
          .UseSystemEmployeeIdAsEmployeeNumber = False
          .Gender = String.Empty
          .EmergencyContact = String.Empty
          .EmergencyRelationship = String.Empty
          .EmergencyPhone = String.Empty
          .EmergencyMobile = String.Empty
          .PrimarySchedulePayScaleType = String.Empty
          .PrimarySchedulePayScaleTypeID = Long.MinValue
          .Password = String.Empty
          ' GlobalPayRate and AnnualSalary have no value on a new instance, so assigning Nothing
          ' passes neither clause and leaves the field and _items untouched.
          .GlobalPayRate = Nothing
          .AnnualSalary = Nothing
          .AllowBlankPassword = False
          .RemoveUnassignedEntities = False
          .EmployeeIsOperator = False
          .IsDFLStoreEmployee = False
          .PersonID = Long.MinValue
          .OperatorId = Long.MinValue
        End With
        ' Assigned last, after every setter has run. If a setter throws, _empty stays Nothing and
        ' the next read starts over.
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property

  ''' <summary>
  ''' XmlIgnore keeps XmlSerializer away from Items. XmlSerializer cannot handle Dictionary members,
  ''' so serializing the class would fail without this attribute.
  ''' </summary>
  <XmlIgnore()> _
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
    Get
      ' Snapshot of the field values keyed by property name, built on first read and kept until
      ' a setter clears _items. It holds the values as they were when built; value-type fields
      ' are stored as boxed copies.
      If _items Is Nothing Then
        ' Each of the 56 keys is added once. Dictionary.Add throws on a duplicate key, so a copied
        ' line with an unchanged key breaks the first Items read.
        _items = New Dictionary(Of String, Object)
        _items.Add("EmployeeNumber", _employeeNumber)
        _items.Add("StoreNumber", _storeNumber)
        _items.Add("Title", _title)
        _items.Add("FirstName", _firstName)
        _items.Add("MiddleName", _middleName)
        _items.Add("LastName", _lastName)
        ' Date, Decimal, Long, Double and Boolean fields are boxed as they are added. Later setter
        ' calls change the field, not the boxed copy, which is why every setter clears _items.
        _items.Add("DateOfBirth", _dateOfBirth)
        _items.Add("DateHired", _dateHired)
        _items.Add("Address1", _address1)
        _items.Add("Address2", _address2)
        _items.Add("City", _city)
        _items.Add("State", _state)
        _items.Add("Postcode", _postcode)
        _items.Add("Country", _country)
        _items.Add("PrimaryJob", _primaryJob)
        _items.Add("PrimaryPayRate", _primaryPayRate)
        _items.Add("EmployeeType", _employeeType)
        _items.Add("Status", _status)
        _items.Add("PosID", _posID)
        _items.Add("EntityID", _entityID)
        _items.Add("EntityTypeID", _entityTypeID)
        _items.Add("EmployeeID", _employeeID)
        _items.Add("UserID", _userID)
        _items.Add("UserEntityID", _userEntityID)
        _items.Add("UserName", _userName)
        _items.Add("PrimaryJobID", _primaryJobID)
        _items.Add("CountryID", _countryID)
        _items.Add("Telephone", _telephone)
        _items.Add("Mobile", _mobile)
        _items.Add("UserEmail", _userEmail)
        _items.Add("PosPswd", _posPswd)
        _items.Add("IposPosSecurity", _iposPosSecurity)
        _items.Add("IposAdministrator", _iposAdministrator)
        _items.Add("IposEagleDriver", _iposEagleDriver)
        _items.Add("Operation", _operation)
        _items.Add("IsSalaried", _isSalaried)
        _items.Add("BaseHours", _baseHours)
        _items.Add("SocialSecurityNumber", _socialSecurityNumber)
        _items.Add("POSClockId", _pOSClockId)
        _items.Add("UseSystemEmployeeIdAsEmployeeNumber", _useSystemEmployeeIdAsEmployeeNumber)
        _items.Add("Gender", _gender)
        _items.Add("EmergencyContact", _emergencyContact)
        _items.Add("EmergencyRelationship", _emergencyRelationship)
        _items.Add("EmergencyPhone", _emergencyPhone)
        _items.Add("EmergencyMobile", _emergencyMobile)
        _items.Add("PrimarySchedulePayScaleType", _primarySchedulePayScaleType)
        _items.Add("PrimarySchedulePayScaleTypeID", _primarySchedulePayScaleTypeID)
        _items.Add("Password", _password)
        ' A Nullable with no value boxes to Nothing, so the entry exists with a Nothing value. A
        ' Nullable with a value boxes to a plain Decimal.
        _items.Add("GlobalPayRate", _globalPayRate)
        _items.Add("AnnualSalary", _annualSalary)
        _items.Add("AllowBlankPassword", _allowBlankPassword)
        _items.Add("RemoveUnassignedEntities", _removeUnassignedEntities)
        _items.Add("EmployeeIsOperator", _employeeIsOperator)
        _items.Add("IsDFLStoreEmployee", _isDFLStoreEmployee)
        _items.Add("PersonID", _personID)
        _items.Add("OperatorId", _operatorId)
      End If
      ' The cached dictionary itself is returned. A caller that adds or changes entries alters
      ' what later reads see until a setter clears the cache. Keys use the default case-sensitive
      ' comparer, so "posid" does not find "PosID".
      Return _items
    End Get
  End Property
  ''' <summary>
  ''' Properties are looked up by name as strings. GetProperty returns Nothing for a name with no
  ''' public property, so a renamed property must be renamed here and in the Items keys too. The
  ''' order here follows the order of the fields.
  ''' </summary>
  Public Shared Function PropertyInformation() As PropertyInfoCollection
    ' Reflection runs on every call and a new collection is built each time. Callers get separate
    ' collections and do not share one.
    Dim result As New PropertyInfoCollection
    Dim importType As Type = GetType(EmployeeImport)
    ' GetProperty with only a name finds public properties by exact, case-sensitive match. A
    ' misspelled name gives Nothing, which is added to the collection as it stands.
    result.Add(importType.GetProperty("EmployeeNumber"))
    result.Add(importType.GetProperty("StoreNumber"))
    result.Add(importType.GetProperty("Title"))
    result.Add(importType.GetProperty("FirstName"))
    result.Add(importType.GetProperty("MiddleName"))
    result.Add(importType.GetProperty("LastName"))
    result.Add(importType.GetProperty("DateOfBirth"))
    result.Add(importType.GetProperty("DateHired"))
    result.Add(importType.GetProperty("Address1"))
    result.Add(importType.GetProperty("Address2"))
    result.Add(importType.GetProperty("City"))
    result.Add(importType.GetProperty("State"))
    result.Add(importType.GetProperty("Postcode"))
    result.Add(importType.GetProperty("Country"))
    result.Add(importType.GetProperty("PrimaryJob"))
    result.Add(importType.GetProperty("PrimaryPayRate"))
    result.Add(importType.GetProperty("EmployeeType"))
    result.Add(importType.GetProperty("Status"))
    result.Add(importType.GetProperty("PosID"))
    result.Add(importType.GetProperty("EntityID"))
    result.Add(importType.GetProperty("EntityTypeID"))
    result.Add(importType.GetProperty("EmployeeID"))
    result.Add(importType.GetProperty("UserID"))
    result.Add(importType.GetProperty("UserEntityID"))
    result.Add(importType.GetProperty("UserName"))
    result.Add(importType.GetProperty("PrimaryJobID"))
    result.Add(importType.GetProperty("CountryID"))
    result.Add(importType.GetProperty("Telephone"))
    result.Add(importType.GetProperty("Mobile"))
    result.Add(importType.GetProperty("UserEmail"))
    result.Add(importType.GetProperty("PosPswd"))
    result.Add(importType.GetProperty("IposPosSecurity"))
    result.Add(importType.GetProperty("IposAdministrator"))
    result.Add(importType.GetProperty("IposEagleDriver"))
    result.Add(importType.GetProperty("Operation"))
    result.Add(importType.GetProperty("IsSalaried"))
    result.Add(importType.GetProperty("BaseHours"))
    result.Add(importType.GetProperty("SocialSecurityNumber"))
    result.Add(importType.GetProperty("POSClockId"))
    result.Add(importType.GetProperty("UseSystemEmployeeIdAsEmployeeNumber"))
    result.Add(importType.GetProperty("Gender"))
    result.Add(importType.GetProperty("EmergencyContact"))
    result.Add(importType.GetProperty("EmergencyRelationship"))
    result.Add(importType.GetProperty("EmergencyPhone"))
    result.Add(importType.GetProperty("EmergencyMobile"))
    result.Add(importType.GetProperty("PrimarySchedulePayScaleType"))
    result.Add(importType.GetProperty("PrimarySchedulePayScaleTypeID"))
    result.Add(importType.GetProperty("Password"))
    result.Add(importType.GetProperty("GlobalPayRate"))
    result.Add(importType.GetProperty("AnnualSalary"))
    result.Add(importType.GetProperty("AllowBlankPassword"))
    result.Add(importType.GetProperty("RemoveUnassignedEntities"))
    result.Add(importType.GetProperty("EmployeeIsOperator"))
    result.Add(importType.GetProperty("IsDFLStoreEmployee"))
    result.Add(importType.GetProperty("PersonID"))
    result.Add(importType.GetProperty("OperatorId"))
    ' The collection holds 56 entries, one per field, in field order. Code that pairs these
    ' entries with Items values by position depends on that order.
    Return result
  End Function
  ''' <summary>
  ''' Returns the same list as PropertyInformation, so the reader mapping and the general property
  ''' list always match.
  ''' </summary>
  Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
    ' Each call still builds a new collection through PropertyInformation. Changing that method
    ' changes this result too.
    Return PropertyInformation()
  End Function

#End Region
End Class
