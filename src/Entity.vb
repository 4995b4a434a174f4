#Region " Imports "

Imports System.Xml.Serialization
Imports Brinofen.Common.Assertions
Imports Brinofen.Common.Domain
Imports Brinofen.BusinessObjects.Core

#End Region

<Serializable()>
Partial Public Class [Entity]
	Inherits EntityBase

#Region " Constants "

	''' <summary>
	''' A serializable site record. Each property setter in this region follows one pattern. If
	''' the new value differs from the stored one, it stores the value, drops the _items cache,
	''' and raises a change notice under the property's name. If the value is equal, nothing
	''' happens.
	''' </summary>
	Public Const EmptyIPAddress As String = "000.000.000.000"

#End Region

#Region " Attributes "

	''' <summary>
	''' Backing fields are hidden from the debugger's variable windows, so only the public
	''' properties show there. Read a value through its property when debugging.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _entityID As Int64
	''' <summary>
	''' Like every String field here, _entity starts as Nothing rather than an empty string, so the
	''' Entity getter returns Nothing on a new instance until a value is assigned.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _entity As String
	''' <summary>
	''' A freshly built record reads 0 here, and the EntityTypeID setter treats an assignment of 0
	''' to a new instance as no change.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _entityTypeID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _ownerEntityID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _address1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _address2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _city As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _state As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _postCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _country As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _telephone As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _fax As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _mailAddress1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _mailAddress2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _mailCity As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _mailState As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _mailPostCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _mailCountry As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _reportsTo As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _style As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _class As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _status As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _territory As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _ownership As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _entityOwnershipID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _areaManager As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _currentPeriod As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _currency As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _taxCode As Int16
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _applyTax_Product As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _fiscalYear As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _aBN As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _legalOwner As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _firstName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _lastName As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Phone As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Fax As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Email As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Mobile As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _firstName1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _lastName1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Phone1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Fax1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Email1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Mobile1 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _firstName2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _lastName2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Phone2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Fax2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Email2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Mobile2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _firstName3 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _lastName3 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Phone3 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Fax3 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Email3 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _contact_Mobile3 As String
	''' <summary>
	''' DateTime is a value type, so an unset date here is DateTime.MinValue, never Nothing.
	''' Code that needs "no date" has to test for that value.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _openDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _closeDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _distributorID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _forecastNewStoreEstimateType As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _forecastSimilarStoreID As Int64
	''' <summary>
	''' A Double stores binary fractions, so a percent such as 0.1 is not held exactly, and a value
	''' computed elsewhere may differ from it in the last bits.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _forecastNewStorePercent As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _forecastStoreForecastPercent As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _locationID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _siteType As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _returnType As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _performForecast As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _royaltyModel As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _principalRoyalty As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _payNote As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _payFeesInstruction As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _payAdFundInstruction As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _includeInStoreSales As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _incldeInPurchaseReports As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _includeInBudgetReports As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _includeInManageReports As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _useGPManager As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _useSpeedOfService As Integer
	''' <summary>
	''' The open and close times are kept as text rather than a time type, so nothing here checks
	''' their format or that the close comes after the open.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _openTime As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _closeTime As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _openSegment As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _closeSegment As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _storeTitle As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _storeNumber As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _kPICOGS As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _defaultAccountLinkID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _gLAssignmentCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _gLCostCentreCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _accSystemID As Int64
	''' <summary>
	''' A Byte holds only 0 to 255. By default, converting a larger number such as 256 into it
	''' raises an overflow error rather than wrapping around.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _purchaseJournal As Byte
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _payrollCompanyID As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _payrollDivisionID As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _payrollDepartmentID As String
	''' <summary>
	''' A Double can hold fractional hours, so an offset such as 5.5 is stored as given rather than
	''' being rounded to whole hours.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _timeZoneOffsetHours As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _languageId As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _quatroID As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _longDateFormat As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _shortDateFormat As String
	''' <summary>
	''' This balance is a Double, while the float fields below are Decimal, so arithmetic on this
	''' field can pick up binary rounding that the Decimal fields avoid.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _currentbalance As Double
	''' <summary>
	''' A Boolean starts as False, so a new record reads as not active until this field is set.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _isactive As Boolean
	''' <summary>
	''' Decimal keeps base-10 amounts exactly. Adding 0.1 ten times gives exactly 1 here, which a
	''' Double such as _currentbalance does not promise.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _defaultStoreFloat As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _defaultRegisterFloat As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _targetStoreFloat As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _numberOfRegisterFloats As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _orderRouting As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _cultureID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _notificationCultureID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _webSiteID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _storeChangeFund As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _exportStartDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _defaultStoreTotalFloat As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _overTimeThreshold As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _overTimeRate As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _holidayRate As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _taxRate As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _dMRRate As Double
	''' <summary>
	''' Short is the same type as Int16, so it has the same range and the same overflow behaviour on
	''' conversion as the TaxCode field.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _skinId As Short
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _vendorID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _gLN As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _isFeeTaxable As Boolean
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _labourZoneTypeID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _description2 As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _grossArea As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _sellingArea As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _tempCloseDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _reopenDate As DateTime
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _trafficCounterID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _testMarketID As Integer
	''' <summary>
	''' This and the other Nullable fields can tell "not set" (HasValue is False) apart from a
	''' stored 0. The plain Integer and Int64 fields cannot, and default to 0.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _calendarID As Nullable(Of Integer)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _viewRightsEntityID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _storeEmail As String
	''' <summary>
	''' A Decimal starts at 0, and 0 is also a real coordinate. A record with both latitude and
	''' longitude at 0 may be unset or may lie at that point, and these fields alone cannot tell
	''' which.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _latitude As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _longitude As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _timeZone As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _aCN As String
	''' <summary>
	''' Nothing in this region fills this field with EmptyIPAddress. A new record holds Nothing
	''' here, not that constant.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _storeIPAddress As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _liveStatus As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _promotionPathID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _globalStoreNumber As String
	''' <summary>
	''' Int32 is the same type as Integer, so this field behaves exactly like _calendarID's
	''' Nullable(Of Integer).
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _equipmentTypeID As Nullable(Of Int32)
	''' <summary>
	''' Nullable(Of Decimal) keeps the exact Decimal amount when set, and when unset reads as
	''' HasValue False rather than 0.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _outdoorArea As Nullable(Of Decimal)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _outdoorSeats As Nullable(Of Int32)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _indoorArea As Nullable(Of Decimal)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _indoorSeats As Nullable(Of Int32)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _meetingTables As Nullable(Of Int32)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _geographicCityID As Nullable(Of Int32)
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _preferredDistributionCenterID As Nullable(Of Int32)

	''' <summary>
	''' As a Shared field, one instance serves every record. Shared fields are not part of an
	''' instance's serialized state.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private Shared _empty As [Entity]

	''' <summary>
	''' Every setter in this region sets this to Nothing when its value changes, so any reader
	''' must expect Nothing and rebuild. It has no NonSerialized mark, so binary serialization
	''' includes it, and anything stored in it must itself be serializable.
	''' </summary>
	Private _items As Dictionary(Of String, Object)
	''' <summary>
	''' The setters in this region never touch these three fields. Changing a property leaves
	''' them as they were and resets only _items.
	''' </summary>
	Private _entityBrandIDs As List(Of Integer)
	''' <summary>
	''' These two hold their channel IDs as a single String rather than a list like _entityBrandIDs,
	''' so this region does no parsing or joining of individual IDs.
	''' </summary>
	Private _entityOrderChannelIDs As String
	Private _entityDeliveryChannelIDs As String

#End Region

#Region " Implementation of IEntity "

	''' <summary>
	''' The properties are Overridable. An override that does not call MyBase loses both the
	''' change notice and the reset of _items.
	''' </summary>
	Public Overridable Property EntityID() As Int64
		Get
			' The getter reads the field directly, with no lookup or conversion, so reading
			' EntityID never raises a notice or touches _items.
			Return _entityID
		End Get
		Set(ByVal value As Int64)
			' CObj boxes an Int64, and a boxed value type is never Nothing. So for this field
			' the test comes down to Not Equals. For example, setting 42 over 42 does nothing,
			' while setting 43 over 42 stores the value, raises the notice and clears _items.
			' The same holds for every numeric property below.
			If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
				' The value is stored before _items is cleared and before the notice, so a
				' PropertyChanged handler that reads EntityID back gets the new value.
				_entityID = value
				' The name passed here must match the property's name exactly. If the property
				' is renamed without updating this literal, bound listeners stop seeing
				' changes.
				' The cache is dropped before OnPropertyChanged runs. Anything a
				' handler reads from Items during the notice already reflects this change.
				_items = Nothing
				' If a handler sets EntityID again to the value just stored, the nested setter
				' finds the two equal and returns, so no second notice follows.
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	''' <summary>
	''' The brackets only escape the name. The notice below is raised as "Entity" with no
	''' brackets, matching the property name.
	''' </summary>
	Public Overridable Property [Entity]() As String
		Get
			' A new instance returns Nothing here, not an empty string, so callers that
			' concatenate or measure the text must handle Nothing.
			Return _entity
		End Get
		Set(ByVal value As String)
			' The order of the tests keeps _entity.Equals from being called on Nothing. When
			' _entity is Nothing and value is not, the first test is already true and OrElse
			' stops there. Equals on String is ordinal and case-sensitive, so setting "main
			' st" over "Main St" counts as a change. Setting "" over Nothing also counts as a
			' change, and so does setting Nothing over "". The other String properties use the
			' same test.
			If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
				' Strings are immutable, so keeping the caller's reference cannot let a later
				' change by the caller alter the stored value.
				_entity = value
				_items = Nothing
				OnPropertyChanged("Entity")
			End If
		End Set
	End Property

	Public Overridable Property EntityTypeID() As Int64
		Get
			Return _entityTypeID
		End Get
		Set(ByVal value As Int64)
			' Example: on a new record, EntityTypeID = 0 compares 0 with 0, finds them equal and
			' raises no notice. The first assignment of 3 stores it, clears _items and raises
			' "EntityTypeID".
			If (CObj(_entityTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityTypeID) IsNot Nothing)) Then
				_entityTypeID = value
				_items = Nothing
				OnPropertyChanged("EntityTypeID")
			End If
		End Set
	End Property

	Public Overridable Property OwnerEntityID() As Int64
		Get
			Return _ownerEntityID
		End Get
		Set(ByVal value As Int64)
			' Nothing here checks that OwnerEntityID differs from EntityID or names an existing
			' record. Any Int64, including a negative one, is stored.
			If (CObj(_ownerEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _ownerEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ownerEntityID) IsNot Nothing)) Then
				_ownerEntityID = value
				_items = Nothing
				OnPropertyChanged("OwnerEntityID")
			End If
		End Set
	End Property

	Public Overridable Property Address1() As String
		Get
			Return _address1
		End Get
		Set(ByVal value As String)
			' Trace of "" over "": the first test fails because _address1 is not Nothing. In the
			' second, Equals returns True, so Not makes it False. The third fails too, so nothing
			' is stored and no notice fires.
			If (_address1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _address1.Equals(value)) OrElse (value Is Nothing AndAlso _address1 IsNot Nothing)) Then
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
			' No trimming is done, so " Unit 4" and "Unit 4" differ. Padding alone is enough to
			' count as a change and clear _items.
			If (_address2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _address2.Equals(value)) OrElse (value Is Nothing AndAlso _address2 IsNot Nothing)) Then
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
			' Trace of Nothing over Nothing: the first two tests fail because value is Nothing,
			' and the third fails because _city is Nothing, so the setter does nothing.
			If (_city Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _city.Equals(value)) OrElse (value Is Nothing AndAlso _city IsNot Nothing)) Then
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
			' Trace of Nothing over "XY": the first test fails and the second is skipped for a
			' Nothing value, but the third is true, so Nothing is stored and "State" is raised.
			If (_state Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso _state IsNot Nothing)) Then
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
			' The post code is kept as text, so leading zeros survive. "0800" and "800" are
			' different values here, and switching between them raises a notice.
			If (_postCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _postCode.Equals(value)) OrElse (value Is Nothing AndAlso _postCode IsNot Nothing)) Then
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
			' The country is not checked against any list of names or codes. Any text, including
			' an empty string, is accepted and stored.
			If (_country Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _country.Equals(value)) OrElse (value Is Nothing AndAlso _country IsNot Nothing)) Then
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
			' Formatting counts as content. "555 0100" over "5550100" is a change, even though
			' both may describe the same number.
			If (_telephone Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _telephone.Equals(value)) OrElse (value Is Nothing AndAlso _telephone IsNot Nothing)) Then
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
			' As with Telephone, no digit or format check is done, so any text is stored once it
			' differs ordinally from the current value.
			If (_fax Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _fax.Equals(value)) OrElse (value Is Nothing AndAlso _fax IsNot Nothing)) Then
				_fax = value
				_items = Nothing
				OnPropertyChanged("Fax")
			End If
		End Set
	End Property

	Public Overridable Property MailAddress1() As String
		Get
			Return _mailAddress1
		End Get
		Set(ByVal value As String)
			' The mail fields are independent of Address1 through Country. Setting one never
			' copies a value to or from the other set.
			If (_mailAddress1 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _mailAddress1.Equals(value)) OrElse (value Is Nothing AndAlso _mailAddress1 IsNot Nothing)) Then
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
			' An empty second mail line is stored as "" only if assigned so. A new record holds
			' Nothing here, and the two compare as different.
			If (_mailAddress2 Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _mailAddress2.Equals(value)) OrElse (value Is Nothing AndAlso _mailAddress2 IsNot Nothing)) Then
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
			' The comparison is case-sensitive, so a correction of capitals alone, such as
			' "springfield" to "Springfield", clears _items and raises "MailCity".
			If (_mailCity Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _mailCity.Equals(value)) OrElse (value Is Nothing AndAlso _mailCity IsNot Nothing)) Then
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
			' Like State, this accepts Nothing over a value and raises "MailState" for it, so a
			' handler must expect a Nothing value.
			If (_mailState Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _mailState.Equals(value)) OrElse (value Is Nothing AndAlso _mailState IsNot Nothing)) Then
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
			' Like PostCode, the text keeps its leading zeros, and "0800" over "800" counts as a
			' change.
			If (_mailPostCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _mailPostCode.Equals(value)) OrElse (value Is Nothing AndAlso _mailPostCode IsNot Nothing)) Then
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
			' Like Country, no list check is applied, and the ordinal comparison treats "nz" and
			' "NZ" as different values.
			If (_mailCountry Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _mailCountry.Equals(value)) OrElse (value Is Nothing AndAlso _mailCountry IsNot Nothing)) Then
				_mailCountry = value
				_items = Nothing
				OnPropertyChanged("MailCountry")
			End If
		End Set
	End Property

	Public Overridable Property ReportsTo() As Int64
		Get
			Return _reportsTo
		End Get
		Set(ByVal value As Int64)
			' Example: setting ReportsTo to 0 on a new record changes nothing, because the field
			' already holds 0. Setting 15 stores it and raises "ReportsTo", and setting 15 again
			' is ignored.
			If (CObj(_reportsTo) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _reportsTo.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reportsTo) IsNot Nothing)) Then
				_reportsTo = value
				_items = Nothing
				OnPropertyChanged("ReportsTo")
			End If
		End Set
	End Property

	Public Overridable Property Style() As String
		Get
			Return _style
		End Get
		Set(ByVal value As String)
			' Setting the same text in a different case, such as "Kiosk" over "kiosk", counts as a
			' change under the ordinal comparison.
			If (_style Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _style.Equals(value)) OrElse (value Is Nothing AndAlso _style IsNot Nothing)) Then
				_style = value
				_items = Nothing
				OnPropertyChanged("Style")
			End If
		End Set
	End Property

	''' <summary>
	''' Class is a reserved word, so the brackets are required. The notice is still raised as
	''' "Class".
	''' </summary>
	Public Overridable Property [Class]() As String
		Get
			Return _class
		End Get
		Set(ByVal value As String)
			' The escaping affects only the Visual Basic source. The stored field is _class, and
			' the notice text matches the property name without brackets.
			If (_class Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _class.Equals(value)) OrElse (value Is Nothing AndAlso _class IsNot Nothing)) Then
				_class = value
				_items = Nothing
				OnPropertyChanged("Class")
			End If
		End Set
	End Property

	Public Overridable Property Status() As String
		Get
			Return _status
		End Get
		Set(ByVal value As String)
			' Status is free text, so "Open" and "open" are different values, and each switch
			' between them raises "Status".
			If (_status Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (value Is Nothing AndAlso _status IsNot Nothing)) Then
				_status = value
				_items = Nothing
				OnPropertyChanged("Status")
			End If
		End Set
	End Property

	Public Overridable Property Territory() As String
		Get
			Return _territory
		End Get
		Set(ByVal value As String)
			' An empty string is a real value here. Setting "" over Nothing raises "Territory",
			' and so does setting Nothing back.
			If (_territory Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _territory.Equals(value)) OrElse (value Is Nothing AndAlso _territory IsNot Nothing)) Then
				_territory = value
				_items = Nothing
				OnPropertyChanged("Territory")
			End If
		End Set
	End Property

	Public Overridable Property Ownership() As String
		Get
			Return _ownership
		End Get
		Set(ByVal value As String)
			' Ownership and EntityOwnershipID are separate fields. Setting one leaves the other
			' unchanged, so keeping them in step is up to the caller.
			If (_ownership Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _ownership.Equals(value)) OrElse (value Is Nothing AndAlso _ownership IsNot Nothing)) Then
				_ownership = value
				_items = Nothing
				OnPropertyChanged("Ownership")
			End If
		End Set
	End Property

	''' <summary>
	''' This field is an Integer, while most other ID properties here are Int64. A value from an
	''' Int64 source has to fit the Integer range before it can be assigned.
	''' </summary>
	Public Overridable Property EntityOwnershipID() As Integer
		Get
			Return _entityOwnershipID
		End Get
		Set(ByVal value As Integer)
			' CObj boxes an Integer here, and Integer.Equals compares by value. Setting 7 over 7
			' ends at this test with no notice.
			If (CObj(_entityOwnershipID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityOwnershipID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityOwnershipID) IsNot Nothing)) Then
				_entityOwnershipID = value
				_items = Nothing
				OnPropertyChanged("EntityOwnershipID")
			End If
		End Set
	End Property

	Public Overridable Property AreaManager() As String
		Get
			Return _areaManager
		End Get
		Set(ByVal value As String)
			' The manager is stored as text, not as an ID, so this setter does no lookup and no
			' check that the name exists.
			If (_areaManager Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _areaManager.Equals(value)) OrElse (value Is Nothing AndAlso _areaManager IsNot Nothing)) Then
				_areaManager = value
				_items = Nothing
				OnPropertyChanged("AreaManager")
			End If
		End Set
	End Property

	Public Overridable Property CurrentPeriod() As Int64
		Get
			Return _currentPeriod
		End Get
		Set(ByVal value As Int64)
			' No check ties CurrentPeriod to FiscalYear or limits its range. Any Int64, including
			' 0 or a negative value, is stored as given.
			If (CObj(_currentPeriod) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _currentPeriod.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_currentPeriod) IsNot Nothing)) Then
				_currentPeriod = value
				_items = Nothing
				OnPropertyChanged("CurrentPeriod")
			End If
		End Set
	End Property

	Public Overridable Property Currency() As Int64
		Get
			Return _currency
		End Get
		Set(ByVal value As Int64)
			' Currency is an Int64, so the comparison is of whole numbers. Setting 2 over 1 raises
			' "Currency", while setting 1 over 1 does nothing.
			If (CObj(_currency) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _currency.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_currency) IsNot Nothing)) Then
				_currency = value
				_items = Nothing
				OnPropertyChanged("Currency")
			End If
		End Set
	End Property

	''' <summary>
	''' Int16 holds only -32,768 to 32,767. A value outside that range fails when it is
	''' converted from a wider type, before this setter runs, so nothing is stored and no notice
	''' fires.
	''' </summary>
	Public Overridable Property TaxCode() As Int16
		Get
			Return _taxCode
		End Get
		Set(ByVal value As Int16)
			' CObj boxes an Int16 here, and Int16.Equals compares by value. Setting 5 over 5
			' leaves the field, _items and listeners untouched.
			If (CObj(_taxCode) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _taxCode.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_taxCode) IsNot Nothing)) Then
				_taxCode = value
				_items = Nothing
				OnPropertyChanged("TaxCode")
			End If
		End Set
	End Property

	Public Overridable Property ApplyTax_Product() As Integer
		Get
			Return _applyTax_Product
		End Get
		Set(ByVal value As Integer)
			' Although it is an Integer, nothing limits it to 0 and 1. Any Integer value is
			' stored, and each distinct value raises "ApplyTax_Product".
			If (CObj(_applyTax_Product) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _applyTax_Product.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_applyTax_Product) IsNot Nothing)) Then
				_applyTax_Product = value
				_items = Nothing
				OnPropertyChanged("ApplyTax_Product")
			End If
		End Set
	End Property

	Public Overridable Property FiscalYear() As Int64
		Get
			Return _fiscalYear
		End Get
		Set(ByVal value As Int64)
			' FiscalYear is compared as a plain Int64, so two values that describe the same year
			' in different numbering still count as different.
			If (CObj(_fiscalYear) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _fiscalYear.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_fiscalYear) IsNot Nothing)) Then
				_fiscalYear = value
				_items = Nothing
				' As in every setter here, the notice is raised last, after both the field and the
				' cleared _items are in place.
				OnPropertyChanged("FiscalYear")
			End If
		End Set
	End Property

#End Region

End Class
