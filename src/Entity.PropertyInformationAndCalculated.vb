Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utils
Imports RENVATEC.Utilities


Partial Public Class Entity
    Inherits EntityBase







#Region "Rich Domain Code"  
    ''' <summary>
    ''' Lists the properties used for data mapping. Each name is looked up case-sensitively with
    ''' GetProperty, which returns Nothing for a name that does not match. The strings must
    ''' therefore match the property names exactly, including "currentbalance", "isactive" and
    ''' "IncldeInPurchaseReports". Renaming a property without updating its entry here adds Nothing
    ''' to the collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim elementType As Type = GetType(Entity)
        Dim properties1 As New PropertyInfoCollection
        properties1.Add(elementType.GetProperty("EntityID"))
        properties1.Add(elementType.GetProperty("Entity"))
        properties1.Add(elementType.GetProperty("EntityTypeID"))
        properties1.Add(elementType.GetProperty("OwnerEntityID"))
        properties1.Add(elementType.GetProperty("Address1"))
        properties1.Add(elementType.GetProperty("Address2"))
        properties1.Add(elementType.GetProperty("City"))
        properties1.Add(elementType.GetProperty("State"))
        properties1.Add(elementType.GetProperty("PostCode"))
        properties1.Add(elementType.GetProperty("Country"))
        properties1.Add(elementType.GetProperty("Telephone"))
        properties1.Add(elementType.GetProperty("Fax"))
        properties1.Add(elementType.GetProperty("MailAddress1"))
        properties1.Add(elementType.GetProperty("MailAddress2"))
        properties1.Add(elementType.GetProperty("MailCity"))
        properties1.Add(elementType.GetProperty("MailState"))
        properties1.Add(elementType.GetProperty("MailPostCode"))
        properties1.Add(elementType.GetProperty("MailCountry"))
        properties1.Add(elementType.GetProperty("ReportsTo"))
        properties1.Add(elementType.GetProperty("Style"))
        properties1.Add(elementType.GetProperty("Class"))
        properties1.Add(elementType.GetProperty("Status"))
        properties1.Add(elementType.GetProperty("Territory"))
        properties1.Add(elementType.GetProperty("Ownership"))
        properties1.Add(elementType.GetProperty("EntityOwnershipID"))
        properties1.Add(elementType.GetProperty("AreaManager"))
        properties1.Add(elementType.GetProperty("CurrentPeriod"))
        properties1.Add(elementType.GetProperty("Currency"))
        properties1.Add(elementType.GetProperty("TaxCode"))
        properties1.Add(elementType.GetProperty("ApplyTax_Product"))
        properties1.Add(elementType.GetProperty("FiscalYear"))
        properties1.Add(elementType.GetProperty("ABN"))
        properties1.Add(elementType.GetProperty("LegalOwner"))
        properties1.Add(elementType.GetProperty("FirstName"))
        properties1.Add(elementType.GetProperty("LastName"))
        properties1.Add(elementType.GetProperty("Contact_Phone"))
        properties1.Add(elementType.GetProperty("Contact_Fax"))
        properties1.Add(elementType.GetProperty("Contact_Email"))
        properties1.Add(elementType.GetProperty("Contact_Mobile"))
        properties1.Add(elementType.GetProperty("FirstName1"))
        properties1.Add(elementType.GetProperty("LastName1"))
        properties1.Add(elementType.GetProperty("Contact_Phone1"))
        properties1.Add(elementType.GetProperty("Contact_Fax1"))
        properties1.Add(elementType.GetProperty("Contact_Email1"))
        properties1.Add(elementType.GetProperty("Contact_Mobile1"))
        properties1.Add(elementType.GetProperty("FirstName2"))
        properties1.Add(elementType.GetProperty("LastName2"))
        properties1.Add(elementType.GetProperty("Contact_Phone2"))
        properties1.Add(elementType.GetProperty("Contact_Fax2"))
        properties1.Add(elementType.GetProperty("Contact_Email2"))
        properties1.Add(elementType.GetProperty("Contact_Mobile2"))
        properties1.Add(elementType.GetProperty("FirstName3"))
        properties1.Add(elementType.GetProperty("LastName3"))
        properties1.Add(elementType.GetProperty("Contact_Phone3"))
        properties1.Add(elementType.GetProperty("Contact_Fax3"))
        properties1.Add(elementType.GetProperty("Contact_Email3"))
        properties1.Add(elementType.GetProperty("Contact_Mobile3"))
        properties1.Add(elementType.GetProperty("OpenDate"))
        properties1.Add(elementType.GetProperty("CloseDate"))
        properties1.Add(elementType.GetProperty("DistributorID"))
        properties1.Add(elementType.GetProperty("ForecastNewStoreEstimateType"))
        properties1.Add(elementType.GetProperty("ForecastSimilarStoreID"))
        properties1.Add(elementType.GetProperty("ForecastNewStorePercent"))
        properties1.Add(elementType.GetProperty("ForecastStoreForecastPercent"))
        properties1.Add(elementType.GetProperty("LocationID"))
        properties1.Add(elementType.GetProperty("SiteType"))
        properties1.Add(elementType.GetProperty("ReturnType"))
        properties1.Add(elementType.GetProperty("PerformForecast"))
        properties1.Add(elementType.GetProperty("RoyaltyModel"))
        properties1.Add(elementType.GetProperty("PrincipalRoyalty"))
        properties1.Add(elementType.GetProperty("PayNote"))
        properties1.Add(elementType.GetProperty("PayFeesInstruction"))
        properties1.Add(elementType.GetProperty("PayAdFundInstruction"))
        properties1.Add(elementType.GetProperty("IncludeInStoreSales"))
        properties1.Add(elementType.GetProperty("IncldeInPurchaseReports"))
        properties1.Add(elementType.GetProperty("IncludeInBudgetReports"))
        properties1.Add(elementType.GetProperty("IncludeInManageReports"))
        properties1.Add(elementType.GetProperty("UseGPManager"))
        properties1.Add(elementType.GetProperty("UseSpeedOfService"))
        properties1.Add(elementType.GetProperty("OpenTime"))
        properties1.Add(elementType.GetProperty("CloseTime"))
        properties1.Add(elementType.GetProperty("OpenSegment"))
        properties1.Add(elementType.GetProperty("CloseSegment"))
        properties1.Add(elementType.GetProperty("StoreTitle"))
        properties1.Add(elementType.GetProperty("StoreNumber"))
        properties1.Add(elementType.GetProperty("KPICOGS"))
        properties1.Add(elementType.GetProperty("DefaultAccountLinkID"))
        properties1.Add(elementType.GetProperty("GLAssignmentCode"))
        properties1.Add(elementType.GetProperty("GLCostCentreCode"))
        properties1.Add(elementType.GetProperty("AccSystemID"))
        properties1.Add(elementType.GetProperty("PurchaseJournal"))
        properties1.Add(elementType.GetProperty("PayrollCompanyID"))
        properties1.Add(elementType.GetProperty("PayrollDivisionID"))
        properties1.Add(elementType.GetProperty("PayrollDepartmentID"))
        properties1.Add(elementType.GetProperty("TimeZoneOffsetHours"))
        properties1.Add(elementType.GetProperty("LanguageId"))
        properties1.Add(elementType.GetProperty("QuatroID"))
        properties1.Add(elementType.GetProperty("LongDateFormat"))
        properties1.Add(elementType.GetProperty("ShortDateFormat"))
        properties1.Add(elementType.GetProperty("currentbalance"))
        properties1.Add(elementType.GetProperty("isactive"))
        properties1.Add(elementType.GetProperty("DefaultStoreFloat"))
        properties1.Add(elementType.GetProperty("DefaultRegisterFloat"))
        properties1.Add(elementType.GetProperty("TargetStoreFloat"))
        properties1.Add(elementType.GetProperty("NumberOfRegisterFloats"))
        properties1.Add(elementType.GetProperty("OrderRouting"))
        properties1.Add(elementType.GetProperty("CultureID"))
        properties1.Add(elementType.GetProperty("WebSiteID"))
        properties1.Add(elementType.GetProperty("StoreChangeFund"))
        properties1.Add(elementType.GetProperty("ExportStartDate"))
        properties1.Add(elementType.GetProperty("DefaultStoreTotalFloat"))
        properties1.Add(elementType.GetProperty("OverTimeThreshold"))
        properties1.Add(elementType.GetProperty("OverTimeRate"))
        properties1.Add(elementType.GetProperty("HolidayRate"))
        properties1.Add(elementType.GetProperty("TaxRate"))
        properties1.Add(elementType.GetProperty("DMRRate"))
        properties1.Add(elementType.GetProperty("SkinId"))
        properties1.Add(elementType.GetProperty("VendorID"))
        properties1.Add(elementType.GetProperty("GLN"))
        properties1.Add(elementType.GetProperty("IsFeeTaxable"))
        properties1.Add(elementType.GetProperty("LabourZoneTypeID"))
        properties1.Add(elementType.GetProperty("Description2"))
        properties1.Add(elementType.GetProperty("GrossArea"))
        properties1.Add(elementType.GetProperty("SellingArea"))
        properties1.Add(elementType.GetProperty("TempCloseDate"))
        properties1.Add(elementType.GetProperty("ReopenDate"))
        properties1.Add(elementType.GetProperty("TrafficCounterID"))
        properties1.Add(elementType.GetProperty("TestMarketID"))
        properties1.Add(elementType.GetProperty("CalendarID"))
        properties1.Add(elementType.GetProperty("ViewRightsEntityID"))
        properties1.Add(elementType.GetProperty("StoreEmail"))
        properties1.Add(elementType.GetProperty("Latitude"))
        properties1.Add(elementType.GetProperty("Longitude"))
        properties1.Add(elementType.GetProperty("TimeZone"))
        properties1.Add(elementType.GetProperty("ACN"))
        properties1.Add(elementType.GetProperty("StoreIPAddress"))
        properties1.Add(elementType.GetProperty("LiveStatus"))
        properties1.Add(elementType.GetProperty("PromotionPathID"))
        properties1.Add(elementType.GetProperty("GlobalStoreNumber"))
        properties1.Add(elementType.GetProperty("EquipmentTypeID"))
        properties1.Add(elementType.GetProperty("OutdoorArea"))
        properties1.Add(elementType.GetProperty("OutdoorSeats"))
        properties1.Add(elementType.GetProperty("IndoorArea"))
        properties1.Add(elementType.GetProperty("IndoorSeats"))
        properties1.Add(elementType.GetProperty("MeetingTables"))
        properties1.Add(elementType.GetProperty("GeographicCityID"))
        properties1.Add(elementType.GetProperty("PreferredDistributionCenterID"))
        properties1.Add(elementType.GetProperty("NotificationCultureID"))
        Return properties1
    End Function

    ''' <summary>
    ''' Readers map the same property set as PropertyInformation, so adding a field there covers
    ''' both.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#Region "Calculated Properties"

    Public ReadOnly Property IsStore() As Boolean
        Get
            ' EntityTypeID 4 marks a store. IsAboveStore is its exact complement.
            Return (EntityTypeID = 4)
        End Get
    End Property

    Public ReadOnly Property IsAboveStore() As Boolean
        Get
            ' Any type other than 4 counts as above store, including values that are not a head
            ' office or region.
            Return (EntityTypeID <> 4)
        End Get
    End Property


    ''' <summary>
    ''' Stays Nothing until assigned. Callers must check for Nothing before iterating.
    ''' </summary>
    Public Property EntityBrandIDs() As List(Of Integer)
        Get
            Return _entityBrandIDs
        End Get
        Set(ByVal value As List(Of Integer))
            _entityBrandIDs = value
        End Set
    End Property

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

    Public ReadOnly Property FullAddress() As String
        Get
            ' Null fields format as empty text. The single Replace pass turns the double space
            ' left by one empty field into one space. A leading or trailing empty field still
            ' leaves a space at that end.
            Return (Replace(String.Format("{0} {1} {2} {3} {4} {5}", Me.Address1, Me.Address2, Me.City, Me.State, Me.PostCode, Me.Country), "  ", " "))
        End Get
    End Property

    Public ReadOnly Property PrimaryContactFullName() As String
        Get
            ' A missing first or last name leaves a stray leading or trailing space. With both
            ' missing the result is a single space rather than an empty string.
            Return String.Format("{0} {1}", Me.FirstName, Me.LastName)
        End Get
    End Property

    Public ReadOnly Property StoreIPAddressValue() As String
        Get
            Dim ipAddress As String = StoreIPAddress
            ' A null StoreIPAddress compares unequal to EmptyIPAddress in VB string comparison, so
            ' null and empty values are caught by the IsNullOrEmpty test.
            If ipAddress = EmptyIPAddress OrElse String.IsNullOrEmpty(StoreIPAddress) Then
                Return Nothing
            Else
                ' A first octet of "00x" drops two characters through Right(…, 13), so "001.…"
                ' becomes "1.…". This branch must come before the single-zero test, which would
                ' otherwise keep one leading zero.
                If Left(ipAddress, 2) = "00" Then
                    ipAddress = Microsoft.VisualBasic.Right(ipAddress, 13)
                ElseIf Left(ipAddress, 1) = "0" Then
                    ipAddress = Microsoft.VisualBasic.Right(ipAddress, 14)
                End If
                ' Each Replace pass removes one leading zero from every later octet. Two passes
                ' are needed because an octet has at most two leading zeros: ".005" becomes ".05"
                ' and then ".5". ".000" ends as ".0" and is not emptied, because the second pass
                ' leaves no ".0" followed by another zero.
                ipAddress = ipAddress.Replace(".0", ".").Replace(".0", ".")
                Return ipAddress
            End If
        End Get
    End Property
#End Region
#End Region
End Class
