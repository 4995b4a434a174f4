' Provides two read-only views of an entity record: a name-to-value dictionary over its backing
' fields, and a shared instance whose properties all hold placeholder values. Items reads the
' private fields directly and builds the dictionary only on its first call. After that, the same
' dictionary object is returned to every caller. Empty works the other way round: it sets values
' through the public properties of one new Entity and caches that instance in a shared field. Any
' Entity, including Empty, fills its dictionary from whatever field values it holds when Items is
' first read.
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports RENVATEC.Utilities

Partial Public Class Entity
    Inherits EntityBase

    ''' <summary>
    ''' The attribute keeps the dictionary out of XML serialization. XmlSerializer cannot handle a
    ''' Dictionary, and every value in it is already carried by the entity's own properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()>
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once per instance and cached in _items. This getter never
            ' rebuilds it, so it is a snapshot taken at the first call rather than a live view.
            If _items Is Nothing Then
                ' The dictionary uses the default ordinal, case-sensitive string comparer. Lookups
                ' must match each key exactly as written below, including the lower-case
                ' "currentbalance" and "isactive" and the spelling "IncldeInPurchaseReports". Add
                ' throws ArgumentException on a duplicate key, so every key in this list must be
                ' unique.
                _items = New Dictionary(Of String, Object)()
                ' Value-type fields such as _entityID are boxed at this moment. If the field
                ' changes later, the dictionary still holds the old value.
                _items.Add("EntityID", _entityID)
                _items.Add("Entity", _entity)
                _items.Add("EntityTypeID", _entityTypeID)
                _items.Add("OwnerEntityID", _ownerEntityID)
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
                _items.Add("ReportsTo", _reportsTo)
                _items.Add("Style", _style)
                _items.Add("Class", _class)
                _items.Add("Status", _status)
                _items.Add("Territory", _territory)
                _items.Add("Ownership", _ownership)
                _items.Add("EntityOwnershipID", _entityOwnershipID)
                _items.Add("AreaManager", _areaManager)
                _items.Add("CurrentPeriod", _currentPeriod)
                _items.Add("Currency", _currency)
                _items.Add("TaxCode", _taxCode)
                _items.Add("ApplyTax_Product", _applyTax_Product)
                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("ABN", _aBN)
                _items.Add("LegalOwner", _legalOwner)
                _items.Add("FirstName", _firstName)
                _items.Add("LastName", _lastName)
                _items.Add("Contact_Phone", _contact_Phone)
                _items.Add("Contact_Fax", _contact_Fax)
                _items.Add("Contact_Email", _contact_Email)
                _items.Add("Contact_Mobile", _contact_Mobile)
                _items.Add("FirstName1", _firstName1)
                _items.Add("LastName1", _lastName1)
                _items.Add("Contact_Phone1", _contact_Phone1)
                _items.Add("Contact_Fax1", _contact_Fax1)
                _items.Add("Contact_Email1", _contact_Email1)
                _items.Add("Contact_Mobile1", _contact_Mobile1)
                _items.Add("FirstName2", _firstName2)
                _items.Add("LastName2", _lastName2)
                _items.Add("Contact_Phone2", _contact_Phone2)
                _items.Add("Contact_Fax2", _contact_Fax2)
                _items.Add("Contact_Email2", _contact_Email2)
                _items.Add("Contact_Mobile2", _contact_Mobile2)
                _items.Add("FirstName3", _firstName3)
                _items.Add("LastName3", _lastName3)
                _items.Add("Contact_Phone3", _contact_Phone3)
                _items.Add("Contact_Fax3", _contact_Fax3)
                _items.Add("Contact_Email3", _contact_Email3)
                _items.Add("Contact_Mobile3", _contact_Mobile3)
                _items.Add("OpenDate", _openDate)
                _items.Add("CloseDate", _closeDate)
                _items.Add("DistributorID", _distributorID)
                _items.Add("ForecastNewStoreEstimateType", _forecastNewStoreEstimateType)
                _items.Add("ForecastSimilarStoreID", _forecastSimilarStoreID)
                _items.Add("ForecastNewStorePercent", _forecastNewStorePercent)
                _items.Add("ForecastStoreForecastPercent", _forecastStoreForecastPercent)
                _items.Add("LocationID", _locationID)
                _items.Add("SiteType", _siteType)
                _items.Add("ReturnType", _returnType)
                _items.Add("PerformForecast", _performForecast)
                _items.Add("RoyaltyModel", _royaltyModel)
                _items.Add("PrincipalRoyalty", _principalRoyalty)
                _items.Add("PayNote", _payNote)
                _items.Add("PayFeesInstruction", _payFeesInstruction)
                _items.Add("PayAdFundInstruction", _payAdFundInstruction)
                _items.Add("IncludeInStoreSales", _includeInStoreSales)
                ' Key and field share the spelling "IncldeInPurchaseReports". Code that looks up
                ' "IncludeInPurchaseReports" will not find this entry.
                _items.Add("IncldeInPurchaseReports", _incldeInPurchaseReports)
                _items.Add("IncludeInBudgetReports", _includeInBudgetReports)
                _items.Add("IncludeInManageReports", _includeInManageReports)
                _items.Add("UseGPManager", _useGPManager)
                _items.Add("UseSpeedOfService", _useSpeedOfService)
                _items.Add("OpenTime", _openTime)
                _items.Add("CloseTime", _closeTime)
                _items.Add("OpenSegment", _openSegment)
                _items.Add("CloseSegment", _closeSegment)
                _items.Add("StoreTitle", _storeTitle)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("KPICOGS", _kPICOGS)
                _items.Add("DefaultAccountLinkID", _defaultAccountLinkID)
                _items.Add("GLAssignmentCode", _gLAssignmentCode)
                _items.Add("GLCostCentreCode", _gLCostCentreCode)
                _items.Add("AccSystemID", _accSystemID)
                _items.Add("PurchaseJournal", _purchaseJournal)
                _items.Add("PayrollCompanyID", _payrollCompanyID)
                _items.Add("PayrollDivisionID", _payrollDivisionID)
                _items.Add("PayrollDepartmentID", _payrollDepartmentID)
                _items.Add("TimeZoneOffsetHours", _timeZoneOffsetHours)
                _items.Add("LanguageId", _languageId)
                _items.Add("QuatroID", _quatroID)
                _items.Add("LongDateFormat", _longDateFormat)
                _items.Add("ShortDateFormat", _shortDateFormat)
                ' These two keys are lower-case, unlike the rest, because they copy the field
                ' names as they stand. A case-sensitive lookup for "CurrentBalance" or "IsActive"
                ' fails.
                _items.Add("currentbalance", _currentbalance)
                _items.Add("isactive", _isactive)
                _items.Add("DefaultStoreFloat", _defaultStoreFloat)
                _items.Add("DefaultRegisterFloat", _defaultRegisterFloat)
                _items.Add("TargetStoreFloat", _targetStoreFloat)
                _items.Add("NumberOfRegisterFloats", _numberOfRegisterFloats)
                _items.Add("OrderRouting", _orderRouting)
                _items.Add("CultureID", _cultureID)
                _items.Add("WebSiteID", _webSiteID)
                _items.Add("StoreChangeFund", _storeChangeFund)
                _items.Add("ExportStartDate", _exportStartDate)
                _items.Add("DefaultStoreTotalFloat", _defaultStoreTotalFloat)
                _items.Add("OverTimeThreshold", _overTimeThreshold)
                _items.Add("OverTimeRate", _overTimeRate)
                _items.Add("HolidayRate", _holidayRate)
                _items.Add("TaxRate", _taxRate)
                _items.Add("DMRRate", _dMRRate)
                _items.Add("SkinId", _skinId)
                _items.Add("VendorID", _vendorID)
                _items.Add("GLN", _gLN)
                _items.Add("IsFeeTaxable", _isFeeTaxable)
                _items.Add("LabourZoneTypeID", _labourZoneTypeID)
                _items.Add("Description2", _description2)
                _items.Add("GrossArea", _grossArea)
                _items.Add("SellingArea", _sellingArea)
                _items.Add("TempCloseDate", _tempCloseDate)
                _items.Add("ReopenDate", _reopenDate)
                _items.Add("TrafficCounterID", _trafficCounterID)
                _items.Add("TestMarketID", _testMarketID)
                _items.Add("CalendarID", _calendarID)
                _items.Add("ViewRightsEntityID", _viewRightsEntityID)
                _items.Add("StoreEmail", _storeEmail)
                _items.Add("Latitude", _latitude)
                _items.Add("Longitude", _longitude)
                _items.Add("TimeZone", _timeZone)
                _items.Add("ACN", _aCN)
                _items.Add("StoreIPAddress", _storeIPAddress)
                _items.Add("LiveStatus", _liveStatus)
                _items.Add("PromotionPathID", _promotionPathID)
                _items.Add("GlobalStoreNumber", _globalStoreNumber)
                _items.Add("EquipmentTypeID", _equipmentTypeID)
                _items.Add("OutdoorArea", _outdoorArea)
                _items.Add("OutdoorSeats", _outdoorSeats)
                _items.Add("IndoorArea", _indoorArea)
                _items.Add("IndoorSeats", _indoorSeats)
                _items.Add("MeetingTables", _meetingTables)
                _items.Add("GeographicCityID", _geographicCityID)
                _items.Add("PreferredDistributionCenterID", _preferredDistributionCenterID)
                ' This is the last entry. A field added to the entity appears in the dictionary
                ' only if a line for it is added here, and it gets a placeholder in Empty only if
                ' it is also assigned below.
                _items.Add("NotificationCultureID", _notificationCultureID)
            End If

            ' The same Dictionary object comes back on every call. A caller that adds, removes or
            ' changes entries alters what every later caller of Items on this instance sees.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' The property is Shared and declared Shadows, so it hides any Empty member inherited from
    ''' EntityBase. Code that names Entity.Empty gets this Entity-typed placeholder, while code that
    ''' names EntityBase.Empty gets the base member.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As Entity
        Get
            ' The placeholder is created on the first call and held in the shared field _empty.
            ' All later calls reuse that one instance for the life of the application domain.
            If _empty Is Nothing Then
                ' The instance starts from the parameterless constructor. Every property assigned
                ' below then overrides whatever that constructor set.
                Dim emptyInstance As New Entity()

                ' Most values follow a fixed pattern: strings get String.Empty, numeric IDs get
                ' the MinValue of their own type, and dates get MxConstants.DATETIME_NULL. Code
                ' can then test a property against these values to see whether it was ever set.
                With emptyInstance
                    ' EntityID uses Int64.MinValue, which is -9223372036854775808.
                    .EntityID = Int64.MinValue
                    .Entity = String.Empty
                    .EntityTypeID = Int64.MinValue
                    .OwnerEntityID = Int64.MinValue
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
                    .ReportsTo = Int64.MinValue
                    .Style = String.Empty
                    .Class = String.Empty
                    .Status = String.Empty
                    .Territory = String.Empty
                    .Ownership = String.Empty
                    ' The MinValue follows each property's type, so the sentinel differs from
                    ' field to field. EntityOwnershipID gets Integer.MinValue (-2147483648), while
                    ' EntityID gets Int64.MinValue (-9223372036854775808). A check for "unset"
                    ' must compare against the matching type's MinValue.
                    .EntityOwnershipID = Integer.MinValue
                    .AreaManager = String.Empty
                    .CurrentPeriod = Int64.MinValue
                    .Currency = Int64.MinValue
                    ' TaxCode takes Int16.MinValue, which is -32768. SkinId below takes the same
                    ' value.
                    .TaxCode = Int16.MinValue
                    .ApplyTax_Product = Integer.MinValue
                    .FiscalYear = Int64.MinValue
                    .ABN = String.Empty
                    .LegalOwner = String.Empty
                    .FirstName = String.Empty
                    .LastName = String.Empty
                    .Contact_Phone = String.Empty
                    .Contact_Fax = String.Empty
                    .Contact_Email = String.Empty
                    .Contact_Mobile = String.Empty
                    .FirstName1 = String.Empty
                    .LastName1 = String.Empty
                    .Contact_Phone1 = String.Empty
                    .Contact_Fax1 = String.Empty
                    .Contact_Email1 = String.Empty
                    .Contact_Mobile1 = String.Empty
                    .FirstName2 = String.Empty
                    .LastName2 = String.Empty
                    .Contact_Phone2 = String.Empty
                    .Contact_Fax2 = String.Empty
                    .Contact_Email2 = String.Empty
                    .Contact_Mobile2 = String.Empty
                    .FirstName3 = String.Empty
                    .LastName3 = String.Empty
                    .Contact_Phone3 = String.Empty
                    .Contact_Fax3 = String.Empty
                    .Contact_Email3 = String.Empty
                    .Contact_Mobile3 = String.Empty
                    ' Dates use MxConstants.DATETIME_NULL rather than a MinValue, so date checks
                    ' must compare against that constant.
                    .OpenDate = MxConstants.DATETIME_NULL
                    .CloseDate = MxConstants.DATETIME_NULL
                    .DistributorID = Int64.MinValue
                    .ForecastNewStoreEstimateType = String.Empty
                    .ForecastSimilarStoreID = Int64.MinValue
                    ' Doubles get Double.MinValue, about -1.797E+308. Arithmetic on an unset value
                    ' therefore gives huge negative results rather than zero.
                    .ForecastNewStorePercent = Double.MinValue
                    .ForecastStoreForecastPercent = Double.MinValue
                    .LocationID = Int64.MinValue
                    .SiteType = String.Empty
                    .ReturnType = String.Empty
                    .PerformForecast = Integer.MinValue
                    .RoyaltyModel = String.Empty
                    .PrincipalRoyalty = Double.MinValue
                    .PayNote = Integer.MinValue
                    .PayFeesInstruction = String.Empty
                    .PayAdFundInstruction = String.Empty
                    .IncludeInStoreSales = Integer.MinValue
                    .IncldeInPurchaseReports = Integer.MinValue
                    .IncludeInBudgetReports = Integer.MinValue
                    .IncludeInManageReports = Integer.MinValue
                    .UseGPManager = Integer.MinValue
                    .UseSpeedOfService = Integer.MinValue
                    .OpenTime = String.Empty
                    .CloseTime = String.Empty
                    .OpenSegment = Integer.MinValue
                    .CloseSegment = Integer.MinValue
                    .StoreTitle = String.Empty
                    .StoreNumber = String.Empty
                    .KPICOGS = Integer.MinValue
                    .DefaultAccountLinkID = Int64.MinValue
                    .GLAssignmentCode = String.Empty
                    .GLCostCentreCode = String.Empty
                    .AccSystemID = Int64.MinValue
                    ' PurchaseJournal gets 0 instead of a MinValue. A MinValue test therefore
                    ' cannot tell an unset journal from a real zero.
                    .PurchaseJournal = 0
                    .PayrollCompanyID = String.Empty
                    .PayrollDivisionID = String.Empty
                    .PayrollDepartmentID = String.Empty
                    .TimeZoneOffsetHours = Double.MinValue
                    .LanguageId = Integer.MinValue
                    .QuatroID = String.Empty
                    .LongDateFormat = String.Empty
                    .ShortDateFormat = String.Empty
                    .currentbalance = Double.MinValue
                    ' Boolean fields such as isactive and IsFeeTaxable have no sentinel. False
                    ' here cannot be told apart from a genuine False.
                    .isactive = False
                    ' The float amounts use Decimal.MinValue, about -7.9E+28.
                    ' DefaultStoreTotalFloat and StoreChangeFund are Double-based, so they use
                    ' Double.MinValue instead.
                    .DefaultStoreFloat = Decimal.MinValue
                    .DefaultRegisterFloat = Decimal.MinValue
                    .TargetStoreFloat = Decimal.MinValue
                    .NumberOfRegisterFloats = Integer.MinValue
                    .OrderRouting = String.Empty
                    .CultureID = Int64.MinValue
                    .WebSiteID = Integer.MinValue
                    .StoreChangeFund = Double.MinValue
                    .ExportStartDate = MxConstants.DATETIME_NULL
                    .DefaultStoreTotalFloat = Double.MinValue
                    ' These five properties get concrete numbers rather than sentinels: 40, 1.5,
                    ' 2, 0 and 0.05. An entity copied from Empty starts with these values, and a
                    ' test against MinValue will not report them as unset.
                    .OverTimeThreshold = 40
                    .OverTimeRate = 1.5
                    .HolidayRate = 2
                    .TaxRate = 0
                    .DMRRate = 0.05
                    .SkinId = Int16.MinValue
                    .VendorID = Int64.MinValue
                    .GLN = String.Empty
                    .IsFeeTaxable = False
                    .LabourZoneTypeID = Integer.MinValue
                    .Description2 = String.Empty
                    .GrossArea = Integer.MinValue
                    .SellingArea = Integer.MinValue
                    .TempCloseDate = MxConstants.DATETIME_NULL
                    .ReopenDate = MxConstants.DATETIME_NULL
                    .TrafficCounterID = Integer.MinValue
                    .TestMarketID = Integer.MinValue
                    ' Assigning Nothing gives the property type's default value. That is Nothing
                    ' for a reference or nullable type, and zero or False for a plain value type.
                    ' The resulting sentinel therefore depends on how CalendarID is declared.
                    .CalendarID = Nothing
                    .ViewRightsEntityID = Int64.MinValue
                    .StoreEmail = String.Empty
                    .Latitude = Decimal.MinValue
                    .Longitude = Decimal.MinValue
                    .TimeZone = String.Empty
                    .ACN = String.Empty
                    .StoreIPAddress = String.Empty
                    ' LiveStatus gets 0, the same as a real zero, not a MinValue.
                    .LiveStatus = 0
                    .PromotionPathID = Int64.MinValue
                    .GlobalStoreNumber = String.Empty
                    ' These eight properties are assigned Nothing and follow the same type-default
                    ' rule as CalendarID.
                    .EquipmentTypeID = Nothing
                    .OutdoorArea = Nothing
                    .OutdoorSeats = Nothing
                    .IndoorArea = Nothing
                    .IndoorSeats = Nothing
                    .MeetingTables = Nothing
                    .GeographicCityID = Nothing
                    .PreferredDistributionCenterID = Nothing
                    ' NotificationCultureID goes back to the Int64.MinValue pattern, unlike the
                    ' Nothing-valued properties just above it.
                    .NotificationCultureID = Int64.MinValue
                End With
                ' The shared field is assigned only after every property has been set. Until then
                ' the instance is held in a local variable, so callers of Empty never receive a
                ' partly filled placeholder.
                _empty = emptyInstance
            End If

            ' The same instance is returned to every caller. Its properties can be set, so any
            ' code that changes Empty changes the placeholder for all later users. Its Items
            ' dictionary is also cached after its first read.
            Return _empty
        End Get
    End Property

End Class
