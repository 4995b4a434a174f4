' Supplies reflection metadata for the Entity type and a few values derived from its stored
' fields. PropertyInformation looks up a fixed, ordered list of public properties by name, and
' ReaderPropertyInformation hands out that same list. The calculated properties classify an entity
' as a store or not from EntityTypeID, join address and contact fields into display strings, and
' turn a zero-padded stored IP address into its short dotted form. The brand and channel
' properties are plain wrappers around backing fields and do no checking or conversion.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utils
Imports RENVATEC.Utilities


Partial Public Class Entity
    Inherits EntityBase







#Region "Rich Domain Code"  
    ''' <summary>
    ''' Builds a new collection on every call, with one PropertyInfo per name, added in the order
    ''' written here; that order is the order callers see. Type.GetProperty with only a name matches
    ''' public properties case-sensitively and returns Nothing when no property matches, so renaming
    ''' a property without updating its string here passes Nothing to Add instead of failing at
    ''' compile time.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim elementType As Type = GetType(Entity)
        Dim properties As New PropertyInfoCollection
        properties.Add(elementType.GetProperty("EntityID"))
        properties.Add(elementType.GetProperty("Entity"))
        properties.Add(elementType.GetProperty("EntityTypeID"))
        properties.Add(elementType.GetProperty("OwnerEntityID"))
        properties.Add(elementType.GetProperty("Address1"))
        properties.Add(elementType.GetProperty("Address2"))
        properties.Add(elementType.GetProperty("City"))
        properties.Add(elementType.GetProperty("State"))
        properties.Add(elementType.GetProperty("PostCode"))
        properties.Add(elementType.GetProperty("Country"))
        properties.Add(elementType.GetProperty("Telephone"))
        properties.Add(elementType.GetProperty("Fax"))
        properties.Add(elementType.GetProperty("MailAddress1"))
        properties.Add(elementType.GetProperty("MailAddress2"))
        properties.Add(elementType.GetProperty("MailCity"))
        properties.Add(elementType.GetProperty("MailState"))
        properties.Add(elementType.GetProperty("MailPostCode"))
        properties.Add(elementType.GetProperty("MailCountry"))
        properties.Add(elementType.GetProperty("ReportsTo"))
        properties.Add(elementType.GetProperty("Style"))
        properties.Add(elementType.GetProperty("Class"))
        properties.Add(elementType.GetProperty("Status"))
        properties.Add(elementType.GetProperty("Territory"))
        properties.Add(elementType.GetProperty("Ownership"))
        properties.Add(elementType.GetProperty("EntityOwnershipID"))
        properties.Add(elementType.GetProperty("AreaManager"))
        properties.Add(elementType.GetProperty("CurrentPeriod"))
        properties.Add(elementType.GetProperty("Currency"))
        properties.Add(elementType.GetProperty("TaxCode"))
        properties.Add(elementType.GetProperty("ApplyTax_Product"))
        properties.Add(elementType.GetProperty("FiscalYear"))
        properties.Add(elementType.GetProperty("ABN"))
        properties.Add(elementType.GetProperty("LegalOwner"))
        properties.Add(elementType.GetProperty("FirstName"))
        properties.Add(elementType.GetProperty("LastName"))
        properties.Add(elementType.GetProperty("Contact_Phone"))
        properties.Add(elementType.GetProperty("Contact_Fax"))
        properties.Add(elementType.GetProperty("Contact_Email"))
        properties.Add(elementType.GetProperty("Contact_Mobile"))
        properties.Add(elementType.GetProperty("FirstName1"))
        properties.Add(elementType.GetProperty("LastName1"))
        properties.Add(elementType.GetProperty("Contact_Phone1"))
        properties.Add(elementType.GetProperty("Contact_Fax1"))
        properties.Add(elementType.GetProperty("Contact_Email1"))
        properties.Add(elementType.GetProperty("Contact_Mobile1"))
        properties.Add(elementType.GetProperty("FirstName2"))
        properties.Add(elementType.GetProperty("LastName2"))
        properties.Add(elementType.GetProperty("Contact_Phone2"))
        properties.Add(elementType.GetProperty("Contact_Fax2"))
        properties.Add(elementType.GetProperty("Contact_Email2"))
        properties.Add(elementType.GetProperty("Contact_Mobile2"))
        properties.Add(elementType.GetProperty("FirstName3"))
        properties.Add(elementType.GetProperty("LastName3"))
        properties.Add(elementType.GetProperty("Contact_Phone3"))
        properties.Add(elementType.GetProperty("Contact_Fax3"))
        properties.Add(elementType.GetProperty("Contact_Email3"))
        properties.Add(elementType.GetProperty("Contact_Mobile3"))
        properties.Add(elementType.GetProperty("OpenDate"))
        properties.Add(elementType.GetProperty("CloseDate"))
        properties.Add(elementType.GetProperty("DistributorID"))
        properties.Add(elementType.GetProperty("ForecastNewStoreEstimateType"))
        properties.Add(elementType.GetProperty("ForecastSimilarStoreID"))
        properties.Add(elementType.GetProperty("ForecastNewStorePercent"))
        properties.Add(elementType.GetProperty("ForecastStoreForecastPercent"))
        properties.Add(elementType.GetProperty("LocationID"))
        properties.Add(elementType.GetProperty("SiteType"))
        properties.Add(elementType.GetProperty("ReturnType"))
        properties.Add(elementType.GetProperty("PerformForecast"))
        properties.Add(elementType.GetProperty("RoyaltyModel"))
        properties.Add(elementType.GetProperty("PrincipalRoyalty"))
        properties.Add(elementType.GetProperty("PayNote"))
        properties.Add(elementType.GetProperty("PayFeesInstruction"))
        properties.Add(elementType.GetProperty("PayAdFundInstruction"))
        properties.Add(elementType.GetProperty("IncludeInStoreSales"))
        properties.Add(elementType.GetProperty("IncldeInPurchaseReports"))
        properties.Add(elementType.GetProperty("IncludeInBudgetReports"))
        properties.Add(elementType.GetProperty("IncludeInManageReports"))
        properties.Add(elementType.GetProperty("UseGPManager"))
        properties.Add(elementType.GetProperty("UseSpeedOfService"))
        properties.Add(elementType.GetProperty("OpenTime"))
        properties.Add(elementType.GetProperty("CloseTime"))
        properties.Add(elementType.GetProperty("OpenSegment"))
        properties.Add(elementType.GetProperty("CloseSegment"))
        properties.Add(elementType.GetProperty("StoreTitle"))
        properties.Add(elementType.GetProperty("StoreNumber"))
        properties.Add(elementType.GetProperty("KPICOGS"))
        properties.Add(elementType.GetProperty("DefaultAccountLinkID"))
        properties.Add(elementType.GetProperty("GLAssignmentCode"))
        properties.Add(elementType.GetProperty("GLCostCentreCode"))
        properties.Add(elementType.GetProperty("AccSystemID"))
        properties.Add(elementType.GetProperty("PurchaseJournal"))
        properties.Add(elementType.GetProperty("PayrollCompanyID"))
        properties.Add(elementType.GetProperty("PayrollDivisionID"))
        properties.Add(elementType.GetProperty("PayrollDepartmentID"))
        properties.Add(elementType.GetProperty("TimeZoneOffsetHours"))
        properties.Add(elementType.GetProperty("LanguageId"))
        properties.Add(elementType.GetProperty("QuatroID"))
        properties.Add(elementType.GetProperty("LongDateFormat"))
        properties.Add(elementType.GetProperty("ShortDateFormat"))
        ' These lower-case names must match the declared property names character for character,
        ' because the lookup is case-sensitive; the same holds for every other string in this
        ' list.
        properties.Add(elementType.GetProperty("currentbalance"))
        properties.Add(elementType.GetProperty("isactive"))
        properties.Add(elementType.GetProperty("DefaultStoreFloat"))
        properties.Add(elementType.GetProperty("DefaultRegisterFloat"))
        properties.Add(elementType.GetProperty("TargetStoreFloat"))
        properties.Add(elementType.GetProperty("NumberOfRegisterFloats"))
        properties.Add(elementType.GetProperty("OrderRouting"))
        properties.Add(elementType.GetProperty("CultureID"))
        properties.Add(elementType.GetProperty("WebSiteID"))
        properties.Add(elementType.GetProperty("StoreChangeFund"))
        properties.Add(elementType.GetProperty("ExportStartDate"))
        properties.Add(elementType.GetProperty("DefaultStoreTotalFloat"))
        properties.Add(elementType.GetProperty("OverTimeThreshold"))
        properties.Add(elementType.GetProperty("OverTimeRate"))
        properties.Add(elementType.GetProperty("HolidayRate"))
        properties.Add(elementType.GetProperty("TaxRate"))
        properties.Add(elementType.GetProperty("DMRRate"))
        properties.Add(elementType.GetProperty("SkinId"))
        properties.Add(elementType.GetProperty("VendorID"))
        properties.Add(elementType.GetProperty("GLN"))
        properties.Add(elementType.GetProperty("IsFeeTaxable"))
        properties.Add(elementType.GetProperty("LabourZoneTypeID"))
        properties.Add(elementType.GetProperty("Description2"))
        properties.Add(elementType.GetProperty("GrossArea"))
        properties.Add(elementType.GetProperty("SellingArea"))
        properties.Add(elementType.GetProperty("TempCloseDate"))
        properties.Add(elementType.GetProperty("ReopenDate"))
        properties.Add(elementType.GetProperty("TrafficCounterID"))
        properties.Add(elementType.GetProperty("TestMarketID"))
        properties.Add(elementType.GetProperty("CalendarID"))
        properties.Add(elementType.GetProperty("ViewRightsEntityID"))
        properties.Add(elementType.GetProperty("StoreEmail"))
        properties.Add(elementType.GetProperty("Latitude"))
        properties.Add(elementType.GetProperty("Longitude"))
        properties.Add(elementType.GetProperty("TimeZone"))
        properties.Add(elementType.GetProperty("ACN"))
        properties.Add(elementType.GetProperty("StoreIPAddress"))
        properties.Add(elementType.GetProperty("LiveStatus"))
        properties.Add(elementType.GetProperty("PromotionPathID"))
        properties.Add(elementType.GetProperty("GlobalStoreNumber"))
        properties.Add(elementType.GetProperty("EquipmentTypeID"))
        properties.Add(elementType.GetProperty("OutdoorArea"))
        properties.Add(elementType.GetProperty("OutdoorSeats"))
        properties.Add(elementType.GetProperty("IndoorArea"))
        properties.Add(elementType.GetProperty("IndoorSeats"))
        properties.Add(elementType.GetProperty("MeetingTables"))
        properties.Add(elementType.GetProperty("GeographicCityID"))
        properties.Add(elementType.GetProperty("PreferredDistributionCenterID"))
        ' Any property added to the class must also be added here by name, or it will be left out
        ' of the metadata that callers of this method receive.
        properties.Add(elementType.GetProperty("NotificationCultureID"))
        Return properties
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so both methods always return the same properties in the
    ''' same order, and each call gets its own new collection.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#Region "Calculated Properties"

    ''' <summary>
    ''' Only EntityTypeID 4 counts as a store, so IsStore and IsAboveStore are exact opposites and
    ''' exactly one of them is true for any entity.
    ''' </summary>
    Public ReadOnly Property IsStore() As Boolean
        Get
            Return (EntityTypeID = 4)
        End Get
    End Property

    Public ReadOnly Property IsAboveStore() As Boolean
        Get
            Return (EntityTypeID <> 4)
        End Get
    End Property


    ''' <summary>
    ''' The getter returns the stored list reference itself, so a caller that adds or removes items
    ''' changes this entity's list directly.
    ''' </summary>
    Public Property EntityBrandIDs() As List(Of Integer)
        Get
            Return _entityBrandIDs
        End Get
        Set(ByVal value As List(Of Integer))
            _entityBrandIDs = value
        End Set
    End Property

    ''' <summary>
    ''' Order and delivery channel IDs are kept as one string rather than a list, and nothing in
    ''' this class parses or validates that string.
    ''' </summary>
    Public Property EntityOrderChannelIDs() As String
        Get
            Return _entityOrderChannelIDs
        End Get
        Set(ByVal value As String)
            _entityOrderChannelIDs = value
        End Set
    End Property

    Public Property EntityDeliveryChannelIDs() As String
        Get
            Return _entityDeliveryChannelIDs
        End Get
        Set(ByVal value As String)
            _entityDeliveryChannelIDs = value
        End Set
    End Property

    ''' <summary>
    ''' Joins the six street-address parts with single spaces and then runs one pass that replaces
    ''' each double space with a single space. One empty part is absorbed, for example an empty
    ''' Address2 gives "1 Main St Town" and not "1 Main St  Town". Two adjacent empty parts leave
    ''' three spaces, and that pass shrinks them only to two. An empty Country leaves a trailing
    ''' space, since nothing is trimmed.
    ''' </summary>
    Public ReadOnly Property FullAddress() As String
        Get
            Return (Replace(String.Format("{0} {1} {2} {3} {4} {5}", Me.Address1, Me.Address2, Me.City, Me.State, Me.PostCode, Me.Country), "  ", " "))
        End Get
    End Property

    Public ReadOnly Property PrimaryContactFullName() As String
        Get
            ' String.Format writes a Nothing argument as an empty string, so a missing FirstName
            ' gives a leading space, as in " Smith", and both names missing give a single space.
            Return String.Format("{0} {1}", Me.FirstName, Me.LastName)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when no address is stored or the value equals EmptyIPAddress. Otherwise it
    ''' strips zero padding from a value stored as four three-digit octets.
    ''' </summary>
    Public ReadOnly Property StoreIPAddressValue() As String
        Get
            Dim ipAddress As String = StoreIPAddress
            ' The EmptyIPAddress comparison runs before the null check, which is fine because the
            ' Visual Basic = operator treats Nothing as an empty string and does not throw.
            If ipAddress = EmptyIPAddress OrElse String.IsNullOrEmpty(StoreIPAddress) Then
                Return Nothing
            Else
                If Left(ipAddress, 2) = "00" Then
                    ipAddress = Microsoft.VisualBasic.Right(ipAddress, 13)
                ElseIf Left(ipAddress, 1) = "0" Then
                    ipAddress = Microsoft.VisualBasic.Right(ipAddress, 14)
                End If
                ipAddress = ipAddress.Replace(".0", ".").Replace(".0", ".")
                Return ipAddress
            End If
        End Get
    End Property
#End Region
#End Region
End Class
