''' <summary>J11: vendor and vendor-item rows validate themselves and fill their defaults.</summary>
Public Class J11_VendorImports

    ''' <summary>
    ''' Vendor, store and item are already resolved to ids. Only the store number and
    ''' PerformStockCount vary between rows.
    ''' </summary>
    Private Shared Function StoreItem(storeNumber As String, performStockCount As String) As VendorEntityItemImport
        Return New VendorEntityItemImport(New Hashtable From {{"VendorCode", "SYS"}, {"VendorID", 4L}, {"StoreNumber", storeNumber}, {"EntityID", 101L},
            {"ItemCode", "MILK"}, {"ItemID", 9L}, {"VendorItemCode", "M-1"}, {"VendorDescription", "Milk 2L"}, {"VendorPrice", "2.5"},
            {"PerformStockCount", performStockCount}})
    End Function

    <Fact>
    Public Sub J11_Vendor_rows_of_each_kind_pass_and_a_row_with_an_unknown_rating_or_flag_fails()
        ' When VendorNumber is absent it takes the VendorCode, as with "SYS" and "ODD"; a given
        ' number, "B-77", is kept. A Rating of "Superb" is refused.
        Dim vendors = {New VendorImport(New Hashtable From {{"VendorCode", "SYS"}, {"VendorName", "Sysfoods"}, {"VendorType", "distributor"}}),
                       New VendorImport(New Hashtable From {{"VendorCode", "BAK"}, {"VendorName", "Bakery"}, {"VendorNumber", "B-77"}, {"Rating", "Preferred"}}),
                       New VendorImport(New Hashtable From {{"VendorCode", "ODD"}, {"VendorName", "Odd"}, {"Rating", "Superb"}})}
        Assert.Equal({True, True, False}, vendors.Select(Function(v) v.IsValid))
        Assert.Equal({"SYS", "B-77", "ODD"}, vendors.Select(Function(v) v.VendorNumber))
        Assert.Equal("Import Record #0: 'Superb' is not a valid Vendor Rating", vendors(2).ValidationErrors.Single().Text)

        ' A blank PerformStockCount is filled with "N", "A" is accepted, and "Maybe" is refused.
        Dim items = {StoreItem("101", ""), StoreItem("101", "A"), StoreItem("101", "Maybe")}
        Assert.Equal({True, True, False}, items.Select(Function(i) i.IsValid))
        Assert.Equal("N", items(0).PerformStockCount)
        Assert.Equal("Import Record #0: Invalid PerformStockCount", items(2).ValidationErrors.Single().Text)

        ' The empty row first validates as valid and keeps that result. After a rejecting
        ' validator is attached, ResetValidation is what makes the next IsValid ask it.
        Dim rules As New VendorItemRulesImport(New Hashtable())
        Assert.True(rules.IsValid)
        rules.ExternalValidator = New RejectingValidator() With {.Rejects = Function(t) True}
        rules.ResetValidation()
        Assert.False(rules.IsValid)
    End Sub

    <Fact>
    Public Sub J11_A_price_row_must_match_its_vendor_item_and_carry_a_price()
        ' The vendor item points at ItemID 9. The row is valid only when the item found by code
        ' has the same ItemID and a Price is present.
        Dim row = Function(price As Object, itemID As Long) New VendorPricingImport(New Hashtable From {
            {"VendorCode", "SYS"}, {"VendorItemCode", "M-1"}, {"ItemCode", "MILK"}, {"StoreNumber", "101"}, {"Price", price}, {"RecordNumber", 1}}) With {
            .Vendors = New VendorList From {New Vendor()}, .VendorItem = New VendorItem() With {.ItemID = 9}, .Item = New Item() With {.ItemID = itemID}}
        Dim good = row("2.5", 9)
        Dim wrongItem = row("2.5", 10)
        Dim noPrice = row(Nothing, 9)
        Assert.True(good.IsValid)
        ' ImportReference carries more text after this prefix, so only its start is checked.
        Assert.StartsWith("Vendor Price Import on ", good.ImportReference)
        Assert.False(wrongItem.IsValid)
        ' Errors for price rows come wrapped in "<E: " and " :E>". More text may follow, so only
        ' the start is checked.
        Assert.StartsWith("<E: Vendor Item found by Vendor Item Code does not match Item found by Item Code :E>", wrongItem.ValidationErrors.Single().Text)
        Assert.False(noPrice.IsValid)
        Assert.StartsWith("<E: Missing Price :E>", noPrice.ValidationErrors.Single().Text)
    End Sub

End Class
