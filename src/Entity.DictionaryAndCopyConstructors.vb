' Builds an Entity either from a loosely typed dictionary of named values or as a
' property-by-property duplicate of another Entity. The dictionary constructor fills each private
' backing field with one DataHelper.TryGetValueFromDictionary call per key. Each call passes a
' fallback of the field's kind: an extreme MinValue, String.Empty, a date constant, False, Nothing
' of a Nullable type, or a fixed number. The copy constructor instead assigns every public
' property from the source, so setter logic runs there but is bypassed on the dictionary path.
' Both constructors list the same 148 members in the same order, which keeps them easy to compare
' when a field is added.
Partial Public Class Entity
    Inherits Brinofen.Common.Domain.EntityBase


    ''' <summary>
    ''' Neither constructor calls MyBase.New explicitly, so Visual Basic inserts a call to the
    ''' parameterless EntityBase constructor before the first assignment, and EntityBase must keep
    ''' one accessible for this to compile. A key is read only by the call that names it, so extra
    ''' entries in the dictionary are never consulted by this constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' For identifier fields like this one the fallback passed is Int64.MinValue, an extreme
        ' negative number rather than zero, so a check for a missing ID should compare with
        ' Int64.MinValue. VB integer arithmetic is checked, so negating this value or passing it
        ' to Math.Abs throws OverflowException.
        _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", [Int64].MinValue)
        ' The key "Entity" shares its name with the class. The fallback for this and every other
        ' text field is String.Empty rather than Nothing, so String.Empty comparisons or
        ' String.IsNullOrEmpty cover the missing case.
        _entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
        _entityTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityTypeID", [Int64].MinValue)
        _ownerEntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OwnerEntityID", [Int64].MinValue)
        ' Street address block of six keys (two lines, city, state, post code, country); the Mail*
        ' keys below form a separate postal address with the same six parts, each read
        ' independently, so either can be filled while the other stays empty.
        _address1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Address1", String.Empty)
        _address2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Address2", String.Empty)
        _city = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "City", String.Empty)
        _state = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "State", String.Empty)
        _postCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PostCode", String.Empty)
        _country = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Country", String.Empty)
        _telephone = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Telephone", String.Empty)
        _fax = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Fax", String.Empty)
        _mailAddress1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MailAddress1", String.Empty)
        _mailAddress2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MailAddress2", String.Empty)
        _mailCity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MailCity", String.Empty)
        _mailState = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MailState", String.Empty)
        _mailPostCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MailPostCode", String.Empty)
        _mailCountry = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MailCountry", String.Empty)
        _reportsTo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReportsTo", [Int64].MinValue)
        _style = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Style", String.Empty)
        _class = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Class", String.Empty)
        _status = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Status", String.Empty)
        _territory = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Territory", String.Empty)
        _ownership = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Ownership", String.Empty)
        ' EntityOwnershipID is given an Int32 fallback while EntityID and OwnerEntityID use Int64,
        ' so ID widths differ within this list; when editing, keep each fallback literal's type in
        ' line with its field, since that literal is the default being offered.
        _entityOwnershipID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityOwnershipID", [Int32].MinValue)
        _areaManager = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AreaManager", String.Empty)
        ' CurrentPeriod, Currency and FiscalYear all use Int64.MinValue fallbacks, so an entity
        ' loaded without period data still holds a value in each, just the sentinel, and any code
        ' that subtracts or indexes by periods needs to test for it first.
        _currentPeriod = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CurrentPeriod", [Int64].MinValue)
        _currency = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Currency", [Int64].MinValue)
        ' TaxCode falls back to Int16.MinValue (-32768), a narrower sentinel than the Int32 and
        ' Int64 ones around it; SkinId further down uses the same Int16 fallback.
        _taxCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TaxCode", [Int16].MinValue)
        _applyTax_Product = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ApplyTax_Product", [Int32].MinValue)
        _fiscalYear = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYear", [Int64].MinValue)
        _aBN = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ABN", String.Empty)
        _legalOwner = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LegalOwner", String.Empty)
        ' Contact details come in four slots, an unsuffixed one here and slots 1 to 3 below, each
        ' read from six keys (first name, last name, phone, fax, email, mobile) with the slot
        ' number appended. All default to String.Empty, so an unused slot looks exactly like one
        ' whose stored values were blank.
        _firstName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FirstName", String.Empty)
        _lastName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LastName", String.Empty)
        _contact_Phone = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Phone", String.Empty)
        _contact_Fax = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Fax", String.Empty)
        _contact_Email = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Email", String.Empty)
        _contact_Mobile = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Mobile", String.Empty)
        _firstName1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FirstName1", String.Empty)
        _lastName1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LastName1", String.Empty)
        _contact_Phone1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Phone1", String.Empty)
        _contact_Fax1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Fax1", String.Empty)
        _contact_Email1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Email1", String.Empty)
        _contact_Mobile1 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Mobile1", String.Empty)
        _firstName2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FirstName2", String.Empty)
        _lastName2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LastName2", String.Empty)
        _contact_Phone2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Phone2", String.Empty)
        _contact_Fax2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Fax2", String.Empty)
        _contact_Email2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Email2", String.Empty)
        _contact_Mobile2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Mobile2", String.Empty)
        _firstName3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FirstName3", String.Empty)
        _lastName3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LastName3", String.Empty)
        _contact_Phone3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Phone3", String.Empty)
        _contact_Fax3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Fax3", String.Empty)
        _contact_Email3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Email3", String.Empty)
        _contact_Mobile3 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Contact_Mobile3", String.Empty)
        ' Date fields fall back to RENVATEC.Utilities.MxConstants.DATETIME_NULL; to detect a
        ' missing OpenDate, CloseDate, ExportStartDate, TempCloseDate or ReopenDate, compare
        ' against that same constant rather than assuming any other marker.
        _openDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OpenDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _closeDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CloseDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _distributorID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DistributorID", [Int64].MinValue)
        _forecastNewStoreEstimateType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ForecastNewStoreEstimateType", String.Empty)
        _forecastSimilarStoreID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ForecastSimilarStoreID", [Int64].MinValue)
        ' Percent fields fall back to Double.MinValue, about -1.8E308. Floating-point overflow
        ' does not throw: multiplying this by 100 gives negative infinity, which then spreads
        ' silently through any sum or average it joins, so filter it out before arithmetic.
        _forecastNewStorePercent = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ForecastNewStorePercent", [Double].MinValue)
        _forecastStoreForecastPercent = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ForecastStoreForecastPercent", [Double].MinValue)
        _locationID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LocationID", [Int64].MinValue)
        _siteType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SiteType", String.Empty)
        _returnType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReturnType", String.Empty)
        _performForecast = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PerformForecast", [Int32].MinValue)
        _royaltyModel = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RoyaltyModel", String.Empty)
        _principalRoyalty = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PrincipalRoyalty", [Double].MinValue)
        _payNote = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PayNote", [Int32].MinValue)
        _payFeesInstruction = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PayFeesInstruction", String.Empty)
        _payAdFundInstruction = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PayAdFundInstruction", String.Empty)
        ' These IncludeIn and Use fields are Int32 with Int32.MinValue as fallback, not Boolean,
        ' so a missing key is not zero. A test such as value <> 0 treats a missing
        ' IncludeInStoreSales as set, while value = 1 treats it as unset. The same holds for
        ' PerformForecast, PayNote, ApplyTax_Product, KPICOGS and other Int32 fields read this
        ' way.
        _includeInStoreSales = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IncludeInStoreSales", [Int32].MinValue)
        ' The key text is matched as written here, including this spelling, so whatever fills the
        ' dictionary must use the identical key or this field gets its fallback.
        _incldeInPurchaseReports = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IncldeInPurchaseReports", [Int32].MinValue)
        _includeInBudgetReports = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IncludeInBudgetReports", [Int32].MinValue)
        _includeInManageReports = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IncludeInManageReports", [Int32].MinValue)
        _useGPManager = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "UseGPManager", [Int32].MinValue)
        _useSpeedOfService = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "UseSpeedOfService", [Int32].MinValue)
        ' Opening and closing times are kept as strings with String.Empty when absent; this
        ' constructor does no parsing, so any conversion to a time must cope with the empty case,
        ' while OpenSegment and CloseSegment are Int32 with the MinValue sentinel.
        _openTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OpenTime", String.Empty)
        _closeTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CloseTime", String.Empty)
        _openSegment = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OpenSegment", [Int32].MinValue)
        _closeSegment = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CloseSegment", [Int32].MinValue)
        _storeTitle = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StoreTitle", String.Empty)
        ' StoreNumber, like GlobalStoreNumber below, is text, so ordering compares characters:
        ' "10" sorts before "9".
        _storeNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StoreNumber", String.Empty)
        _kPICOGS = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "KPICOGS", [Int32].MinValue)
        _defaultAccountLinkID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DefaultAccountLinkID", [Int64].MinValue)
        _gLAssignmentCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "GLAssignmentCode", String.Empty)
        _gLCostCentreCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "GLCostCentreCode", String.Empty)
        _accSystemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AccSystemID", [Int64].MinValue)
        ' PurchaseJournal's fallback is a Byte zero, an ordinary value rather than a sentinel, so
        ' a stored 0 and an absent key cannot be told apart after construction.
        _purchaseJournal = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PurchaseJournal", CType(0, Byte))
        _payrollCompanyID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PayrollCompanyID", String.Empty)
        _payrollDivisionID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PayrollDivisionID", String.Empty)
        _payrollDepartmentID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PayrollDepartmentID", String.Empty)
        ' TimeZoneOffsetHours falls back to Double.MinValue; passing that unchecked to
        ' DateTime.AddHours throws ArgumentOutOfRangeException, so test for the sentinel before
        ' applying the offset. The separate TimeZone key further down is text and unrelated to
        ' this number.
        _timeZoneOffsetHours = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TimeZoneOffsetHours", [Double].MinValue)
        _languageId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LanguageId", [Int32].MinValue)
        _quatroID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "QuatroID", String.Empty)
        _longDateFormat = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LongDateFormat", String.Empty)
        _shortDateFormat = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ShortDateFormat", String.Empty)
        ' The keys currentbalance and isactive are lower case, unlike the rest. A non-generic
        ' IDictionary compares keys with whatever comparer it was built with, so a case-sensitive
        ' one holding "CurrentBalance" would not find this entry.
        _currentbalance = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "currentbalance", [Double].MinValue)
        ' isactive and IsFeeTaxable are the only Boolean fields; both fall back to False, so for
        ' them a missing key reads as an explicit false rather than as a detectable sentinel.
        _isactive = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "isactive", CType(False, Boolean))
        ' Float amounts use Decimal.MinValue, about -7.9E28. Decimal arithmetic always checks for
        ' overflow, so doubling it or subtracting any positive amount from it throws
        ' OverflowException rather than giving a wrong total.
        _defaultStoreFloat = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DefaultStoreFloat", Decimal.MinValue)
        _defaultRegisterFloat = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DefaultRegisterFloat", Decimal.MinValue)
        _targetStoreFloat = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TargetStoreFloat", Decimal.MinValue)
        _numberOfRegisterFloats = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "NumberOfRegisterFloats", [Int32].MinValue)
        _orderRouting = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OrderRouting", String.Empty)
        _cultureID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CultureID", [Int64].MinValue)
        _webSiteID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "WebSiteID", [Int32].MinValue)
        ' StoreChangeFund and DefaultStoreTotalFloat use Double.MinValue, unlike the Decimal
        ' floats above, so the two groups need different sentinel checks; converting this Double
        ' sentinel with CDec throws OverflowException because it lies outside Decimal's range.
        _storeChangeFund = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StoreChangeFund", [Double].MinValue)
        _exportStartDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ExportStartDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _defaultStoreTotalFloat = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DefaultStoreTotalFloat", [Double].MinValue)
        ' These five rate fields fall back to plain numbers (40, 1.5, 2, 0 and 0.05) instead of
        ' sentinels, so an entity built without them still holds usable values and nothing can
        ' tell a missing key from a stored value equal to the default. Changing a literal here
        ' changes what every such entity receives.
        _overTimeThreshold = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OverTimeThreshold", 40.0R)
        _overTimeRate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OverTimeRate", 1.5)
        _holidayRate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "HolidayRate", 2.0R)
        _taxRate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TaxRate", 0.0R)
        _dMRRate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "DMRRate", 0.05)
        _skinId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SkinId", [Int16].MinValue)
        _vendorID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", [Int64].MinValue)
        _gLN = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "GLN", String.Empty)
        _isFeeTaxable = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IsFeeTaxable", CType(False, Boolean))
        _labourZoneTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LabourZoneTypeID", [Int32].MinValue)
        _description2 = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description2", String.Empty)
        _grossArea = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "GrossArea", [Int32].MinValue)
        _sellingArea = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SellingArea", [Int32].MinValue)
        _tempCloseDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TempCloseDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _reopenDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReopenDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
        _trafficCounterID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TrafficCounterID", [Int32].MinValue)
        _testMarketID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TestMarketID", [Int32].MinValue)
        ' CalendarID, and the fields from EquipmentTypeID through PreferredDistributionCenterID,
        ' fall back to an empty Nullable, so absence shows as HasValue = False. Read them with
        ' HasValue or GetValueOrDefault, since .Value on an empty Nullable throws
        ' InvalidOperationException.
        _calendarID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CalendarID", CType(Nothing, [Nullable](Of [Int32])))
        _viewRightsEntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ViewRightsEntityID", [Int64].MinValue)
        _storeEmail = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StoreEmail", String.Empty)
        ' Latitude and Longitude fall back to Decimal.MinValue, far outside the real ranges of -90
        ' to 90 and -180 to 180, so a range check on those bounds also rejects the missing case.
        _latitude = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Latitude", Decimal.MinValue)
        _longitude = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Longitude", Decimal.MinValue)
        _timeZone = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TimeZone", String.Empty)
        _aCN = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ACN", String.Empty)
        _storeIPAddress = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "StoreIPAddress", String.Empty)
        ' LiveStatus falls back to the Integer literal 0, so, as with PurchaseJournal, a missing
        ' key equals a stored zero.
        _liveStatus = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "LiveStatus", 0)
        _promotionPathID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PromotionPathID", [Int64].MinValue)
        _globalStoreNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "GlobalStoreNumber", String.Empty)
        _equipmentTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EquipmentTypeID", CType(Nothing, [Nullable](Of [Int32])))
        _outdoorArea = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OutdoorArea", CType(Nothing, [Nullable](Of Decimal)))
        _outdoorSeats = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OutdoorSeats", CType(Nothing, [Nullable](Of [Int32])))
        _indoorArea = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IndoorArea", CType(Nothing, [Nullable](Of Decimal)))
        _indoorSeats = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "IndoorSeats", CType(Nothing, [Nullable](Of [Int32])))
        _meetingTables = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "MeetingTables", CType(Nothing, [Nullable](Of [Int32])))
        _geographicCityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "GeographicCityID", CType(Nothing, [Nullable](Of [Int32])))
        _preferredDistributionCenterID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "PreferredDistributionCenterID", CType(Nothing, [Nullable](Of [Int32])))
        ' When adding a field, add its key here and its assignment in the copy constructor at the
        ' matching position; leaving out the second step means a copied entity will not carry the
        ' new value, with no error raised.
        _notificationCultureID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "NotificationCultureID", [Int64].MinValue)

    End Sub

    ''' <summary>
    ''' Copies another Entity by reading each public property of source and writing it through the
    ''' same property of the new instance. source must not be Nothing, since the first read,
    ''' source.EntityID, throws NullReferenceException. Because assignment goes through setters
    ''' rather than private fields, any validation or tracking in those setters runs for every value
    ''' here but not in the dictionary constructor.
    ''' </summary>
    Public Sub New(ByVal source As Entity)

        EntityID = source.EntityID
        ' Inside the class the unqualified name Entity resolves to the Entity property, not the
        ' type, so this line assigns the property.
        Entity = source.Entity
        EntityTypeID = source.EntityTypeID
        OwnerEntityID = source.OwnerEntityID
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
        ReportsTo = source.ReportsTo
        Style = source.Style
        ' Class is a reserved word, so the property must be bracketed when named alone; after
        ' source. the member access needs no brackets.
        [Class] = source.Class
        Status = source.Status
        Territory = source.Territory
        Ownership = source.Ownership
        EntityOwnershipID = source.EntityOwnershipID
        AreaManager = source.AreaManager
        CurrentPeriod = source.CurrentPeriod
        Currency = source.Currency
        TaxCode = source.TaxCode
        ApplyTax_Product = source.ApplyTax_Product
        FiscalYear = source.FiscalYear
        ABN = source.ABN
        LegalOwner = source.LegalOwner
        FirstName = source.FirstName
        LastName = source.LastName
        Contact_Phone = source.Contact_Phone
        Contact_Fax = source.Contact_Fax
        Contact_Email = source.Contact_Email
        Contact_Mobile = source.Contact_Mobile
        FirstName1 = source.FirstName1
        LastName1 = source.LastName1
        Contact_Phone1 = source.Contact_Phone1
        Contact_Fax1 = source.Contact_Fax1
        Contact_Email1 = source.Contact_Email1
        Contact_Mobile1 = source.Contact_Mobile1
        FirstName2 = source.FirstName2
        LastName2 = source.LastName2
        Contact_Phone2 = source.Contact_Phone2
        Contact_Fax2 = source.Contact_Fax2
        Contact_Email2 = source.Contact_Email2
        Contact_Mobile2 = source.Contact_Mobile2
        FirstName3 = source.FirstName3
        LastName3 = source.LastName3
        Contact_Phone3 = source.Contact_Phone3
        Contact_Fax3 = source.Contact_Fax3
        Contact_Email3 = source.Contact_Email3
        Contact_Mobile3 = source.Contact_Mobile3
        ' Sentinel values pass through unchanged, so a date equal to DATETIME_NULL, or an ID equal
        ' to a MinValue, stays marked as missing in the copy.
        OpenDate = source.OpenDate
        CloseDate = source.CloseDate
        DistributorID = source.DistributorID
        ForecastNewStoreEstimateType = source.ForecastNewStoreEstimateType
        ForecastSimilarStoreID = source.ForecastSimilarStoreID
        ForecastNewStorePercent = source.ForecastNewStorePercent
        ForecastStoreForecastPercent = source.ForecastStoreForecastPercent
        LocationID = source.LocationID
        SiteType = source.SiteType
        ReturnType = source.ReturnType
        PerformForecast = source.PerformForecast
        RoyaltyModel = source.RoyaltyModel
        PrincipalRoyalty = source.PrincipalRoyalty
        PayNote = source.PayNote
        PayFeesInstruction = source.PayFeesInstruction
        PayAdFundInstruction = source.PayAdFundInstruction
        IncludeInStoreSales = source.IncludeInStoreSales
        IncldeInPurchaseReports = source.IncldeInPurchaseReports
        IncludeInBudgetReports = source.IncludeInBudgetReports
        IncludeInManageReports = source.IncludeInManageReports
        UseGPManager = source.UseGPManager
        UseSpeedOfService = source.UseSpeedOfService
        OpenTime = source.OpenTime
        CloseTime = source.CloseTime
        OpenSegment = source.OpenSegment
        CloseSegment = source.CloseSegment
        StoreTitle = source.StoreTitle
        StoreNumber = source.StoreNumber
        KPICOGS = source.KPICOGS
        DefaultAccountLinkID = source.DefaultAccountLinkID
        GLAssignmentCode = source.GLAssignmentCode
        GLCostCentreCode = source.GLCostCentreCode
        AccSystemID = source.AccSystemID
        PurchaseJournal = source.PurchaseJournal
        PayrollCompanyID = source.PayrollCompanyID
        PayrollDivisionID = source.PayrollDivisionID
        PayrollDepartmentID = source.PayrollDepartmentID
        TimeZoneOffsetHours = source.TimeZoneOffsetHours
        LanguageId = source.LanguageId
        QuatroID = source.QuatroID
        LongDateFormat = source.LongDateFormat
        ShortDateFormat = source.ShortDateFormat
        ' These lower-case property names match the lower-case dictionary keys; Visual Basic
        ' identifiers ignore case, so the casing here does not change which property is used.
        currentbalance = source.currentbalance
        isactive = source.isactive
        DefaultStoreFloat = source.DefaultStoreFloat
        DefaultRegisterFloat = source.DefaultRegisterFloat
        TargetStoreFloat = source.TargetStoreFloat
        NumberOfRegisterFloats = source.NumberOfRegisterFloats
        OrderRouting = source.OrderRouting
        CultureID = source.CultureID
        WebSiteID = source.WebSiteID
        StoreChangeFund = source.StoreChangeFund
        ExportStartDate = source.ExportStartDate
        DefaultStoreTotalFloat = source.DefaultStoreTotalFloat
        OverTimeThreshold = source.OverTimeThreshold
        OverTimeRate = source.OverTimeRate
        HolidayRate = source.HolidayRate
        TaxRate = source.TaxRate
        DMRRate = source.DMRRate
        SkinId = source.SkinId
        VendorID = source.VendorID
        GLN = source.GLN
        IsFeeTaxable = source.IsFeeTaxable
        LabourZoneTypeID = source.LabourZoneTypeID
        Description2 = source.Description2
        GrossArea = source.GrossArea
        SellingArea = source.SellingArea
        TempCloseDate = source.TempCloseDate
        ReopenDate = source.ReopenDate
        TrafficCounterID = source.TrafficCounterID
        TestMarketID = source.TestMarketID
        ' Nullable properties carry their empty state across, so HasValue is False in the copy
        ' whenever it was False in the source.
        CalendarID = source.CalendarID
        ViewRightsEntityID = source.ViewRightsEntityID
        StoreEmail = source.StoreEmail
        Latitude = source.Latitude
        Longitude = source.Longitude
        TimeZone = source.TimeZone
        ACN = source.ACN
        StoreIPAddress = source.StoreIPAddress
        LiveStatus = source.LiveStatus
        PromotionPathID = source.PromotionPathID
        GlobalStoreNumber = source.GlobalStoreNumber
        EquipmentTypeID = source.EquipmentTypeID
        OutdoorArea = source.OutdoorArea
        OutdoorSeats = source.OutdoorSeats
        IndoorArea = source.IndoorArea
        IndoorSeats = source.IndoorSeats
        MeetingTables = source.MeetingTables
        GeographicCityID = source.GeographicCityID
        PreferredDistributionCenterID = source.PreferredDistributionCenterID
        ' This is the last of the 148 assignments mirroring the dictionary constructor; any
        ' property left out of this list keeps whatever the new instance starts with, so the copy
        ' would differ from its source silently.
        NotificationCultureID = source.NotificationCultureID

    End Sub


End Class
