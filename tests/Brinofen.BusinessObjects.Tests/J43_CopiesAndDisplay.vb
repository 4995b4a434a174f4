Imports Brinofen.BusinessObjects.ProductManager
Imports Brinofen.BusinessObjects.PromotionsManager
Imports Brinofen.BusinessObjects.Reporting

''' <summary>J43: master products made from vendor items and copied, customer addresses and display names.</summary>
Public Class J43_CopiesAndDisplay

    <Fact>
    Public Sub J43_Master_products_take_the_vendor_fields_copies_stand_alone_and_rows_read_as_display_text()
        ' The second vendor item sets no IntroductionDate.
        Dim items = {New VendorItem With {.VendorItemID = 11, .VendorID = 3, .VendorCode = "C-1", .VendorPrice = 2.5D, .PurchaseUnitID = 4, .IntroductionDate = #3/2/2024#},
                     New VendorItem With {.VendorItemID = 12, .VendorID = 3, .VendorCode = "C-2", .VendorPrice = 7D}}
        ' Each MasterProduct is built from one VendorItem and takes its vendor fields.
        Dim products As New MasterProductList(items.Select(Function(v) New MasterProduct(v)))
        Assert.Equal({2.5D, 7D}, products.Select(Function(p) p.VendorPrice))
        ' The missing date stays Nothing on the product rather than becoming a default date.
        Assert.Null(products(1).IntroductionDate)
        ' Changing the copy must not change the original, yet the copy's Items entry follows its
        ' own property.
        Dim copy = products(0).ShallowCopy()
        copy.VendorPrice = 3D
        Assert.Equal(2.5D, products(0).VendorPrice)
        Assert.Equal(3D, copy.Items("VendorPrice"))

        Dim customers As New CustomerListingReportList(StoredRows.Table("CustomerMailAddress2,CustomerMailAddress3,CustomerMailCity,CustomerMailState,CustomerMailZip",
            {"Suite 4", "Bldg B", "Springfield", "IL", "62701"}, {Nothing, "Bldg B", Nothing, "IL", "62701"}).CreateDataReader())
        ' Address is "City, State Zip". Without a city the comma goes but the space before the
        ' state stays.
        Assert.Equal({"Springfield, IL 62701", " IL 62701"}, customers.Select(Function(c) c.Address))
        ' MailAddress joins the second and third lines with ", " and leaves out a missing line
        ' together with its separator.
        Assert.Equal({"Suite 4, Bldg B", "Bldg B"}, customers.Select(Function(c) c.MailAddress))

        Dim exports As New XSLTManagerList(StoredRows.Table("Name,Frequency,CheckExportStatus", {"Sales", "W", False}, {"Stock", "X", True}).CreateDataReader())
        ' By default ToString shows only the name.
        Assert.Equal({"Sales", "Stock"}, exports.Select(Function(m) m.ToString()))
        exports.ForEach(Sub(m) m.EnhancedDisplay = True)
        ' EnhancedDisplay appends text chosen by CheckExportStatus.
        Assert.Equal({"Sales (No Status Check)", "Stock (With Status Check)"}, exports.Select(Function(m) m.ToString()))
        exports.ForEach(Sub(m) m.EnhancedDisplayType = XSLTManager.EnhancedDisplayTypes.Frequency)
        ' Frequency code "W" shows as Weekly; the unknown code "X" shows as "No Frequency".
        Assert.Equal({"Sales (Weekly)", "Stock (No Frequency)"}, exports.Select(Function(m) m.ToString()))
        ' A promotion number is put before the name with a hyphen. Integer.MinValue means no
        ' number is shown.
        Assert.Equal({"12-Spring", "Summer"}, {New SimplePromotion(1, "G", "Spring", 12), New SimplePromotion(2, "G", "Summer", Integer.MinValue)}.Select(Function(p) p.DisplayName))
        ' The system code and name are joined with " - ".
        Assert.Equal("CA - Cash", New ControlInfo With {.ControlInfoSystemCode = "CA", .ControlInfo = "Cash"}.NameForDDL)
        ' The item code and description are joined with " : ".
        Assert.Equal("A12 : Widget", New Sales.PriceTemplateDetail With {.ItemCode = "A12", .Description = "Widget"}.SalesItemCodeDescription)
    End Sub

End Class
