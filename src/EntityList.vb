' Holds the Entity merge routine and the list and record types that turn database rows into
' business objects and back again. Each list's reader constructor steps through an IDataReader row
' by row and hands each row to the element's own reader constructor. Afterwards it closes the
' reader if it is still open, unless a closeAfterRead flag of False says otherwise. The DataTable
' constructors do the same for each DataRow. CreateReader on each list turns the objects back into
' a data reader driven by a property information collection. EntityLocation builds that
' collection, and a cached name-to-value dictionary, from the same seven fields, and throughout
' the file unset values are marked by sentinels such as MinValue, Nothing or empty strings.
Option Strict On

Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel

Partial Public Class Entity
    Inherits EntityBase

    ''' <summary>
    ''' Overlays newEntity onto this instance field by field. A value from newEntity wins only when
    ''' it differs from that field's unset marker; otherwise the current value stays. The markers
    ''' are MinValue for numeric fields, Nothing or empty for strings and MxConstants.DATETIME_NULL
    ''' for dates, so a merge can never clear a field back to unset. Example: if this object has
    ''' City "X" and newEntity has City "", the result keeps "X"; if newEntity has City "Y", it
    ''' becomes "Y". newEntity must not be Nothing, because the With block reads its members.
    ''' </summary>
    Public Sub Merge(ByVal newEntity As Entity)
        With newEntity
            ' EntityID is merged like any other field, so a set ID on newEntity replaces this
            ' object's own ID.
            EntityID = If(.EntityID <> Long.MinValue, .EntityID, EntityID)
            Entity = If(Not String.IsNullOrEmpty(.Entity), .Entity, Entity)
            EntityTypeID = If(.EntityTypeID <> Long.MinValue, .EntityTypeID, EntityTypeID)
            OwnerEntityID = If(.OwnerEntityID <> Long.MinValue, .OwnerEntityID, OwnerEntityID)
            Address1 = If(Not String.IsNullOrEmpty(.Address1), .Address1, Address1)
            Address2 = If(Not String.IsNullOrEmpty(.Address2), .Address2, Address2)
            City = If(Not String.IsNullOrEmpty(.City), .City, City)
            State = If(Not String.IsNullOrEmpty(.State), .State, State)
            PostCode = If(Not String.IsNullOrEmpty(.PostCode), .PostCode, PostCode)
            Country = If(Not String.IsNullOrEmpty(.Country), .Country, Country)
            Telephone = If(Not String.IsNullOrEmpty(.Telephone), .Telephone, Telephone)
            Fax = If(Not String.IsNullOrEmpty(.Fax), .Fax, Fax)
            MailAddress1 = If(Not String.IsNullOrEmpty(.MailAddress1), .MailAddress1, MailAddress1)
            MailAddress2 = If(Not String.IsNullOrEmpty(.MailAddress2), .MailAddress2, MailAddress2)
            MailCity = If(Not String.IsNullOrEmpty(.MailCity), .MailCity, MailCity)
            MailState = If(Not String.IsNullOrEmpty(.MailState), .MailState, MailState)
            MailPostCode = If(Not String.IsNullOrEmpty(.MailPostCode), .MailPostCode, MailPostCode)
            MailCountry = If(Not String.IsNullOrEmpty(.MailCountry), .MailCountry, MailCountry)
            ReportsTo = If(.ReportsTo <> Long.MinValue, .ReportsTo, ReportsTo)
            Style = If(Not String.IsNullOrEmpty(.Style), .Style, Style)
            [Class] = If(Not String.IsNullOrEmpty(.[Class]), .Class, [Class])
            Status = If(Not String.IsNullOrEmpty(.Status), .Status, Status)
            Territory = If(Not String.IsNullOrEmpty(.Territory), .Territory, Territory)
            ' Numeric markers vary by field: Integer.MinValue here, and Long.MinValue,
            ' Short.MinValue or Double.MinValue elsewhere. A value equal to its marker is never
            ' copied.
            EntityOwnershipID = If(.EntityOwnershipID <> Integer.MinValue, .EntityOwnershipID, EntityOwnershipID)
            AreaManager = If(Not String.IsNullOrEmpty(.AreaManager), .AreaManager, AreaManager)
            CurrentPeriod = If(.CurrentPeriod <> Long.MinValue, .CurrentPeriod, CurrentPeriod)
            Currency = If(.Currency <> Long.MinValue, .Currency, Currency)
            TaxCode = If(.TaxCode <> Short.MinValue, .TaxCode, TaxCode)
            ApplyTax_Product = If(.ApplyTax_Product <> Integer.MinValue, .ApplyTax_Product, ApplyTax_Product)
            FiscalYear = If(.FiscalYear <> Long.MinValue, .FiscalYear, FiscalYear)
            ABN = If(Not String.IsNullOrEmpty(.ABN), .ABN, ABN)
            LegalOwner = If(Not String.IsNullOrEmpty(.LegalOwner), .LegalOwner, LegalOwner)
            FirstName = If(Not String.IsNullOrEmpty(.FirstName), .FirstName, FirstName)
            LastName = If(Not String.IsNullOrEmpty(.LastName), .LastName, LastName)
            Contact_Phone = If(Not String.IsNullOrEmpty(.Contact_Phone), .Contact_Phone, Contact_Phone)
            Contact_Fax = If(Not String.IsNullOrEmpty(.Contact_Fax), .Contact_Fax, Contact_Fax)
            Contact_Email = If(Not String.IsNullOrEmpty(.Contact_Email), .Contact_Email, Contact_Email)
            Contact_Mobile = If(Not String.IsNullOrEmpty(.Contact_Mobile), .Contact_Mobile, Contact_Mobile)
            FirstName1 = If(Not String.IsNullOrEmpty(.FirstName1), .FirstName1, FirstName1)
            LastName1 = If(Not String.IsNullOrEmpty(.LastName1), .LastName1, LastName1)
            Contact_Phone1 = If(Not String.IsNullOrEmpty(.Contact_Phone1), .Contact_Phone1, Contact_Phone1)
            Contact_Fax1 = If(Not String.IsNullOrEmpty(.Contact_Fax1), .Contact_Fax1, Contact_Fax1)
            Contact_Email1 = If(Not String.IsNullOrEmpty(.Contact_Email1), .Contact_Email1, Contact_Email1)
            Contact_Mobile1 = If(Not String.IsNullOrEmpty(.Contact_Mobile1), .Contact_Mobile1, Contact_Mobile1)
            FirstName2 = If(Not String.IsNullOrEmpty(.FirstName2), .FirstName2, FirstName2)
            LastName2 = If(Not String.IsNullOrEmpty(.LastName2), .LastName2, LastName2)
            Contact_Phone2 = If(Not String.IsNullOrEmpty(.Contact_Phone2), .Contact_Phone2, Contact_Phone2)
            Contact_Fax2 = If(Not String.IsNullOrEmpty(.Contact_Fax2), .Contact_Fax2, Contact_Fax2)
            Contact_Email2 = If(Not String.IsNullOrEmpty(.Contact_Email2), .Contact_Email2, Contact_Email2)
            Contact_Mobile2 = If(Not String.IsNullOrEmpty(.Contact_Mobile2), .Contact_Mobile2, Contact_Mobile2)
            FirstName3 = If(Not String.IsNullOrEmpty(.FirstName3), .FirstName3, FirstName3)
            LastName3 = If(Not String.IsNullOrEmpty(.LastName3), .LastName3, LastName3)
            Contact_Phone3 = If(Not String.IsNullOrEmpty(.Contact_Phone3), .Contact_Phone3, Contact_Phone3)
            Contact_Fax3 = If(Not String.IsNullOrEmpty(.Contact_Fax3), .Contact_Fax3, Contact_Fax3)
            Contact_Email3 = If(Not String.IsNullOrEmpty(.Contact_Email3), .Contact_Email3, Contact_Email3)
            Contact_Mobile3 = If(Not String.IsNullOrEmpty(.Contact_Mobile3), .Contact_Mobile3, Contact_Mobile3)
            ' Dates count as unset only when equal to MxConstants.DATETIME_NULL; any other date on
            ' newEntity, earlier or later, replaces the current one.
            OpenDate = If(.OpenDate <> MxConstants.DATETIME_NULL, .OpenDate, OpenDate)
            CloseDate = If(.CloseDate <> MxConstants.DATETIME_NULL, .CloseDate, CloseDate)
            DistributorID = If(.DistributorID <> Long.MinValue, .DistributorID, DistributorID)
            ForecastNewStoreEstimateType = If(Not String.IsNullOrEmpty(.ForecastNewStoreEstimateType), .ForecastNewStoreEstimateType, ForecastNewStoreEstimateType)
            ForecastSimilarStoreID = If(.ForecastSimilarStoreID <> Long.MinValue, .ForecastSimilarStoreID, ForecastSimilarStoreID)
            ' Percent and rate fields use Double.MinValue as unset, so any other value on
            ' newEntity is copied, zero included.
            ForecastNewStorePercent = If(.ForecastNewStorePercent <> Double.MinValue, .ForecastNewStorePercent, ForecastNewStorePercent)
            ForecastStoreForecastPercent = If(.ForecastStoreForecastPercent <> Double.MinValue, .ForecastStoreForecastPercent, ForecastStoreForecastPercent)
            LocationID = If(.LocationID <> Long.MinValue, .LocationID, LocationID)
            SiteType = If(Not String.IsNullOrEmpty(.SiteType), .SiteType, SiteType)
            ReturnType = If(Not String.IsNullOrEmpty(.ReturnType), .ReturnType, ReturnType)
            PerformForecast = If(.PerformForecast <> Integer.MinValue, .PerformForecast, PerformForecast)
            RoyaltyModel = If(Not String.IsNullOrEmpty(.RoyaltyModel), .RoyaltyModel, RoyaltyModel)
            PrincipalRoyalty = If(.PrincipalRoyalty <> Double.MinValue, .PrincipalRoyalty, PrincipalRoyalty)
            PayNote = If(.PayNote <> Integer.MinValue, .PayNote, PayNote)
            PayFeesInstruction = If(Not String.IsNullOrEmpty(.PayFeesInstruction), .PayFeesInstruction, PayFeesInstruction)
            PayAdFundInstruction = If(Not String.IsNullOrEmpty(.PayAdFundInstruction), .PayAdFundInstruction, PayAdFundInstruction)
            IncludeInStoreSales = If(.IncludeInStoreSales <> Integer.MinValue, .IncludeInStoreSales, IncludeInStoreSales)
            IncldeInPurchaseReports = If(.IncldeInPurchaseReports <> Integer.MinValue, .IncldeInPurchaseReports, IncldeInPurchaseReports)
            IncludeInBudgetReports = If(.IncludeInBudgetReports <> Integer.MinValue, .IncludeInBudgetReports, IncludeInBudgetReports)
            IncludeInManageReports = If(.IncludeInManageReports <> Integer.MinValue, .IncludeInManageReports, IncludeInManageReports)
            UseGPManager = If(.UseGPManager <> Integer.MinValue, .UseGPManager, UseGPManager)
            UseSpeedOfService = If(.UseSpeedOfService <> Integer.MinValue, .UseSpeedOfService, UseSpeedOfService)
            OpenTime = If(Not String.IsNullOrEmpty(.OpenTime), .OpenTime, OpenTime)
            CloseTime = If(Not String.IsNullOrEmpty(.CloseTime), .CloseTime, CloseTime)
            OpenSegment = If(.OpenSegment <> Integer.MinValue, .OpenSegment, OpenSegment)
            CloseSegment = If(.CloseSegment <> Integer.MinValue, .CloseSegment, CloseSegment)
            StoreTitle = If(Not String.IsNullOrEmpty(.StoreTitle), .StoreTitle, StoreTitle)
            StoreNumber = If(Not String.IsNullOrEmpty(.StoreNumber), .StoreNumber, StoreNumber)
            KPICOGS = If(.KPICOGS <> Integer.MinValue, .KPICOGS, KPICOGS)
            DefaultAccountLinkID = If(.DefaultAccountLinkID <> Long.MinValue, .DefaultAccountLinkID, DefaultAccountLinkID)
            GLAssignmentCode = If(Not String.IsNullOrEmpty(.GLAssignmentCode), .GLAssignmentCode, GLAssignmentCode)
            GLCostCentreCode = If(Not String.IsNullOrEmpty(.GLCostCentreCode), .GLCostCentreCode, GLCostCentreCode)
            AccSystemID = If(.AccSystemID <> Long.MinValue, .AccSystemID, AccSystemID)
            ' PurchaseJournal treats zero as unset, so unlike the MinValue-marked fields a real
            ' zero on newEntity is not copied and the old value is kept.
            PurchaseJournal = If(.PurchaseJournal <> 0, .PurchaseJournal, PurchaseJournal)
            PayrollCompanyID = If(Not String.IsNullOrEmpty(.PayrollCompanyID), .PayrollCompanyID, PayrollCompanyID)
            PayrollDivisionID = If(Not String.IsNullOrEmpty(.PayrollDivisionID), .PayrollDivisionID, PayrollDivisionID)
            PayrollDepartmentID = If(Not String.IsNullOrEmpty(.PayrollDepartmentID), .PayrollDepartmentID, PayrollDepartmentID)
            TimeZoneOffsetHours = If(.TimeZoneOffsetHours <> Double.MinValue, .TimeZoneOffsetHours, TimeZoneOffsetHours)
            LanguageId = If(.LanguageId <> Integer.MinValue, .LanguageId, LanguageId)
            QuatroID = If(Not String.IsNullOrEmpty(.QuatroID), .QuatroID, QuatroID)
            LongDateFormat = If(Not String.IsNullOrEmpty(.LongDateFormat), .LongDateFormat, LongDateFormat)
            ShortDateFormat = If(Not String.IsNullOrEmpty(.ShortDateFormat), .ShortDateFormat, ShortDateFormat)
            currentbalance = If(.currentbalance <> Double.MinValue, .currentbalance, currentbalance)
            ' This field is compared with the current value rather than with a marker. When the
            ' two differ, newEntity's value is taken; when they are equal, both sides are the
            ' same. In effect the incoming value always ends up here, even a default one.
            isactive = If(.isactive <> isactive, .isactive, isactive)
            ' New Decimal(-1, -1, -1, True, 0) sets all 96 magnitude bits, negative, with scale
            ' zero, which is Decimal.MinValue. The three float fields use it as their unset
            ' marker.
            DefaultStoreFloat = If(.DefaultStoreFloat <> New Decimal(-1, -1, -1, True, 0), .DefaultStoreFloat, DefaultStoreFloat)
            DefaultRegisterFloat = If(.DefaultRegisterFloat <> New Decimal(-1, -1, -1, True, 0), .DefaultRegisterFloat, DefaultRegisterFloat)
            TargetStoreFloat = If(.TargetStoreFloat <> New Decimal(-1, -1, -1, True, 0), .TargetStoreFloat, TargetStoreFloat)
            NumberOfRegisterFloats = If(.NumberOfRegisterFloats <> Integer.MinValue, .NumberOfRegisterFloats, NumberOfRegisterFloats)
            OrderRouting = If(Not String.IsNullOrEmpty(.OrderRouting), .OrderRouting, OrderRouting)
            CultureID = If(.CultureID <> Long.MinValue, .CultureID, CultureID)
            NotificationCultureID = If(.NotificationCultureID <> Long.MinValue, .NotificationCultureID, NotificationCultureID)
            WebSiteID = If(.WebSiteID <> Integer.MinValue, .WebSiteID, WebSiteID)
            StoreChangeFund = If(.StoreChangeFund <> Double.MinValue, .StoreChangeFund, StoreChangeFund)
            ExportStartDate = If(.ExportStartDate <> MxConstants.DATETIME_NULL, .ExportStartDate, ExportStartDate)
            DefaultStoreTotalFloat = If(.DefaultStoreTotalFloat <> Double.MinValue, .DefaultStoreTotalFloat, DefaultStoreTotalFloat)
            OverTimeThreshold = If(.OverTimeThreshold <> Double.MinValue, .OverTimeThreshold, OverTimeThreshold)
            OverTimeRate = If(.OverTimeRate <> Double.MinValue, .OverTimeRate, OverTimeRate)
            HolidayRate = If(.HolidayRate <> Double.MinValue, .HolidayRate, HolidayRate)
            TaxRate = If(.TaxRate <> Double.MinValue, .TaxRate, TaxRate)
            DMRRate = If(.DMRRate <> Double.MinValue, .DMRRate, DMRRate)
            SkinId = If(.SkinId <> Short.MinValue, .SkinId, SkinId)
            VendorID = If(.VendorID <> Long.MinValue, .VendorID, VendorID)
            GLN = If(Not String.IsNullOrEmpty(.GLN), .GLN, GLN)
            ' Same self-comparison as isactive, so newEntity's value is always the result.
            IsFeeTaxable = If(.IsFeeTaxable <> IsFeeTaxable, .IsFeeTaxable, IsFeeTaxable)
            LabourZoneTypeID = If(.LabourZoneTypeID <> Integer.MinValue, .LabourZoneTypeID, LabourZoneTypeID)
            Description2 = If(Not String.IsNullOrEmpty(.Description2), .Description2, Description2)
            GrossArea = If(.GrossArea <> Integer.MinValue, .GrossArea, GrossArea)
            SellingArea = If(.SellingArea <> Integer.MinValue, .SellingArea, SellingArea)
            TempCloseDate = If(.TempCloseDate <> MxConstants.DATETIME_NULL, .TempCloseDate, TempCloseDate)
            ReopenDate = If(.ReopenDate <> MxConstants.DATETIME_NULL, .ReopenDate, ReopenDate)
            TrafficCounterID = If(.TrafficCounterID <> Integer.MinValue, .TrafficCounterID, TrafficCounterID)
            TestMarketID = If(.TestMarketID <> Integer.MinValue, .TestMarketID, TestMarketID)
            CalendarID = If(.CalendarID <> Integer.MinValue, .CalendarID, CalendarID)
            ViewRightsEntityID = If(.ViewRightsEntityID <> Long.MinValue, .ViewRightsEntityID, ViewRightsEntityID)
            StoreEmail = If(Not String.IsNullOrEmpty(.StoreEmail), .StoreEmail, StoreEmail)
            ' Latitude and Longitude are only taken over when set (unset is Decimal.MinValue).
            Latitude = If(.Latitude <> Decimal.MinValue, .Latitude, Latitude)
            Longitude = If(.Longitude <> Decimal.MinValue, .Longitude, Longitude)
            TimeZone = If(Not String.IsNullOrEmpty(.TimeZone), .TimeZone, TimeZone)
            ACN = If(Not String.IsNullOrEmpty(.ACN), .ACN, ACN)
            StoreIPAddress = If(Not String.IsNullOrEmpty(.StoreIPAddress), .StoreIPAddress, StoreIPAddress)
            ' Fields of Entity not assigned in this block keep their current value, whatever
            ' newEntity holds.
            PreferredDistributionCenterID = If(.PreferredDistributionCenterID <> Integer.MinValue, .PreferredDistributionCenterID, PreferredDistributionCenterID)
        End With
    End Sub
End Class

''' <summary>
''' Serializable List of Entity that can be filled from a data reader, a DataTable or another
''' sequence, plus conversion helpers. It adds no state beyond the base list.
''' </summary>
<Serializable()> _
Public Class EntityList
    Inherits List(Of Entity)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies the references from collection into the new list; the Entity objects themselves are
    ''' shared with the source.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of Entity))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Defaults closeAfterRead to True, so the reader is closed once every row has been consumed.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads from the reader's current position to the end; a reader with no rows yields an empty
    ''' list. Each row goes to Entity's reader constructor with False as the second argument. This
    ''' matches EntityLocationList, where the matching EntityLocation parameter is closeAfterRead
    ''' and would otherwise close the reader after the first row.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        While (reader.Read())
            Dim bo As New Entity(reader, False)
            Me.Add(bo)
        End While
        ' IsClosed is checked first, so a reader that is already closed is left alone. With
        ' closeAfterRead False, the caller keeps ownership and must close the reader.
        If Not reader.IsClosed Then
            If (closeAfterRead) Then
                reader.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one Entity per DataRow, in table order. An empty table gives an empty list, and table
    ''' must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal table As System.Data.DataTable)

        For Each row As DataRow In table.Rows
            Dim bo As New Entity(row)
            Me.Add(bo)
        Next
    End Sub

    ''' <summary>
    ''' Builds a new List(Of EntityBase) over the same Entity references via ToArray; only the list
    ''' is new, not the elements.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Wraps this list in an MxBusinessObjectDataReader that is given
    ''' Entity.ReaderPropertyInformation, so the objects can be read back through the data reader
    ''' interface.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of Entity)
        Return New MxBusinessObjectDataReader(Of Entity)(Me, Entity.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Fills a new list with one Entity per item through Entity's copy constructor, keeping the
    ''' order. Adding to or removing from the copy leaves this list unchanged.
    ''' </summary>
    Public Function Copy() As EntityList
        Dim copiedList As New EntityList()
        For Each item As Entity In Me
            Dim itemCopy = New Entity(item)
            copiedList.Add(itemCopy)
        Next
        Return copiedList
    End Function

End Class

''' <summary>
''' Serializable List of EntityFeeConcession, filled from a data reader.
''' </summary>
<Serializable()> _
Public Class EntityFeeConcessionList
    Inherits List(Of EntityFeeConcession)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Unlike EntityList, there is no closeAfterRead option. After the last row the reader is
    ''' always closed if still open, so the caller cannot go on using it.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        While (reader.Read())
            Dim bo As New EntityFeeConcession(reader, False)
            Me.Add(bo)
        End While
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns a new List(Of MxBusinessObject) holding the same element references.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    ''' <summary>
    ''' The reader is given EntityFeeConcession.PropertyInformation to describe the objects.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityFeeConcession)
        Return New MxBusinessObjectDataReader(Of EntityFeeConcession)(Me, EntityFeeConcession.PropertyInformation)
    End Function

End Class

''' <summary>
''' Serializable record of one location row with seven fields, each exposed through a property whose
''' setter also drops the cached Items dictionary. It can be built from explicit values, a DataRow,
''' the current row of a data reader or an IDictionary. It describes itself through Items and
''' PropertyInformation using the same seven names.
''' </summary>
<Serializable()> _
Public Class EntityLocation
    Inherits MxBusinessObject

    ''' <summary>
    ''' Every setter in this class stores the value and then sets _items to Nothing, so the next
    ''' read of Items rebuilds the dictionary from current values. A new property must do the same,
    ''' or Items will return old values.
    ''' </summary>
    Public Property EntityLocationID() As Long
        Get
            Return _entityLocationID
        End Get
        Set(ByVal Value As Long)
            _entityLocationID = Value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the debugger's variable view so that only the property above shows.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityLocationID As Long

    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            _entityID = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long

    Public Property Location() As String
        Get
            Return _location
        End Get
        Set(ByVal Value As String)
            _location = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _location As String

    Public Property LocationType() As String
        Get
            Return _locationType
        End Get
        Set(ByVal Value As String)
            _locationType = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _locationType As String

    Public Property ParentLocationID() As Long
        Get
            Return _parentLocationID
        End Get
        Set(ByVal Value As Long)
            _parentLocationID = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _parentLocationID As Long

    Public Property SortOrder() As Integer
        Get
            Return _sortOrder
        End Get
        Set(ByVal Value As Integer)
            _sortOrder = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sortOrder As Integer

    Public Property IsActive() As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal Value As Boolean)
            _isActive = Value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _isActive As Boolean


    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Assigns the backing fields directly; _items is still Nothing on a new object, so no cache
    ''' clearing is needed.
    ''' </summary>
    Public Sub New(ByVal entityLocationID As Long, ByVal entityID As Long, ByVal location As String, ByVal locationType As String, ByVal parentLocationID As Long, ByVal sortOrder As Integer, ByVal isActive As Boolean)
        _entityLocationID = entityLocationID
        _entityID = entityID
        _location = location
        _locationType = locationType
        _parentLocationID = parentLocationID
        _sortOrder = sortOrder
        _isActive = isActive
    End Sub

    ''' <summary>
    ''' Each TryGetValueFromRow call is given a fallback: Long.MinValue or Integer.MinValue for
    ''' numbers, Nothing for the two strings, and False for IsActive.
    ''' </summary>
    Public Sub New(ByVal row As System.Data.DataRow)
        _entityLocationID = MxDataUtility.TryGetValueFromRow(row, "EntityLocationID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromRow(row, "EntityID", Long.MinValue)
        _location = MxDataUtility.TryGetValueFromRow(row, "Location", CType(Nothing, String))
        _locationType = MxDataUtility.TryGetValueFromRow(row, "LocationType", CType(Nothing, String))
        _parentLocationID = MxDataUtility.TryGetValueFromRow(row, "ParentLocationID", Long.MinValue)
        _sortOrder = MxDataUtility.TryGetValueFromRow(row, "SortOrder", Integer.MinValue)
        _isActive = MxDataUtility.TryGetValueFromRow(row, "IsActive", False)
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read itself, so the caller must already
    ''' have advanced it. closeAfterRead defaults to True and closes the reader after this one row,
    ''' which is why EntityLocationList passes False when reading many rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityLocationID = MxDataUtility.TryGetValueFromReader(reader, "EntityLocationID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _location = MxDataUtility.TryGetValueFromReader(reader, "Location", CType(Nothing, String))
        _locationType = MxDataUtility.TryGetValueFromReader(reader, "LocationType", CType(Nothing, String))
        _parentLocationID = MxDataUtility.TryGetValueFromReader(reader, "ParentLocationID", Long.MinValue)
        _sortOrder = MxDataUtility.TryGetValueFromReader(reader, "SortOrder", Integer.MinValue)
        _isActive = MxDataUtility.TryGetValueFromReader(reader, "IsActive", False)
        If (closeAfterRead) Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same fallbacks as the DataRow constructor, except that Location and LocationType
    ''' fall back to String.Empty rather than Nothing. Code testing these strings should allow for
    ''' both.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _entityLocationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityLocationID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _location = MxDataUtility.TryGetValueFromDictionary(dictionary, "Location", String.Empty)
        _locationType = MxDataUtility.TryGetValueFromDictionary(dictionary, "LocationType", String.Empty)
        _parentLocationID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ParentLocationID", Long.MinValue)
        _sortOrder = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortOrder", Integer.MinValue)
        _isActive = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsActive", False)
    End Sub


    ''' <summary>
    ''' Built on first read and kept until a setter clears it. Keys are the property names and
    ''' values are the field contents at build time. The cached dictionary itself is returned, so
    ''' entries a caller changes stay changed until the next setter call. XmlIgnore keeps it out of
    ''' XML serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If (_items Is Nothing) Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityLocationID", _entityLocationID)
                _items.Add("EntityID", _entityID)
                _items.Add("Location", _location)
                _items.Add("LocationType", _locationType)
                _items.Add("ParentLocationID", _parentLocationID)
                _items.Add("SortOrder", _sortOrder)
                _items.Add("IsActive", _isActive)
            End If
            Return _items
        End Get
    End Property
    ''' <summary>
    ''' Cache for Items; Nothing means the next read of Items rebuilds it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Returns one shared instance, created on first use, with every field at its unset marker and
    ''' strings as String.Empty. Every caller gets the same object, so setting a property on it
    ''' changes what Empty returns everywhere.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Empty() As EntityLocation
        Get
            If (_empty Is Nothing) Then
                _empty = New EntityLocation
                With _empty
                    .EntityLocationID = Long.MinValue
                    .EntityID = Long.MinValue
                    .Location = String.Empty
                    .LocationType = String.Empty
                    .ParentLocationID = Long.MinValue
                    .SortOrder = Integer.MinValue
                    .IsActive = False
                End With
            End If
            Return _empty
        End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntityLocation

    ''' <summary>
    ''' Builds a new PropertyInfoCollection by reflection on every call, in the same order as Items.
    ''' Renaming a property without updating its string here makes GetProperty return Nothing for
    ''' that entry.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim propertyInfoColl As New PropertyInfoCollection()
        Dim type As Type = GetType(EntityLocation)
        propertyInfoColl.Add(type.GetProperty("EntityLocationID"))
        propertyInfoColl.Add(type.GetProperty("EntityID"))
        propertyInfoColl.Add(type.GetProperty("Location"))
        propertyInfoColl.Add(type.GetProperty("LocationType"))
        propertyInfoColl.Add(type.GetProperty("ParentLocationID"))
        propertyInfoColl.Add(type.GetProperty("SortOrder"))
        propertyInfoColl.Add(type.GetProperty("IsActive"))
        Return propertyInfoColl
    End Function

End Class

''' <summary>
''' Serializable List of EntityLocation, filled from a data reader or a DataTable.
''' </summary>
<Serializable()> _
Public Class EntityLocationList
    Inherits List(Of EntityLocation)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes False so each EntityLocation reads its row without closing the reader. After the loop
    ''' the reader is always closed if still open, with no option to keep it.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        While (reader.Read())
            Dim bo As New EntityLocation(reader, False)
            Me.Add(bo)
        End While
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds one EntityLocation per DataRow through its DataRow constructor; an empty table gives an
    ''' empty list.
    ''' </summary>
    Public Sub New(ByVal table As System.Data.DataTable)

        For Each row As DataRow In table.Rows
            Dim bo As New EntityLocation(row)
            Me.Add(bo)
        Next
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Uses EntityLocation.PropertyInformation, so the reader is given the seven EntityLocation
    ''' properties in that order.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityLocation)
        Return New MxBusinessObjectDataReader(Of EntityLocation)(Me, EntityLocation.PropertyInformation)
    End Function


End Class

''' <summary>
''' Serializable List of EntityRemittance, following the same reader, conversion and copy pattern as
''' EntityList.
''' </summary>
<Serializable()> _
Public Class EntityRemittanceList
    Inherits List(Of EntityRemittance)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' closeAfterRead is optional and defaults to True. The reader is closed only if it is still
    ''' open and the flag allows it.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        While (reader.Read())
            Dim bo As New EntityRemittance(reader, False)
            Me.Add(bo)
        End While
        If Not reader.IsClosed Then
            If (closeAfterRead) Then
                reader.Close()
            End If
        End If
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityRemittance)
        ' The reader is given EntityRemittance.ReaderPropertyInformation to describe the objects.
        Return New MxBusinessObjectDataReader(Of EntityRemittance)(Me, EntityRemittance.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each element goes through EntityRemittance's copy constructor into a new list in the same
    ''' order, so the two lists can then be changed independently.
    ''' </summary>
    Public Function Copy() As EntityRemittanceList
        Dim copiedList As New EntityRemittanceList
        For Each item As EntityRemittance In Me
            Dim itemCopy = New EntityRemittance(item)
            copiedList.Add(itemCopy)
        Next
        Return copiedList
    End Function

End Class
