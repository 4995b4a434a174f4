' Builds an Entity from the current row of an IDataReader by copying each named column into its
' private field through DataHelper.TryGetValueFromReader. Each call passes a default that fixes
' the generic type argument by inference and is the value the field holds when the row gives none:
' MinValue constants for most numbers, Nothing for strings, MxConstants.DATETIME_NULL for dates,
' and Nothing-valued Nullable types for a group of optional numbers. The constructor never calls
' Read, so the caller must position the reader on a row first. The reader is closed only when the
' caller asks for it.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports Brinofen.Configuration
Imports System.Web
Imports System.Messaging

Partial Public Class Entity
    Inherits EntityBase

#Region " Fields "


#End Region

#Region " Constructors "

    ''' <summary>
    ''' Populates the object based on the data reader provided
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Long.MinValue makes the call return Long, and an EntityID equal to Long.MinValue means
        ' the row gave no ID rather than naming a real key.
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        ' A bare Nothing has no type for the generic call to infer from. CType(Nothing, String)
        ' makes it return String, and the field stays Nothing, not an empty string, when the
        ' column is missing or null.
        _entity = DataHelper.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
        _entityTypeID = DataHelper.TryGetValueFromReader(reader, "EntityTypeID", Long.MinValue)
        ' Reference IDs such as OwnerEntityID and ReportsTo follow the EntityID pattern, with
        ' Long.MinValue standing for an absent link.
        _ownerEntityID = DataHelper.TryGetValueFromReader(reader, "OwnerEntityID", Long.MinValue)
        _address1 = DataHelper.TryGetValueFromReader(reader, "Address1", CType(Nothing, String))
        _address2 = DataHelper.TryGetValueFromReader(reader, "Address2", CType(Nothing, String))
        _city = DataHelper.TryGetValueFromReader(reader, "City", CType(Nothing, String))
        _state = DataHelper.TryGetValueFromReader(reader, "State", CType(Nothing, String))
        _postCode = DataHelper.TryGetValueFromReader(reader, "PostCode", CType(Nothing, String))
        _country = DataHelper.TryGetValueFromReader(reader, "Country", CType(Nothing, String))
        _telephone = DataHelper.TryGetValueFromReader(reader, "Telephone", CType(Nothing, String))
        _fax = DataHelper.TryGetValueFromReader(reader, "Fax", CType(Nothing, String))
        ' The mailing address columns are read independently of Address1 through Country, so one
        ' set can be filled while the other stays Nothing.
        _mailAddress1 = DataHelper.TryGetValueFromReader(reader, "MailAddress1", CType(Nothing, String))
        _mailAddress2 = DataHelper.TryGetValueFromReader(reader, "MailAddress2", CType(Nothing, String))
        _mailCity = DataHelper.TryGetValueFromReader(reader, "MailCity", CType(Nothing, String))
        _mailState = DataHelper.TryGetValueFromReader(reader, "MailState", CType(Nothing, String))
        _mailPostCode = DataHelper.TryGetValueFromReader(reader, "MailPostCode", CType(Nothing, String))
        _mailCountry = DataHelper.TryGetValueFromReader(reader, "MailCountry", CType(Nothing, String))
        ' ReportsTo is a Long reference, unlike the string fields around it, so an absent value
        ' gives Long.MinValue.
        _reportsTo = DataHelper.TryGetValueFromReader(reader, "ReportsTo", Long.MinValue)
        _style = DataHelper.TryGetValueFromReader(reader, "Style", CType(Nothing, String))
        _class = DataHelper.TryGetValueFromReader(reader, "Class", CType(Nothing, String))
        _status = DataHelper.TryGetValueFromReader(reader, "Status", CType(Nothing, String))
        _territory = DataHelper.TryGetValueFromReader(reader, "Territory", CType(Nothing, String))
        _ownership = DataHelper.TryGetValueFromReader(reader, "Ownership", CType(Nothing, String))
        ' Integer.MinValue keeps the type argument Integer, matching the field and the value
        ' New() sets.
        _entityOwnershipID = DataHelper.TryGetValueFromReader(reader, "EntityOwnershipID", Integer.MinValue)
        _areaManager = DataHelper.TryGetValueFromReader(reader, "AreaManager", CType(Nothing, String))
        _currentPeriod = DataHelper.TryGetValueFromReader(reader, "CurrentPeriod", Long.MinValue)
        _currency = DataHelper.TryGetValueFromReader(reader, "Currency", Long.MinValue)
        ' Short.MinValue makes the inferred type Short, so the result fits a Short field without
        ' narrowing.
        _taxCode = DataHelper.TryGetValueFromReader(reader, "TaxCode", Short.MinValue)
        ' Flags like this one and the Include and Use columns below are read as Integer rather
        ' than Boolean. Besides whatever values the column holds, Integer.MinValue marks a row
        ' that gave none.
        _applyTax_Product = DataHelper.TryGetValueFromReader(reader, "ApplyTax_Product", Integer.MinValue)
        _fiscalYear = DataHelper.TryGetValueFromReader(reader, "FiscalYear", Long.MinValue)
        _aBN = DataHelper.TryGetValueFromReader(reader, "ABN", CType(Nothing, String))
        _legalOwner = DataHelper.TryGetValueFromReader(reader, "LegalOwner", CType(Nothing, String))
        ' The unnumbered contact block and blocks 1, 2 and 3 read the same six column kinds. A
        ' further block needs six more calls whose column names follow the same suffix pattern.
        _firstName = DataHelper.TryGetValueFromReader(reader, "FirstName", CType(Nothing, String))
        _lastName = DataHelper.TryGetValueFromReader(reader, "LastName", CType(Nothing, String))
        _contact_Phone = DataHelper.TryGetValueFromReader(reader, "Contact_Phone", CType(Nothing, String))
        _contact_Fax = DataHelper.TryGetValueFromReader(reader, "Contact_Fax", CType(Nothing, String))
        _contact_Email = DataHelper.TryGetValueFromReader(reader, "Contact_Email", CType(Nothing, String))
        _contact_Mobile = DataHelper.TryGetValueFromReader(reader, "Contact_Mobile", CType(Nothing, String))
        _firstName1 = DataHelper.TryGetValueFromReader(reader, "FirstName1", CType(Nothing, String))
        _lastName1 = DataHelper.TryGetValueFromReader(reader, "LastName1", CType(Nothing, String))
        _contact_Phone1 = DataHelper.TryGetValueFromReader(reader, "Contact_Phone1", CType(Nothing, String))
        _contact_Fax1 = DataHelper.TryGetValueFromReader(reader, "Contact_Fax1", CType(Nothing, String))
        _contact_Email1 = DataHelper.TryGetValueFromReader(reader, "Contact_Email1", CType(Nothing, String))
        _contact_Mobile1 = DataHelper.TryGetValueFromReader(reader, "Contact_Mobile1", CType(Nothing, String))
        _firstName2 = DataHelper.TryGetValueFromReader(reader, "FirstName2", CType(Nothing, String))
        _lastName2 = DataHelper.TryGetValueFromReader(reader, "LastName2", CType(Nothing, String))
        _contact_Phone2 = DataHelper.TryGetValueFromReader(reader, "Contact_Phone2", CType(Nothing, String))
        _contact_Fax2 = DataHelper.TryGetValueFromReader(reader, "Contact_Fax2", CType(Nothing, String))
        _contact_Email2 = DataHelper.TryGetValueFromReader(reader, "Contact_Email2", CType(Nothing, String))
        _contact_Mobile2 = DataHelper.TryGetValueFromReader(reader, "Contact_Mobile2", CType(Nothing, String))
        _firstName3 = DataHelper.TryGetValueFromReader(reader, "FirstName3", CType(Nothing, String))
        _lastName3 = DataHelper.TryGetValueFromReader(reader, "LastName3", CType(Nothing, String))
        _contact_Phone3 = DataHelper.TryGetValueFromReader(reader, "Contact_Phone3", CType(Nothing, String))
        _contact_Fax3 = DataHelper.TryGetValueFromReader(reader, "Contact_Fax3", CType(Nothing, String))
        _contact_Email3 = DataHelper.TryGetValueFromReader(reader, "Contact_Email3", CType(Nothing, String))
        _contact_Mobile3 = DataHelper.TryGetValueFromReader(reader, "Contact_Mobile3", CType(Nothing, String))
        ' The constant's declared type decides the generic type here. An absent OpenDate is
        ' recognised by comparing with MxConstants.DATETIME_NULL, not by assuming any particular
        ' date value.
        _openDate = DataHelper.TryGetValueFromReader(reader, "OpenDate", MxConstants.DATETIME_NULL)
        _closeDate = DataHelper.TryGetValueFromReader(reader, "CloseDate", MxConstants.DATETIME_NULL)
        _distributorID = DataHelper.TryGetValueFromReader(reader, "DistributorID", Long.MinValue)
        _forecastNewStoreEstimateType = DataHelper.TryGetValueFromReader(reader, "ForecastNewStoreEstimateType", CType(Nothing, String))
        _forecastSimilarStoreID = DataHelper.TryGetValueFromReader(reader, "ForecastSimilarStoreID", Long.MinValue)
        ' Double.MinValue is the absent marker for these percentages. For example, a row holding
        ' 12.5 stores 12.5, a null stores Double.MinValue, and arithmetic over the field counts
        ' that as a huge negative number unless it is excluded first.
        _forecastNewStorePercent = DataHelper.TryGetValueFromReader(reader, "ForecastNewStorePercent", Double.MinValue)
        _forecastStoreForecastPercent = DataHelper.TryGetValueFromReader(reader, "ForecastStoreForecastPercent", Double.MinValue)
        _locationID = DataHelper.TryGetValueFromReader(reader, "LocationID", Long.MinValue)
        _siteType = DataHelper.TryGetValueFromReader(reader, "SiteType", CType(Nothing, String))
        _returnType = DataHelper.TryGetValueFromReader(reader, "ReturnType", CType(Nothing, String))
        _performForecast = DataHelper.TryGetValueFromReader(reader, "PerformForecast", Integer.MinValue)
        _royaltyModel = DataHelper.TryGetValueFromReader(reader, "RoyaltyModel", CType(Nothing, String))
        _principalRoyalty = DataHelper.TryGetValueFromReader(reader, "PrincipalRoyalty", Double.MinValue)
        ' PayNote is an Integer, while the two instruction columns that follow are strings left as
        ' Nothing when absent.
        _payNote = DataHelper.TryGetValueFromReader(reader, "PayNote", Integer.MinValue)
        _payFeesInstruction = DataHelper.TryGetValueFromReader(reader, "PayFeesInstruction", CType(Nothing, String))
        _payAdFundInstruction = DataHelper.TryGetValueFromReader(reader, "PayAdFundInstruction", CType(Nothing, String))
        _includeInStoreSales = DataHelper.TryGetValueFromReader(reader, "IncludeInStoreSales", Integer.MinValue)
        _incldeInPurchaseReports = DataHelper.TryGetValueFromReader(reader, "IncldeInPurchaseReports", Integer.MinValue)
        _includeInBudgetReports = DataHelper.TryGetValueFromReader(reader, "IncludeInBudgetReports", Integer.MinValue)
        _includeInManageReports = DataHelper.TryGetValueFromReader(reader, "IncludeInManageReports", Integer.MinValue)
        _useGPManager = DataHelper.TryGetValueFromReader(reader, "UseGPManager", Integer.MinValue)
        _useSpeedOfService = DataHelper.TryGetValueFromReader(reader, "UseSpeedOfService", Integer.MinValue)
        ' OpenTime and CloseTime arrive as strings and are not parsed here. The Integer segment
        ' columns are stored separately, so the two pairs are not kept consistent by this
        ' constructor.
        _openTime = DataHelper.TryGetValueFromReader(reader, "OpenTime", CType(Nothing, String))
        _closeTime = DataHelper.TryGetValueFromReader(reader, "CloseTime", CType(Nothing, String))
        _openSegment = DataHelper.TryGetValueFromReader(reader, "OpenSegment", Integer.MinValue)
        _closeSegment = DataHelper.TryGetValueFromReader(reader, "CloseSegment", Integer.MinValue)
        _storeTitle = DataHelper.TryGetValueFromReader(reader, "StoreTitle", CType(Nothing, String))
        _storeNumber = DataHelper.TryGetValueFromReader(reader, "StoreNumber", CType(Nothing, String))
        _kPICOGS = DataHelper.TryGetValueFromReader(reader, "KPICOGS", Integer.MinValue)
        ' DefaultAccountLinkID and AccSystemID are Long references, but the GL codes between them
        ' are plain strings.
        _defaultAccountLinkID = DataHelper.TryGetValueFromReader(reader, "DefaultAccountLinkID", Long.MinValue)
        _gLAssignmentCode = DataHelper.TryGetValueFromReader(reader, "GLAssignmentCode", CType(Nothing, String))
        _gLCostCentreCode = DataHelper.TryGetValueFromReader(reader, "GLCostCentreCode", CType(Nothing, String))
        _accSystemID = DataHelper.TryGetValueFromReader(reader, "AccSystemID", Long.MinValue)
        ' CType(0, Byte) makes the call return Byte. A missing PurchaseJournal and a stored 0 both
        ' end up as 0.
        _purchaseJournal = DataHelper.TryGetValueFromReader(reader, "PurchaseJournal", CType(0, Byte))
        _payrollCompanyID = DataHelper.TryGetValueFromReader(reader, "PayrollCompanyID", CType(Nothing, String))
        _payrollDivisionID = DataHelper.TryGetValueFromReader(reader, "PayrollDivisionID", CType(Nothing, String))
        _payrollDepartmentID = DataHelper.TryGetValueFromReader(reader, "PayrollDepartmentID", CType(Nothing, String))
        _timeZoneOffsetHours = DataHelper.TryGetValueFromReader(reader, "TimeZoneOffsetHours", Double.MinValue)
        _languageId = DataHelper.TryGetValueFromReader(reader, "LanguageId", Integer.MinValue)
        _quatroID = DataHelper.TryGetValueFromReader(reader, "QuatroID", CType(Nothing, String))
        _longDateFormat = DataHelper.TryGetValueFromReader(reader, "LongDateFormat", CType(Nothing, String))
        _shortDateFormat = DataHelper.TryGetValueFromReader(reader, "ShortDateFormat", CType(Nothing, String))
        _currentbalance = DataHelper.TryGetValueFromReader(reader, "currentbalance", Double.MinValue)
        ' False makes the type Boolean. A row without isactive reads as inactive, the same as an
        ' explicit false.
        _isactive = DataHelper.TryGetValueFromReader(reader, "isactive", False)
        ' The type of the default picks the numeric type. These float amounts come back as Decimal
        ' with Decimal.MinValue for absent, while StoreChangeFund and DefaultStoreTotalFloat below
        ' use Double.
        _defaultStoreFloat = DataHelper.TryGetValueFromReader(reader, "DefaultStoreFloat", Decimal.MinValue)
        _defaultRegisterFloat = DataHelper.TryGetValueFromReader(reader, "DefaultRegisterFloat", Decimal.MinValue)
        _targetStoreFloat = DataHelper.TryGetValueFromReader(reader, "TargetStoreFloat", Decimal.MinValue)
        _numberOfRegisterFloats = DataHelper.TryGetValueFromReader(reader, "NumberOfRegisterFloats", Integer.MinValue)
        _orderRouting = DataHelper.TryGetValueFromReader(reader, "OrderRouting", CType(Nothing, String))
        ' CultureID is a Long with Long.MinValue for absent, unlike LanguageId just above, which
        ' is an Integer.
        _cultureID = DataHelper.TryGetValueFromReader(reader, "CultureID", Long.MinValue)
        _webSiteID = DataHelper.TryGetValueFromReader(reader, "WebSiteID", Integer.MinValue)
        _storeChangeFund = DataHelper.TryGetValueFromReader(reader, "StoreChangeFund", Double.MinValue)
        ' ExportStartDate uses the same DATETIME_NULL marker as OpenDate and CloseDate.
        _exportStartDate = DataHelper.TryGetValueFromReader(reader, "ExportStartDate", MxConstants.DATETIME_NULL)
        _defaultStoreTotalFloat = DataHelper.TryGetValueFromReader(reader, "DefaultStoreTotalFloat", Double.MinValue)
        ' The following five fields get working numbers instead of a sentinel, and the R suffix
        ' makes each literal a Double. For example, a row with a null OverTimeRate stores 1.5, so
        ' these fields never hold a MinValue marker.
        _overTimeThreshold = DataHelper.TryGetValueFromReader(reader, "OverTimeThreshold", 40R)
        _overTimeRate = DataHelper.TryGetValueFromReader(reader, "OverTimeRate", 1.5R)
        _holidayRate = DataHelper.TryGetValueFromReader(reader, "HolidayRate", 2R)
        ' With 0R as the default, a missing TaxRate cannot be told apart from a stored rate of
        ' zero.
        _taxRate = DataHelper.TryGetValueFromReader(reader, "TaxRate", 0R)
        ' A row without DMRRate gets 0.05 directly.
        _dMRRate = DataHelper.TryGetValueFromReader(reader, "DMRRate", 0.05R)
        ' Short.MinValue matches both the Short type and the value New() gives this field.
        _skinId = DataHelper.TryGetValueFromReader(reader, "SkinId", Short.MinValue)
        _vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
        _gLN = DataHelper.TryGetValueFromReader(reader, "GLN", CType(Nothing, String))
        ' Like isactive, a missing IsFeeTaxable reads as False.
        _isFeeTaxable = DataHelper.TryGetValueFromReader(reader, "IsFeeTaxable", False)
        _labourZoneTypeID = DataHelper.TryGetValueFromReader(reader, "LabourZoneTypeID", Integer.MinValue)
        _description2 = DataHelper.TryGetValueFromReader(reader, "Description2", CType(Nothing, String))
        ' GrossArea and SellingArea are Integers with Integer.MinValue for absent. The later
        ' IndoorArea and OutdoorArea use Nullable Decimal instead.
        _grossArea = DataHelper.TryGetValueFromReader(reader, "GrossArea", Integer.MinValue)
        _sellingArea = DataHelper.TryGetValueFromReader(reader, "SellingArea", Integer.MinValue)
        ' TempCloseDate and ReopenDate share the DATETIME_NULL marker, so each can be absent on
        ' its own.
        _tempCloseDate = DataHelper.TryGetValueFromReader(reader, "TempCloseDate", MxConstants.DATETIME_NULL)
        _reopenDate = DataHelper.TryGetValueFromReader(reader, "ReopenDate", MxConstants.DATETIME_NULL)
        _trafficCounterID = DataHelper.TryGetValueFromReader(reader, "TrafficCounterID", Integer.MinValue)
        _testMarketID = DataHelper.TryGetValueFromReader(reader, "TestMarketID", Integer.MinValue)
        ' Typing Nothing as Nullable(Of Integer) makes the call return a Nullable. An absent
        ' CalendarID leaves HasValue False instead of storing a sentinel number.
        _calendarID = DataHelper.TryGetValueFromReader(reader, "CalendarID", CType(Nothing, System.Nullable(Of Integer)))
        _viewRightsEntityID = DataHelper.TryGetValueFromReader(reader, "ViewRightsEntityID", Long.MinValue)
        _storeEmail = DataHelper.TryGetValueFromReader(reader, "StoreEmail", CType(Nothing, String))
        ' Latitude and Longitude are Decimal, and both hold Decimal.MinValue when the row has no
        ' coordinate.
        _latitude = DataHelper.TryGetValueFromReader(reader, "Latitude", Decimal.MinValue)
        _longitude = DataHelper.TryGetValueFromReader(reader, "Longitude", Decimal.MinValue)
        _timeZone = DataHelper.TryGetValueFromReader(reader, "TimeZone", CType(Nothing, String))
        _aCN = DataHelper.TryGetValueFromReader(reader, "ACN", CType(Nothing, String))
        ' The IP address is kept as the raw string from the row, with no parsing or format check
        ' here.
        _storeIPAddress = DataHelper.TryGetValueFromReader(reader, "StoreIPAddress", CType(Nothing, String))
        ' The bare 0 infers Integer, which matches this field. A live status of 0 therefore
        ' cannot be told apart from a row that gave no value.
        _liveStatus = DataHelper.TryGetValueFromReader(reader, "LiveStatus", 0)
        ' PromotionPathID follows the Long.MinValue convention for absent references.
        _promotionPathID = DataHelper.TryGetValueFromReader(reader, "PromotionPathID", Long.MinValue)
        _globalStoreNumber = DataHelper.TryGetValueFromReader(reader, "GlobalStoreNumber", CType(Nothing, String))
        ' The type argument is given explicitly because the default is a bare Nothing, which would
        ' leave inference nothing to go on. As with CalendarID, absence shows as a Nullable
        ' without a value.
        _equipmentTypeID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "EquipmentTypeID", Nothing)
        ' OutdoorArea and IndoorArea are Nullable Decimal, while the seat and table counts next to
        ' them are Nullable Integer.
        _outdoorArea = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Decimal))(reader, "OutdoorArea", Nothing)
        _outdoorSeats = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "OutdoorSeats", Nothing)
        _indoorArea = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Decimal))(reader, "IndoorArea", Nothing)
        _indoorSeats = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "IndoorSeats", Nothing)
        _meetingTables = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "MeetingTables", Nothing)
        _geographicCityID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "GeographicCityID", Nothing)
        ' PreferredDistributionCenterID is the last of the Nullable group, so an absent value
        ' leaves HasValue False here too.
        _preferredDistributionCenterID = DataHelper.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "PreferredDistributionCenterID", Nothing)
        ' NotificationCultureID is read as Long with Long.MinValue for absent, matching CultureID.
        _notificationCultureID = DataHelper.TryGetValueFromReader(reader, "NotificationCultureID", Long.MinValue)

        ' Closing happens only after every field has been read. When closeAfterRead is False the
        ' reader stays open, so a caller can call Read again and build the next Entity from the
        ' same reader, and it stays responsible for closing it.
        If closeAfterRead Then reader.Close()
    End Sub

#End Region

End Class
