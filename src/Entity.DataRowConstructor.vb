' Builds an Entity from one ADO.NET DataRow by copying each named column into a matching backing
' field, with every lookup going through DataHelper.TryGetValueFromRow and a per-field fallback.
' Fallbacks are typed sentinels from MxConstants (LONG_NULL, STRING_NULL, INT_NULL, SHORT_NULL,
' DOUBLE_NULL, DECIMAL_NULL, DATETIME_NULL), plain literals such as False, 0 or the labour rates,
' or an empty Nullable. A second constructor accepts an IDataReader and forwards to a two-argument
' overload with True. The assignments do not depend on each other, so their order carries no
' meaning and any one column can be absent without affecting the rest.
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Web

Imports RENVATEC.Utilities

Imports System.Data.SqlClient

Partial Public Class Entity
    Inherits EntityBase
#Region " Constructor "
    ''' <summary>
    ''' Each field is read by column name, so a row from a narrower query still builds an entity,
    ''' and the absent columns just hold their fallbacks. No MyBase.New call appears, so Visual
    ''' Basic runs the parameterless EntityBase constructor before these assignments. Code that
    ''' later reads a field must compare it against the same sentinel used here, because a LONG_NULL
    ''' id and a real id are both plain Long values.
    ''' </summary>
    Public Sub New(row As System.Data.DataRow)
        ' A row without EntityID gives the entity the LONG_NULL sentinel as its identity, so any
        ' lookup or comparison by id needs to exclude that value first.
        _entityID = Data.DataHelper.TryGetValueFromRow(row, "EntityID", MxConstants.LONG_NULL)
        _entity = Data.DataHelper.TryGetValueFromRow(row, "Entity", MxConstants.STRING_NULL)
        _entityTypeID = Data.DataHelper.TryGetValueFromRow(row, "EntityTypeID", MxConstants.LONG_NULL)
        ' OwnerEntityID here and, further down, ReportsTo, DistributorID, LocationID and
        ' ViewRightsEntityID hold other entities' ids as Long, with LONG_NULL meaning no link was
        ' read. Nothing here checks that the referenced entity exists.
        _ownerEntityID = Data.DataHelper.TryGetValueFromRow(row, "OwnerEntityID", MxConstants.LONG_NULL)
        ' The street address (Address1 through Country) and the mail address (MailAddress1 through
        ' MailCountry) are filled separately. When the mail columns are absent they become
        ' STRING_NULL rather than copies of the street fields.
        _address1 = Data.DataHelper.TryGetValueFromRow(row, "Address1", MxConstants.STRING_NULL)
        _address2 = Data.DataHelper.TryGetValueFromRow(row, "Address2", MxConstants.STRING_NULL)
        _city = Data.DataHelper.TryGetValueFromRow(row, "City", MxConstants.STRING_NULL)
        _state = Data.DataHelper.TryGetValueFromRow(row, "State", MxConstants.STRING_NULL)
        _postCode = Data.DataHelper.TryGetValueFromRow(row, "PostCode", MxConstants.STRING_NULL)
        _country = Data.DataHelper.TryGetValueFromRow(row, "Country", MxConstants.STRING_NULL)
        _telephone = Data.DataHelper.TryGetValueFromRow(row, "Telephone", MxConstants.STRING_NULL)
        _fax = Data.DataHelper.TryGetValueFromRow(row, "Fax", MxConstants.STRING_NULL)
        _mailAddress1 = Data.DataHelper.TryGetValueFromRow(row, "MailAddress1", MxConstants.STRING_NULL)
        _mailAddress2 = Data.DataHelper.TryGetValueFromRow(row, "MailAddress2", MxConstants.STRING_NULL)
        _mailCity = Data.DataHelper.TryGetValueFromRow(row, "MailCity", MxConstants.STRING_NULL)
        _mailState = Data.DataHelper.TryGetValueFromRow(row, "MailState", MxConstants.STRING_NULL)
        _mailPostCode = Data.DataHelper.TryGetValueFromRow(row, "MailPostCode", MxConstants.STRING_NULL)
        _mailCountry = Data.DataHelper.TryGetValueFromRow(row, "MailCountry", MxConstants.STRING_NULL)
        _reportsTo = Data.DataHelper.TryGetValueFromRow(row, "ReportsTo", MxConstants.LONG_NULL)
        _style = Data.DataHelper.TryGetValueFromRow(row, "Style", MxConstants.STRING_NULL)
        _class = Data.DataHelper.TryGetValueFromRow(row, "Class", MxConstants.STRING_NULL)
        _status = Data.DataHelper.TryGetValueFromRow(row, "Status", MxConstants.STRING_NULL)
        _territory = Data.DataHelper.TryGetValueFromRow(row, "Territory", MxConstants.STRING_NULL)
        _ownership = Data.DataHelper.TryGetValueFromRow(row, "Ownership", MxConstants.STRING_NULL)
        ' A missing column stores MxConstants.INT_NULL in _entityOwnershipID; compare against
        ' INT_NULL to tell it from a stored value.
        _entityOwnershipID = Data.DataHelper.TryGetValueFromRow(row, "EntityOwnershipID", MxConstants.INT_NULL)
        _areaManager = Data.DataHelper.TryGetValueFromRow(row, "AreaManager", MxConstants.STRING_NULL)
        _currentPeriod = Data.DataHelper.TryGetValueFromRow(row, "CurrentPeriod", MxConstants.LONG_NULL)
        _currency = Data.DataHelper.TryGetValueFromRow(row, "Currency", MxConstants.LONG_NULL)
        ' TaxCode is read as a Short and tested against SHORT_NULL, a different sentinel width
        ' from the Long and Integer codes around it. SkinId further down follows the same rule.
        _taxCode = Data.DataHelper.TryGetValueFromRow(row, "TaxCode", MxConstants.SHORT_NULL)
        ' As with EntityOwnershipID, these flags fall back to the INT_NULL sentinel.
        ' That applies here and to PerformForecast, PayNote, the IncludeIn* flags, the
        ' segments, KPICOGS, LanguageId, LabourZoneTypeID, the areas, TrafficCounterID and
        ' TestMarketID.
        _applyTax_Product = Data.DataHelper.TryGetValueFromRow(row, "ApplyTax_Product", MxConstants.INT_NULL)
        _fiscalYear = Data.DataHelper.TryGetValueFromRow(row, "FiscalYear", MxConstants.LONG_NULL)
        _aBN = Data.DataHelper.TryGetValueFromRow(row, "ABN", MxConstants.STRING_NULL)
        _legalOwner = Data.DataHelper.TryGetValueFromRow(row, "LegalOwner", MxConstants.STRING_NULL)
        ' Four contact blocks follow: unsuffixed, then 1, 2 and 3, each with first name, last
        ' name, phone, fax, email and mobile. Every column falls back on its own, so a block can
        ' end up partly filled, for example FirstName2 present and Contact_Email2 at STRING_NULL.
        _firstName = Data.DataHelper.TryGetValueFromRow(row, "FirstName", MxConstants.STRING_NULL)
        _lastName = Data.DataHelper.TryGetValueFromRow(row, "LastName", MxConstants.STRING_NULL)
        _contact_Phone = Data.DataHelper.TryGetValueFromRow(row, "Contact_Phone", MxConstants.STRING_NULL)
        _contact_Fax = Data.DataHelper.TryGetValueFromRow(row, "Contact_Fax", MxConstants.STRING_NULL)
        _contact_Email = Data.DataHelper.TryGetValueFromRow(row, "Contact_Email", MxConstants.STRING_NULL)
        _contact_Mobile = Data.DataHelper.TryGetValueFromRow(row, "Contact_Mobile", MxConstants.STRING_NULL)
        _firstName1 = Data.DataHelper.TryGetValueFromRow(row, "FirstName1", MxConstants.STRING_NULL)
        _lastName1 = Data.DataHelper.TryGetValueFromRow(row, "LastName1", MxConstants.STRING_NULL)
        _contact_Phone1 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Phone1", MxConstants.STRING_NULL)
        _contact_Fax1 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Fax1", MxConstants.STRING_NULL)
        _contact_Email1 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Email1", MxConstants.STRING_NULL)
        _contact_Mobile1 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Mobile1", MxConstants.STRING_NULL)
        _firstName2 = Data.DataHelper.TryGetValueFromRow(row, "FirstName2", MxConstants.STRING_NULL)
        _lastName2 = Data.DataHelper.TryGetValueFromRow(row, "LastName2", MxConstants.STRING_NULL)
        _contact_Phone2 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Phone2", MxConstants.STRING_NULL)
        _contact_Fax2 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Fax2", MxConstants.STRING_NULL)
        _contact_Email2 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Email2", MxConstants.STRING_NULL)
        _contact_Mobile2 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Mobile2", MxConstants.STRING_NULL)
        _firstName3 = Data.DataHelper.TryGetValueFromRow(row, "FirstName3", MxConstants.STRING_NULL)
        _lastName3 = Data.DataHelper.TryGetValueFromRow(row, "LastName3", MxConstants.STRING_NULL)
        _contact_Phone3 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Phone3", MxConstants.STRING_NULL)
        _contact_Fax3 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Fax3", MxConstants.STRING_NULL)
        _contact_Email3 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Email3", MxConstants.STRING_NULL)
        _contact_Mobile3 = Data.DataHelper.TryGetValueFromRow(row, "Contact_Mobile3", MxConstants.STRING_NULL)
        ' OpenDate and CloseDate take DATETIME_NULL when absent. Date comparisons or durations
        ' such as CloseDate minus OpenDate need that sentinel excluded, or the result reflects the
        ' sentinel instead of a real date. The same holds for ExportStartDate, TempCloseDate and
        ' ReopenDate.
        _openDate = Data.DataHelper.TryGetValueFromRow(row, "OpenDate", MxConstants.DATETIME_NULL)
        _closeDate = Data.DataHelper.TryGetValueFromRow(row, "CloseDate", MxConstants.DATETIME_NULL)
        _distributorID = Data.DataHelper.TryGetValueFromRow(row, "DistributorID", MxConstants.LONG_NULL)
        _forecastNewStoreEstimateType = Data.DataHelper.TryGetValueFromRow(row, "ForecastNewStoreEstimateType", MxConstants.STRING_NULL)
        ' The helper is written with its full namespace here, while nearby lines use
        ' Data.DataHelper and later ones plain DataHelper. The shorter forms depend on the Imports
        ' at the top.
        _forecastSimilarStoreID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ForecastSimilarStoreID",
                MxConstants.LONG_NULL)
        ' The forecast percentages are Doubles with DOUBLE_NULL as fallback, so a missing
        ' percentage is not zero. Test for the sentinel before scaling any figure by it.
        _forecastNewStorePercent = Data.DataHelper.TryGetValueFromRow(row, "ForecastNewStorePercent",
               MxConstants.DOUBLE_NULL)
        _forecastStoreForecastPercent = Data.DataHelper.TryGetValueFromRow(row, "ForecastStoreForecastPercent",
              MxConstants.DOUBLE_NULL)
        _locationID = Data.DataHelper.TryGetValueFromRow(row, "LocationID", MxConstants.LONG_NULL)
        _siteType = Data.DataHelper.TryGetValueFromRow(row, "SiteType", MxConstants.STRING_NULL)
        _returnType = Data.DataHelper.TryGetValueFromRow(row, "ReturnType", MxConstants.STRING_NULL)
        _performForecast = Data.DataHelper.TryGetValueFromRow(row, "PerformForecast", MxConstants.INT_NULL)
        _royaltyModel = Data.DataHelper.TryGetValueFromRow(row, "RoyaltyModel", MxConstants.STRING_NULL)
        _principalRoyalty = Data.DataHelper.TryGetValueFromRow(row, "PrincipalRoyalty", MxConstants.DOUBLE_NULL)
        _payNote = Data.DataHelper.TryGetValueFromRow(row, "PayNote", MxConstants.INT_NULL)
        _payFeesInstruction = Data.DataHelper.TryGetValueFromRow(row, "PayFeesInstruction", MxConstants.STRING_NULL)
        _payAdFundInstruction = Data.DataHelper.TryGetValueFromRow(row, "PayAdFundInstruction", MxConstants.STRING_NULL)
        _includeInStoreSales = Data.DataHelper.TryGetValueFromRow(row, "IncludeInStoreSales", MxConstants.INT_NULL)
        ' Lookup is by exact column name, so this string must stay as the source column spells it
        ' even if the field is renamed.
        _incldeInPurchaseReports = Data.DataHelper.TryGetValueFromRow(row, "IncldeInPurchaseReports", MxConstants.INT_NULL)
        _includeInBudgetReports = Data.DataHelper.TryGetValueFromRow(row, "IncludeInBudgetReports", MxConstants.INT_NULL)
        _includeInManageReports = Data.DataHelper.TryGetValueFromRow(row, "IncludeInManageReports", MxConstants.INT_NULL)
        _useGPManager = Data.DataHelper.TryGetValueFromRow(row, "UseGPManager", MxConstants.INT_NULL)
        _useSpeedOfService = Data.DataHelper.TryGetValueFromRow(row, "UseSpeedOfService", MxConstants.INT_NULL)
        ' OpenTime and CloseTime are kept as the raw strings from the row. No parsing or format
        ' check happens here, so malformed times surface only where they are used.
        _openTime = Data.DataHelper.TryGetValueFromRow(row, "OpenTime", MxConstants.STRING_NULL)
        _closeTime = Data.DataHelper.TryGetValueFromRow(row, "CloseTime", MxConstants.STRING_NULL)
        _openSegment = Data.DataHelper.TryGetValueFromRow(row, "OpenSegment", MxConstants.INT_NULL)
        _closeSegment = Data.DataHelper.TryGetValueFromRow(row, "CloseSegment", MxConstants.INT_NULL)
        _storeTitle = Data.DataHelper.TryGetValueFromRow(row, "StoreTitle", MxConstants.STRING_NULL)
        _storeNumber = Data.DataHelper.TryGetValueFromRow(row, "StoreNumber", MxConstants.STRING_NULL)
        _kPICOGS = Data.DataHelper.TryGetValueFromRow(row, "KPICOGS", MxConstants.INT_NULL)
        _defaultAccountLinkID = Data.DataHelper.TryGetValueFromRow(row, "DefaultAccountLinkID", MxConstants.LONG_NULL)
        _gLAssignmentCode = Data.DataHelper.TryGetValueFromRow(row, "GLAssignmentCode", MxConstants.STRING_NULL)
        _gLCostCentreCode = Data.DataHelper.TryGetValueFromRow(row, "GLCostCentreCode", MxConstants.STRING_NULL)
        _accSystemID = Data.DataHelper.TryGetValueFromRow(row, "AccSystemID", MxConstants.LONG_NULL)
        ' PurchaseJournal falls back to CByte(0), a plain value rather than a sentinel, so an
        ' absent column and a stored 0 look the same. The CByte cast makes the fallback a Byte
        ' instead of the Integer that a bare 0 would be.
        _purchaseJournal = Data.DataHelper.TryGetValueFromRow(row, "PurchaseJournal", CByte(0))
        _payrollCompanyID = Data.DataHelper.TryGetValueFromRow(row, "PayrollCompanyID", MxConstants.STRING_NULL)
        _payrollDivisionID = Data.DataHelper.TryGetValueFromRow(row, "PayrollDivisionID", MxConstants.STRING_NULL)
        _payrollDepartmentID = Data.DataHelper.TryGetValueFromRow(row, "PayrollDepartmentID", MxConstants.STRING_NULL)
        ' The offset is a Double, so fractional zones such as 5.5 hours fit. An absent column
        ' gives DOUBLE_NULL, which must be excluded before the offset is added to any time.
        _timeZoneOffsetHours = Data.DataHelper.TryGetValueFromRow(row, "TimeZoneOffsetHours", MxConstants.DOUBLE_NULL)
        _languageId = Data.DataHelper.TryGetValueFromRow(row, "LanguageId", MxConstants.INT_NULL)
        _quatroID = Data.DataHelper.TryGetValueFromRow(row, "QuatroID", MxConstants.STRING_NULL)
        _longDateFormat = Data.DataHelper.TryGetValueFromRow(row, "LongDateFormat", MxConstants.STRING_NULL)
        _shortDateFormat = Data.DataHelper.TryGetValueFromRow(row, "ShortDateFormat", MxConstants.STRING_NULL)
        ' currentbalance and isactive are named in lower case here, unlike the other columns.
        ' isactive falls back to False, so a row without it produces an inactive entity rather
        ' than one marked unknown.
        _currentbalance = DataHelper.TryGetValueFromRow(row, "currentbalance", MxConstants.DOUBLE_NULL)
        _isactive = DataHelper.TryGetValueFromRow(row, "isactive", False)
        ' The float fields fall back to MxConstants.DECIMAL_NULL. Arithmetic
        ' on them without first excluding that sentinel folds it into the result.
        _defaultStoreFloat = Data.DataHelper.TryGetValueFromRow(row, "DefaultStoreFloat", MxConstants.DECIMAL_NULL)
        _defaultRegisterFloat = Data.DataHelper.TryGetValueFromRow(row, "DefaultRegisterFloat", MxConstants.DECIMAL_NULL)
        _targetStoreFloat = Data.DataHelper.TryGetValueFromRow(row, "TargetStoreFloat", MxConstants.DECIMAL_NULL)
        _numberOfRegisterFloats = Data.DataHelper.TryGetValueFromRow(row, "NumberOfRegisterFloats", MxConstants.INT_NULL)
        _orderRouting = Data.DataHelper.TryGetValueFromRow(row, "OrderRouting", MxConstants.STRING_NULL)
        _cultureID = Data.DataHelper.TryGetValueFromRow(row, "CultureID", MxConstants.LONG_NULL)
        _webSiteID = Data.DataHelper.TryGetValueFromRow(row, "WebSiteID", MxConstants.INT_NULL)
        ' StoreChangeFund and DefaultStoreTotalFloat fall back to DOUBLE_NULL, not the
        ' DECIMAL_NULL used by the Decimal float fields. A sentinel test must use the constant
        ' that matches each field.
        _storeChangeFund = Data.DataHelper.TryGetValueFromRow(row, "StoreChangeFund", MxConstants.DOUBLE_NULL)
        _exportStartDate = Data.DataHelper.TryGetValueFromRow(row, "ExportStartDate", MxConstants.DATETIME_NULL)
        _defaultStoreTotalFloat = Data.DataHelper.TryGetValueFromRow(row, "DefaultStoreTotalFloat", MxConstants.DOUBLE_NULL)
        ' These five rate fallbacks repeat the defaults New() sets exactly (40, 1.5, 2.0, 0.0,
        ' 0.05). Change both places together. Otherwise an entity read from a row without
        ' these columns would carry different rates from a new one.
        _overTimeThreshold = DataHelper.TryGetValueFromRow(row, "OverTimeThreshold", 40.0)
        _overTimeRate = DataHelper.TryGetValueFromRow(row, "OverTimeRate", 1.5)
        _holidayRate = DataHelper.TryGetValueFromRow(row, "HolidayRate", 2.0)
        _taxRate = DataHelper.TryGetValueFromRow(row, "TaxRate", 0.0)
        _dMRRate = DataHelper.TryGetValueFromRow(row, "DMRRate", 0.05)
        _skinId = DataHelper.TryGetValueFromRow(row, "SkinId", MxConstants.SHORT_NULL)
        _vendorID = DataHelper.TryGetValueFromRow(row, "VendorID", MxConstants.LONG_NULL)
        _gLN = DataHelper.TryGetValueFromRow(row, "GLN", MxConstants.STRING_NULL)
        ' IsFeeTaxable falls back to False, so a missing column reads as not taxable rather than
        ' as an unknown state.
        _isFeeTaxable = DataHelper.TryGetValueFromRow(row, "IsFeeTaxable", False)
        _labourZoneTypeID = DataHelper.TryGetValueFromRow(row, "LabourZoneTypeID", MxConstants.INT_NULL)
        _description2 = DataHelper.TryGetValueFromRow(row, "Description2", MxConstants.STRING_NULL)
        _grossArea = DataHelper.TryGetValueFromRow(row, "GrossArea", MxConstants.INT_NULL)
        _sellingArea = DataHelper.TryGetValueFromRow(row, "SellingArea", MxConstants.INT_NULL)
        _tempCloseDate = DataHelper.TryGetValueFromRow(row, "TempCloseDate", MxConstants.DATETIME_NULL)
        _reopenDate = DataHelper.TryGetValueFromRow(row, "ReopenDate", MxConstants.DATETIME_NULL)
        _trafficCounterID = DataHelper.TryGetValueFromRow(row, "TrafficCounterID", MxConstants.INT_NULL)
        _testMarketID = DataHelper.TryGetValueFromRow(row, "TestMarketID", MxConstants.INT_NULL)
        ' CalendarID uses an empty Nullable(Of Integer) as its fallback instead of a sentinel, so
        ' a missing value shows as HasValue False. A test against INT_NULL never matches it.
        _calendarID = DataHelper.TryGetValueFromRow(row, "CalendarID", CType(Nothing, System.Nullable(Of Integer)))
        _viewRightsEntityID = DataHelper.TryGetValueFromRow(row, "ViewRightsEntityID", MxConstants.LONG_NULL)
        _storeEmail = DataHelper.TryGetValueFromRow(row, "StoreEmail", MxConstants.STRING_NULL)
        ' Latitude and Longitude fall back to DECIMAL_NULL, so a map or distance calculation needs
        ' both checked first. A single missing coordinate gives a point built partly from the
        ' sentinel.
        _latitude = DataHelper.TryGetValueFromRow(row, "Latitude", MxConstants.DECIMAL_NULL)
        _longitude = DataHelper.TryGetValueFromRow(row, "Longitude", MxConstants.DECIMAL_NULL)
        _timeZone = DataHelper.TryGetValueFromRow(row, "TimeZone", MxConstants.STRING_NULL)
        _aCN = DataHelper.TryGetValueFromRow(row, "ACN", MxConstants.STRING_NULL)
        _storeIPAddress = DataHelper.TryGetValueFromRow(row, "StoreIPAddress", MxConstants.STRING_NULL)
        ' A missing LiveStatus column reads as 0, the same value New() sets.
        _liveStatus = DataHelper.TryGetValueFromRow(row, "LiveStatus", 0)
        _promotionPathID = DataHelper.TryGetValueFromRow(row, "PromotionPathID", MxConstants.LONG_NULL)
        _globalStoreNumber = DataHelper.TryGetValueFromRow(row, "GlobalStoreNumber", MxConstants.STRING_NULL)
        'New columns 
        _equipmentTypeID = DataHelper.TryGetValueFromRow(row, "EquipmentTypeID", CType(Nothing, Integer?))
        _outdoorArea = DataHelper.TryGetValueFromRow(row, "OutdoorArea", CType(Nothing, Decimal?))
        _outdoorSeats = DataHelper.TryGetValueFromRow(row, "OutdoorSeats", CType(Nothing, Integer?))
        _indoorArea = DataHelper.TryGetValueFromRow(row, "IndoorArea", CType(Nothing, Decimal?))
        _indoorSeats = DataHelper.TryGetValueFromRow(row, "IndoorSeats", CType(Nothing, Integer?))
        _meetingTables = DataHelper.TryGetValueFromRow(row, "MeetingTables", CType(Nothing, Integer?))
        _geographicCityID = DataHelper.TryGetValueFromRow(row, "GeographicCityID", CType(Nothing, Integer?))
        _preferredDistributionCenterID = DataHelper.TryGetValueFromRow(row, "PreferredDistributionCenterID", CType(Nothing, Integer?))

        ' NotificationCultureID is read separately from CultureID, each with its own LONG_NULL
        ' fallback. One is never copied into the other when absent.
        _notificationCultureID = DataHelper.TryGetValueFromRow(row, "NotificationCultureID", MxConstants.LONG_NULL)
    End Sub

    ''' <summary>
    ''' Builds an Entity from the current record of an IDataReader by forwarding to the two-argument
    ''' overload with True. All column reading happens in that overload.
    ''' </summary>
    Public Sub New(reader As IDataReader)
        ' Me.New has to be the first statement of a Visual Basic constructor, so no work can come
        ' before the forwarded call here.
        Me.New(reader, True)
    End Sub
#End Region

#Region " Properties "
#Region " Code Generated by CodeSmith "
#End Region
#End Region

End Class '=====End Class Entity
