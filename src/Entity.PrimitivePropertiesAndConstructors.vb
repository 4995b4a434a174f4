' Exposes the entity's scalar fields as change-aware properties and provides two ways to build the
' object. Each property reads a private backing field. Its setter does nothing unless the incoming
' value differs from the stored one. When it differs, the setter stores the value, sets the shared
' _items field to Nothing, and calls OnPropertyChanged with the property's name as a literal
' string. The change test takes one of three forms depending on the field type: value types,
' String, or Nullable. The parameterless constructor gives fourteen fields fixed starting values.
' The large constructor applies the same starting values, then fills every field from its
' arguments by direct field assignment, which raises no notifications.
Imports System
Imports Brinofen.Common.Collections
Imports Brinofen.Common.Domain
Partial Public Class Entity
    Inherits EntityBase

#Region " Primitive Properties "

    ''' <summary>
    ''' Overridable, so a derived class can replace this getter and setter. The change test, the
    ''' clearing of _items and the notification then only happen if the override calls MyBase. A new
    ''' object from the parameterless constructor reads Short.MinValue here until it is set.
    ''' </summary>
    Public Overridable Property SkinId() As Short
        Get
            Return _skinId
        End Get
        Set(ByVal value As Short)
            ' Boxing a Short always produces an object, so none of the Is Nothing branches can
            ' decide the outcome and only the Equals comparison matters. For example, 3 to 3 skips
            ' the whole block, and 3 to 4 stores 4, clears _items and notifies.
            If (CObj(_skinId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _skinId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_skinId) IsNot Nothing)) Then
                _skinId = value
                ' This runs before OnPropertyChanged, so a handler that reads Items sees the
                ' new value. Every non-nullable setter in this file clears _items once
                ' its value differs.
                _items = Nothing
                OnPropertyChanged("SkinId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at Long.MinValue on a parameterless-constructed object, not at zero.
    ''' </summary>
    Public Overridable Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            ' Assigning the value already held, such as 7 when VendorID is 7, leaves the field and
            ' the cached _items untouched and raises nothing. Repeated identical assignments
            ' therefore keep the cache.
            If (CObj(_vendorID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorID) IsNot Nothing)) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' String properties like this one store exactly what the caller passes, including Nothing or
    ''' an empty string, with no trimming or format check.
    ''' </summary>
    Public Overridable Property GLN() As String
        Get
            Return _gLN
        End Get
        Set(ByVal value As String)
            ' The first OrElse branch catches the move from Nothing to a value before _gLN.Equals
            ' is reached, so Equals is never called on a Nothing field. String.Equals is ordinal
            ' and case-sensitive: "abc" to "ABC" counts as a change, and Nothing and "" are
            ' treated as different values.
            If (_gLN Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _gLN.Equals(value)) OrElse (value Is Nothing AndAlso _gLN IsNot Nothing)) Then
                _gLN = value
                _items = Nothing
                OnPropertyChanged("GLN")
            End If
        End Set
    End Property

    Public Overridable Property IsFeeTaxable() As Boolean
        Get
            Return _isFeeTaxable
        End Get
        Set(ByVal value As Boolean)
            ' A Boolean only changes between True and False. Setting True while it is already True
            ' skips the block, so no notification is raised and _items is kept.
            If (CObj(_isFeeTaxable) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _isFeeTaxable.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isFeeTaxable) IsNot Nothing)) Then
                _isFeeTaxable = value
                _items = Nothing
                OnPropertyChanged("IsFeeTaxable")
            End If
        End Set
    End Property

    Public Overridable Property LabourZoneTypeID() As Integer
        Get
            Return _labourZoneTypeID
        End Get
        Set(ByVal value As Integer)
            ' Like the other Integer setters, any Integer is accepted. No range or sign check is
            ' made before the value is stored.
            If (CObj(_labourZoneTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _labourZoneTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_labourZoneTypeID) IsNot Nothing)) Then
                _labourZoneTypeID = value
                _items = Nothing
                ' The name passed here is a literal, so renaming the property without updating the
                ' string makes listeners see a name that no longer matches.
                OnPropertyChanged("LabourZoneTypeID")
            End If
        End Set
    End Property

    Public Overridable Property Description2() As String
        Get
            Return _description2
        End Get
        Set(ByVal value As String)
            ' Moving from "" to Nothing passes the third branch and counts as a change. Moving
            ' from Nothing to Nothing matches no branch and does nothing.
            If (_description2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _description2.Equals(value)) OrElse (value Is Nothing AndAlso _description2 IsNot Nothing)) Then
                _description2 = value
                _items = Nothing
                OnPropertyChanged("Description2")
            End If
        End Set
    End Property

    Public Overridable Property GrossArea() As Integer
        Get
            Return _grossArea
        End Get
        Set(ByVal value As Integer)
            ' GrossArea and SellingArea are set independently. Neither setter compares its value
            ' with the other, so any pair of Integers can be stored.
            If (CObj(_grossArea) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _grossArea.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_grossArea) IsNot Nothing)) Then
                _grossArea = value
                _items = Nothing
                OnPropertyChanged("GrossArea")
            End If
        End Set
    End Property

    Public Overridable Property SellingArea() As Integer
        Get
            Return _sellingArea
        End Get
        Set(ByVal value As Integer)
            ' Same value-type change test as GrossArea: only a different Integer stores the value,
            ' clears _items and notifies.
            If (CObj(_sellingArea) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _sellingArea.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sellingArea) IsNot Nothing)) Then
                _sellingArea = value
                _items = Nothing
                OnPropertyChanged("SellingArea")
            End If
        End Set
    End Property

    Public Overridable Property TempCloseDate() As DateTime
        Get
            Return _tempCloseDate
        End Get
        Set(ByVal value As DateTime)
            ' DateTime.Equals compares ticks only, so a new value with the same ticks but a
            ' different Kind (Local against Utc) is seen as equal. It is not stored, and the old
            ' Kind stays.
            If (CObj(_tempCloseDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _tempCloseDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tempCloseDate) IsNot Nothing)) Then
                _tempCloseDate = value
                _items = Nothing
                OnPropertyChanged("TempCloseDate")
            End If
        End Set
    End Property

    Public Overridable Property ReopenDate() As DateTime
        Get
            Return _reopenDate
        End Get
        Set(ByVal value As DateTime)
            ' No ordering check is made against TempCloseDate. A ReopenDate earlier than
            ' TempCloseDate is stored without complaint.
            If (CObj(_reopenDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _reopenDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reopenDate) IsNot Nothing)) Then
                _reopenDate = value
                _items = Nothing
                OnPropertyChanged("ReopenDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at Int32.MinValue on a parameterless-constructed object. TestMarketID follows the
    ''' same pattern.
    ''' </summary>
    Public Overridable Property TrafficCounterID() As Integer
        Get
            Return _trafficCounterID
        End Get
        Set(ByVal value As Integer)
            If (CObj(_trafficCounterID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _trafficCounterID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_trafficCounterID) IsNot Nothing)) Then
                _trafficCounterID = value
                _items = Nothing
                OnPropertyChanged("TrafficCounterID")
            End If
        End Set
    End Property

    Public Overridable Property TestMarketID() As Integer
        Get
            Return _testMarketID
        End Get
        Set(ByVal value As Integer)
            ' Value-type change test: only a different Integer stores the value, clears _items and
            ' raises the notification.
            If (CObj(_testMarketID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _testMarketID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_testMarketID) IsNot Nothing)) Then
                _testMarketID = value
                _items = Nothing
                OnPropertyChanged("TestMarketID")
            End If
        End Set
    End Property

    Public Overridable Property CalendarID() As Nullable(Of Integer)
        Get
            Return _calendarID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' The Nullable test covers four cases. Nothing to 5 passes the first branch. 5 to 6
            ' passes the second. 5 to Nothing passes the second, because boxing an empty Nullable
            ' gives Nothing and Integer.Equals(Nothing) is False. Nothing to Nothing matches
            ' neither branch and does nothing.
            If (Not _calendarID.HasValue AndAlso value.HasValue) OrElse (_calendarID.HasValue AndAlso Not _calendarID.Value.Equals(value)) Then
                _calendarID = value
                _items = Nothing
                OnPropertyChanged("CalendarID")
            End If
        End Set
    End Property

    Public Overridable Property ViewRightsEntityID() As Long
        Get
            Return _viewRightsEntityID
        End Get
        Set(ByVal value As Long)
            ' Long comparison as in VendorID: only a different number triggers the store, the
            ' _items reset and the notification.
            If (CObj(_viewRightsEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _viewRightsEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_viewRightsEntityID) IsNot Nothing)) Then
                _viewRightsEntityID = value
                _items = Nothing
                OnPropertyChanged("ViewRightsEntityID")
            End If
        End Set
    End Property

    Public Overridable Property StoreEmail() As String
        Get
            Return _storeEmail
        End Get
        Set(ByVal value As String)
            ' The address text is kept as given. Because the comparison is ordinal, a change that
            ' differs only in letter case still counts as a new value.
            If (_storeEmail Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _storeEmail.Equals(value)) OrElse (value Is Nothing AndAlso _storeEmail IsNot Nothing)) Then
                _storeEmail = value
                _items = Nothing
                OnPropertyChanged("StoreEmail")
            End If
        End Set
    End Property

    Public Overridable Property Latitude() As Decimal
        Get
            Return _latitude
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, not scale. Setting 1.5 when 1.50 is stored is
            ' seen as no change, so the field keeps 1.50 and nothing is raised.
            If (CObj(_latitude) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _latitude.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_latitude) IsNot Nothing)) Then
                _latitude = value
                _items = Nothing
                OnPropertyChanged("Latitude")
            End If
        End Set
    End Property

    Public Overridable Property Longitude() As Decimal
        Get
            Return _longitude
        End Get
        Set(ByVal value As Decimal)
            ' Starts at Decimal.MinValue on a parameterless-constructed object, as Latitude does.
            ' No range check is made when a value is set.
            If (CObj(_longitude) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _longitude.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_longitude) IsNot Nothing)) Then
                _longitude = value
                _items = Nothing
                OnPropertyChanged("Longitude")
            End If
        End Set
    End Property

    Public Overridable Property TimeZone() As String
        Get
            Return _timeZone
        End Get
        Set(ByVal value As String)
            ' Stored as free text. Nothing here parses it or checks that it names a known zone.
            If (_timeZone Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _timeZone.Equals(value)) OrElse (value Is Nothing AndAlso _timeZone IsNot Nothing)) Then
                _timeZone = value
                _items = Nothing
                OnPropertyChanged("TimeZone")
            End If
        End Set
    End Property

    Public Overridable Property ACN() As String
        Get
            Return _aCN
        End Get
        Set(ByVal value As String)
            ' Same String change test as GLN: Nothing to a value, a value to Nothing, and any
            ' ordinal difference each count as a change.
            If (_aCN Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _aCN.Equals(value)) OrElse (value Is Nothing AndAlso _aCN IsNot Nothing)) Then
                _aCN = value
                _items = Nothing
                OnPropertyChanged("ACN")
            End If
        End Set
    End Property

    Public Overridable Property StoreIPAddress() As String
        Get
            Return _storeIPAddress
        End Get
        Set(ByVal value As String)
            If (_storeIPAddress Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _storeIPAddress.Equals(value)) OrElse (value Is Nothing AndAlso _storeIPAddress IsNot Nothing)) Then
                _storeIPAddress = value
                _items = Nothing
                OnPropertyChanged("StoreIPAddress")
            End If
        End Set
    End Property

    Public Overridable Property LiveStatus() As Integer
        Get
            Return _liveStatus
        End Get
        Set(ByVal value As Integer)
            ' The parameterless constructor sets 0 here explicitly. A first assignment of 0
            ' therefore raises nothing.
            If (CObj(_liveStatus) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _liveStatus.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_liveStatus) IsNot Nothing)) Then
                _liveStatus = value
                _items = Nothing
                OnPropertyChanged("LiveStatus")
            End If
        End Set
    End Property

    Public Overridable Property PromotionPathID() As Long
        Get
            Return _promotionPathID
        End Get
        Set(ByVal value As Long)
            ' Starts at Long.MinValue. Setting it to Long.MinValue on a fresh object counts as no
            ' change.
            If (CObj(_promotionPathID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _promotionPathID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_promotionPathID) IsNot Nothing)) Then
                _promotionPathID = value
                _items = Nothing
                OnPropertyChanged("PromotionPathID")
            End If
        End Set
    End Property

    Public Overridable Property GlobalStoreNumber() As String
        Get
            Return _globalStoreNumber
        End Get
        Set(ByVal value As String)
            ' Compared as text, so "0012" and "12" are different values and moving between them
            ' raises a notification.
            If (_globalStoreNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _globalStoreNumber.Equals(value)) OrElse (value Is Nothing AndAlso _globalStoreNumber IsNot Nothing)) Then
                _globalStoreNumber = value
                _items = Nothing
                OnPropertyChanged("GlobalStoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property EquipmentTypeID() As Nullable(Of Integer)
        Get
            Return _equipmentTypeID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullable test as for CalendarID: only a move into, out of, or between held values
            ' clears _items and notifies.
            If (Not _equipmentTypeID.HasValue AndAlso value.HasValue) OrElse (_equipmentTypeID.HasValue AndAlso Not _equipmentTypeID.Value.Equals(value)) Then
                _equipmentTypeID = value
                _items = Nothing
                OnPropertyChanged("EquipmentTypeID")
            End If
        End Set
    End Property

    Public Overridable Property OutdoorArea() As Nullable(Of Decimal)
        Get
            Return _outdoorArea
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' Combines the Nullable test with Decimal value equality. 2.0 to 2.00 raises nothing,
            ' while 2.0 to Nothing does.
            If (Not _outdoorArea.HasValue AndAlso value.HasValue) OrElse (_outdoorArea.HasValue AndAlso Not _outdoorArea.Value.Equals(value)) Then
                _outdoorArea = value
                _items = Nothing
                OnPropertyChanged("OutdoorArea")
            End If
        End Set
    End Property

    Public Overridable Property OutdoorSeats() As Nullable(Of Integer)
        Get
            Return _outdoorSeats
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nothing and 0 are distinct. Setting 0 to Nothing, or Nothing to 0, each counts as a
            ' change and raises a notification.
            If (Not _outdoorSeats.HasValue AndAlso value.HasValue) OrElse (_outdoorSeats.HasValue AndAlso Not _outdoorSeats.Value.Equals(value)) Then
                _outdoorSeats = value
                _items = Nothing
                OnPropertyChanged("OutdoorSeats")
            End If
        End Set
    End Property

    Public Overridable Property IndoorArea() As Nullable(Of Decimal)
        Get
            Return _indoorArea
        End Get
        Set(ByVal value As Nullable(Of Decimal))
            ' Same Nullable(Of Decimal) rules as OutdoorArea. The stored scale stays unchanged
            ' when a numerically equal value is assigned.
            If (Not _indoorArea.HasValue AndAlso value.HasValue) OrElse (_indoorArea.HasValue AndAlso Not _indoorArea.Value.Equals(value)) Then
                _indoorArea = value
                _items = Nothing
                OnPropertyChanged("IndoorArea")
            End If
        End Set
    End Property

    Public Overridable Property IndoorSeats() As Nullable(Of Integer)
        Get
            Return _indoorSeats
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Same Nullable(Of Integer) rules as OutdoorSeats, with Nothing treated as separate
            ' from 0.
            If (Not _indoorSeats.HasValue AndAlso value.HasValue) OrElse (_indoorSeats.HasValue AndAlso Not _indoorSeats.Value.Equals(value)) Then
                _indoorSeats = value
                _items = Nothing
                OnPropertyChanged("IndoorSeats")
            End If
        End Set
    End Property

    Public Overridable Property MeetingTables() As Nullable(Of Integer)
        Get
            Return _meetingTables
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullable(Of Integer) test: a value differing only in whether it holds a number still
            ' counts as a change.
            If (Not _meetingTables.HasValue AndAlso value.HasValue) OrElse (_meetingTables.HasValue AndAlso Not _meetingTables.Value.Equals(value)) Then
                _meetingTables = value
                _items = Nothing
                OnPropertyChanged("MeetingTables")
            End If
        End Set
    End Property

    Public Overridable Property GeographicCityID() As Nullable(Of Integer)
        Get
            Return _geographicCityID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Nullable(Of Integer) test as above, so clearing the value to Nothing raises a
            ' notification.
            If (Not _geographicCityID.HasValue AndAlso value.HasValue) OrElse (_geographicCityID.HasValue AndAlso Not _geographicCityID.Value.Equals(value)) Then
                _geographicCityID = value
                _items = Nothing
                OnPropertyChanged("GeographicCityID")
            End If
        End Set
    End Property

    Public Overridable Property PreferredDistributionCenterID() As Nullable(Of Integer)
        Get
            Return _preferredDistributionCenterID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            ' Last of the Nullable setters. It follows the same store, clear _items, notify order
            ' as every other setter.
            If (Not _preferredDistributionCenterID.HasValue AndAlso value.HasValue) OrElse (_preferredDistributionCenterID.HasValue AndAlso Not _preferredDistributionCenterID.Value.Equals(value)) Then
                _preferredDistributionCenterID = value
                _items = Nothing
                OnPropertyChanged("PreferredDistributionCenterID")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' EntityBase's parameterless constructor runs first, implicitly, before these assignments.
    ''' Fields are written directly here, so no setter logic runs and no notification is raised.
    ''' </summary>
    Public Sub New()
        _entityOwnershipID = Int32.MinValue
        ' Fixed Double starting values for the rate and threshold fields, applied to every object
        ' built with this constructor.
        _overTimeThreshold = 40.0
        _overTimeRate = 1.5
        _holidayRate = 2.0
        _taxRate = 0.0
        _dMRRate = 0.05
        ' A fresh object reports the smallest value of each field's type for these members rather
        ' than zero. Reading SkinId on a new instance gives Short.MinValue.
        _skinId = Short.MinValue
        _vendorID = Long.MinValue
        _trafficCounterID = Int32.MinValue
        _testMarketID = Int32.MinValue
        _latitude = Decimal.MinValue
        _longitude = Decimal.MinValue
        ' Set explicitly to 0, unlike the neighbouring numeric fields, which start at their type's
        ' MinValue.
        _liveStatus = 0
        _promotionPathID = Long.MinValue
    End Sub

    ''' <summary>
    ''' All arguments are positional, and many adjacent parameters share a type. Swapping two of
    ''' them, such as address1 and address2 or latitude and longitude, compiles without error and
    ''' stores each value in the other's field.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal entity As String, ByVal entityTypeID As Long, ByVal ownerEntityID As Long, ByVal address1 As String, ByVal address2 As String, ByVal city As String, ByVal state As String, ByVal postCode As String, ByVal country As String, ByVal telephone As String, ByVal fax As String, ByVal mailAddress1 As String, ByVal mailAddress2 As String, ByVal mailCity As String, _
                   ByVal mailState As String, ByVal mailPostCode As String, ByVal mailCountry As String, ByVal reportsTo As Long, ByVal style As String, ByVal [class] As String, ByVal status As String, ByVal territory As String, ByVal ownership As String, ByVal entityOwnershipID As Integer, ByVal areaManager As String, ByVal currentPeriod As Long, ByVal currency As Long, ByVal taxCode As Short, _
                   ByVal applyTax_Product As Integer, ByVal fiscalYear As Long, ByVal aBN As String, ByVal legalOwner As String, ByVal firstName As String, ByVal lastName As String, ByVal contact_Phone As String, ByVal contact_Fax As String, ByVal contact_Email As String, ByVal contact_Mobile As String, ByVal firstName1 As String, ByVal lastName1 As String, _
                   ByVal contact_Phone1 As String, ByVal contact_Fax1 As String, ByVal contact_Email1 As String, ByVal contact_Mobile1 As String, ByVal firstName2 As String, ByVal lastName2 As String, ByVal contact_Phone2 As String, ByVal contact_Fax2 As String, ByVal contact_Email2 As String, ByVal contact_Mobile2 As String, ByVal firstName3 As String, ByVal lastName3 As String, _
                   ByVal contact_Phone3 As String, ByVal contact_Fax3 As String, ByVal contact_Email3 As String, ByVal contact_Mobile3 As String, ByVal openDate As DateTime, ByVal closeDate As DateTime, ByVal distributorID As Long, ByVal forecastNewStoreEstimateType As String, ByVal forecastSimilarStoreID As Long, ByVal forecastNewStorePercent As Double, _
                   ByVal forecastStoreForecastPercent As Double, ByVal locationID As Long, ByVal siteType As String, ByVal returnType As String, ByVal performForecast As Integer, ByVal royaltyModel As String, ByVal principalRoyalty As Double, ByVal payNote As Integer, ByVal payFeesInstruction As String, ByVal payAdFundInstruction As String, ByVal includeInStoreSales As Integer, _
                   ByVal incldeInPurchaseReports As Integer, ByVal includeInBudgetReports As Integer, ByVal includeInManageReports As Integer, ByVal useGPManager As Integer, ByVal useSpeedOfService As Integer, ByVal openTime As String, ByVal closeTime As String, ByVal openSegment As Integer, ByVal closeSegment As Integer, ByVal storeTitle As String, _
                   ByVal storeNumber As String, ByVal kPICOGS As Integer, ByVal defaultAccountLinkID As Long, ByVal gLAssignmentCode As String, ByVal gLCostCentreCode As String, ByVal accSystemID As Long, ByVal purchaseJournal As Byte, ByVal payrollCompanyID As String, ByVal payrollDivisionID As String, ByVal payrollDepartmentID As String, _
                   ByVal timeZoneOffsetHours As Double, ByVal languageId As Integer, ByVal quatroID As String, ByVal longDateFormat As String, ByVal shortDateFormat As String, ByVal currentbalance As Double, ByVal isactive As Boolean, ByVal defaultStoreFloat As Decimal, ByVal defaultRegisterFloat As Decimal, ByVal targetStoreFloat As Decimal, _
                   ByVal numberOfRegisterFloats As Integer, ByVal orderRouting As String, ByVal cultureID As Long, ByVal webSiteID As Integer, ByVal storeChangeFund As Double, ByVal exportStartDate As DateTime, ByVal defaultStoreTotalFloat As Double, ByVal overTimeThreshold As Double, ByVal overTimeRate As Double, ByVal holidayRate As Double, _
                   ByVal taxRate As Double, ByVal dMRRate As Double, ByVal skinId As Short, ByVal vendorID As Long, ByVal gLN As String, ByVal isFeeTaxable As Boolean, ByVal labourZoneTypeID As Integer, ByVal description2 As String, ByVal grossArea As Integer, ByVal sellingArea As Integer, _
                   ByVal tempCloseDate As DateTime, ByVal reopenDate As DateTime, ByVal trafficCounterID As Integer, ByVal testMarketID As Integer, ByVal calendarID As Nullable(Of Integer), ByVal viewRightsEntityID As Long, ByVal storeEmail As String, ByVal latitude As Decimal, ByVal longitude As Decimal, ByVal timeZone As String, _
                   ByVal aCN As String, ByVal storeIPAddress As String, ByVal liveStatus As Integer, ByVal promotionPathID As Long, ByVal globalStoreNumber As String, ByVal equipmentTypeID As Nullable(Of Integer), ByVal outdoorArea As Nullable(Of Decimal), ByVal outdoorSeats As Nullable(Of Integer), ByVal indoorArea As Nullable(Of Decimal), ByVal indoorSeats As Nullable(Of Integer), _
                   ByVal meetingTables As Nullable(Of Integer), ByVal geographicCityID As Nullable(Of Integer), ByVal preferredDistributionCenterID As Nullable(Of Integer), ByVal notificationCultureID As Long)

        ' These starting values match the parameterless constructor. Each of the fourteen is
        ' assigned again from its argument below, so the object ends up holding the caller's
        ' values.
        _entityOwnershipID = Int32.MinValue
        _overTimeThreshold = 40.0
        _overTimeRate = 1.5
        _holidayRate = 2.0
        _taxRate = 0.0
        _dMRRate = 0.05
        _skinId = Short.MinValue
        _vendorID = Long.MinValue
        _trafficCounterID = Int32.MinValue
        _testMarketID = Int32.MinValue
        _latitude = Decimal.MinValue
        _longitude = Decimal.MinValue
        _liveStatus = 0
        _promotionPathID = Long.MinValue

        ' Every field is assigned straight from its argument rather than through its property. The
        ' setters' change tests are bypassed, _items is not reset, and OnPropertyChanged is never
        ' called during construction.
        _entityID = entityID
        _entity = entity
        _entityTypeID = entityTypeID
        _ownerEntityID = ownerEntityID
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
        _reportsTo = reportsTo
        _style = style
        ' The parameter is bracketed because Class is a Visual Basic keyword. The field it fills
        ' is _class.
        _class = [class]
        _status = status
        _territory = territory
        _ownership = ownership
        ' Replaces the Int32.MinValue set above with the caller's argument.
        _entityOwnershipID = entityOwnershipID
        _areaManager = areaManager
        _currentPeriod = currentPeriod
        _currency = currency
        _taxCode = taxCode
        _applyTax_Product = applyTax_Product
        _fiscalYear = fiscalYear
        _aBN = aBN
        _legalOwner = legalOwner
        _firstName = firstName
        _lastName = lastName
        _contact_Phone = contact_Phone
        _contact_Fax = contact_Fax
        _contact_Email = contact_Email
        _contact_Mobile = contact_Mobile
        _firstName1 = firstName1
        _lastName1 = lastName1
        _contact_Phone1 = contact_Phone1
        _contact_Fax1 = contact_Fax1
        _contact_Email1 = contact_Email1
        _contact_Mobile1 = contact_Mobile1
        _firstName2 = firstName2
        _lastName2 = lastName2
        _contact_Phone2 = contact_Phone2
        _contact_Fax2 = contact_Fax2
        _contact_Email2 = contact_Email2
        _contact_Mobile2 = contact_Mobile2
        _firstName3 = firstName3
        _lastName3 = lastName3
        _contact_Phone3 = contact_Phone3
        _contact_Fax3 = contact_Fax3
        _contact_Email3 = contact_Email3
        _contact_Mobile3 = contact_Mobile3
        _openDate = openDate
        _closeDate = closeDate
        _distributorID = distributorID
        _forecastNewStoreEstimateType = forecastNewStoreEstimateType
        _forecastSimilarStoreID = forecastSimilarStoreID
        _forecastNewStorePercent = forecastNewStorePercent
        _forecastStoreForecastPercent = forecastStoreForecastPercent
        _locationID = locationID
        _siteType = siteType
        _returnType = returnType
        _performForecast = performForecast
        _royaltyModel = royaltyModel
        _principalRoyalty = principalRoyalty
        _payNote = payNote
        _payFeesInstruction = payFeesInstruction
        _payAdFundInstruction = payAdFundInstruction
        _includeInStoreSales = includeInStoreSales
        _incldeInPurchaseReports = incldeInPurchaseReports
        _includeInBudgetReports = includeInBudgetReports
        _includeInManageReports = includeInManageReports
        _useGPManager = useGPManager
        _useSpeedOfService = useSpeedOfService
        _openTime = openTime
        _closeTime = closeTime
        _openSegment = openSegment
        _closeSegment = closeSegment
        _storeTitle = storeTitle
        _storeNumber = storeNumber
        _kPICOGS = kPICOGS
        _defaultAccountLinkID = defaultAccountLinkID
        _gLAssignmentCode = gLAssignmentCode
        _gLCostCentreCode = gLCostCentreCode
        _accSystemID = accSystemID
        _purchaseJournal = purchaseJournal
        _payrollCompanyID = payrollCompanyID
        _payrollDivisionID = payrollDivisionID
        _payrollDepartmentID = payrollDepartmentID
        _timeZoneOffsetHours = timeZoneOffsetHours
        _languageId = languageId
        _quatroID = quatroID
        _longDateFormat = longDateFormat
        _shortDateFormat = shortDateFormat
        _currentbalance = currentbalance
        _isactive = isactive
        _defaultStoreFloat = defaultStoreFloat
        _defaultRegisterFloat = defaultRegisterFloat
        _targetStoreFloat = targetStoreFloat
        _numberOfRegisterFloats = numberOfRegisterFloats
        _orderRouting = orderRouting
        _cultureID = cultureID
        _webSiteID = webSiteID
        _storeChangeFund = storeChangeFund
        _exportStartDate = exportStartDate
        _defaultStoreTotalFloat = defaultStoreTotalFloat
        ' The rate and threshold defaults set above are replaced here by the arguments, including
        ' a caller's 0.0.
        _overTimeThreshold = overTimeThreshold
        _overTimeRate = overTimeRate
        _holidayRate = holidayRate
        _taxRate = taxRate
        _dMRRate = dMRRate
        ' From here on the fields match the properties in this file. They are assigned in the same
        ' order the properties are declared.
        _skinId = skinId
        _vendorID = vendorID
        _gLN = gLN
        _isFeeTaxable = isFeeTaxable
        _labourZoneTypeID = labourZoneTypeID
        _description2 = description2
        _grossArea = grossArea
        _sellingArea = sellingArea
        _tempCloseDate = tempCloseDate
        _reopenDate = reopenDate
        _trafficCounterID = trafficCounterID
        _testMarketID = testMarketID
        ' A Nullable argument may be Nothing, and it is stored as such with no substitution.
        _calendarID = calendarID
        _viewRightsEntityID = viewRightsEntityID
        _storeEmail = storeEmail
        _latitude = latitude
        _longitude = longitude
        _timeZone = timeZone
        _aCN = aCN
        _storeIPAddress = storeIPAddress
        _liveStatus = liveStatus
        _promotionPathID = promotionPathID
        _globalStoreNumber = globalStoreNumber
        _equipmentTypeID = equipmentTypeID
        _outdoorArea = outdoorArea
        _outdoorSeats = outdoorSeats
        _indoorArea = indoorArea
        _indoorSeats = indoorSeats
        _meetingTables = meetingTables
        _geographicCityID = geographicCityID
        _preferredDistributionCenterID = preferredDistributionCenterID
        ' Filled only by this constructor among those here. The parameterless constructor leaves
        ' it unassigned.
        _notificationCultureID = notificationCultureID
    End Sub

#End Region

End Class
