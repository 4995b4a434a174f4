Imports System.ComponentModel

''' <summary>J02: a setter that changes a value raises PropertyChanged and drops the cached Items.</summary>
Public Class J02_ChangeNotification

    <Fact>
    Public Sub J02_A_changed_value_raises_PropertyChanged_and_refreshes_Items_an_equal_one_raises_nothing()
        Dim zone As New Zone(1, "North", "Retail", 7, Nothing)
        Dim raised As New List(Of String)
        AddHandler zone.PropertyChanged, Sub(sender As Object, e As PropertyChangedEventArgs) raised.Add(e.PropertyName)
        ' Reading Items first builds the cache, so the check after the change proves the setter
        ' dropped it.
        Assert.Equal("North", zone.Items("Zone"))

        zone.Zone = "South"
        Assert.Equal({"Zone"}, raised)
        Assert.Equal("South", zone.Items("Zone"))

        ' Each of these writes a value equal to the current one, Nothing over Nothing included, so
        ' no event is raised.
        zone.Zone = "South"
        zone.ZoneTypeId = 7
        zone.ZoneExtRef = Nothing
        Assert.Equal({"Zone"}, raised)

        ' Nothing to "X1" is a change, so ZoneExtRef is raised.
        zone.ZoneExtRef = "X1"
        Assert.Equal({"Zone", "ZoneExtRef"}, raised)
    End Sub

    <Fact>
    Public Sub J02_Clearing_a_nullable_ID_to_Nothing_is_a_change_and_refreshes_Items()
        Dim scheme As New GiftCard.GiftCardScheme(1, 5, "Gold", 12)
        Assert.Equal(5, scheme.Items("BrandID"))
        ' Clearing a nullable ID to Nothing counts as a change, and the rebuilt Items holds
        ' Nothing for BrandID.
        scheme.BrandID = Nothing
        Assert.Null(scheme.BrandID)
        Assert.Null(scheme.Items("BrandID"))
    End Sub

    <Fact>
    Public Sub J02_A_PropertyChanged_handler_reads_the_new_value_from_Items()
        Dim voucher As New Welmera.VoucherItem()
        Dim brand As New Brand(1, "House")
        Dim seen As New List(Of Object)
        ' The handler reads Items while the event is being raised, so it sees the new value only
        ' because the setter clears the cache before raising.
        AddHandler voucher.PropertyChanged, Sub(sender As Object, e As PropertyChangedEventArgs) seen.Add(voucher.Items(e.PropertyName))
        AddHandler brand.PropertyChanged, Sub(sender As Object, e As PropertyChangedEventArgs) seen.Add(brand.Items(e.PropertyName))
        Assert.Equal(0D, voucher.Items("Amount"))
        Assert.Equal("House", brand.Items("Brand"))

        voucher.Amount = 12.5D
        brand.Brand = "Grill"
        Assert.Equal(New Object() {12.5D, "Grill"}, seen)

        ' The same holds where the cache field is named m_items, _items or [_items].
        seen.Clear()
        Dim total As New BankingVoucherReconTotal()
        Dim rule As New ExportAndImports.SafetyStockExportVendorRule(1, "Acme")
        Dim group As New ExportAndImports.SafetyStockExportVendorRuleGroup()
        Dim safe As New CashManagement.Reporting.SafeCount()
        Dim opening As New CashManagement.Reporting.OpeningCount()
        For Each entity As Brinofen.Common.Domain.EntityBase In New Brinofen.Common.Domain.EntityBase() {total, rule, group, safe, opening}
            ' Each handler closes over its own entity, so it reads Items from the object that
            ' raised the event.
            Dim owner As Brinofen.Common.Domain.EntityBase = entity
            ' Building Items before the changes means each later read depends on the setter having
            ' dropped the cache.
            Assert.NotEmpty(owner.Items)
            AddHandler owner.PropertyChanged, Sub(sender As Object, e As PropertyChangedEventArgs) seen.Add(owner.Items(e.PropertyName))
        Next
        Dim rules As New ExportAndImports.SafetyStockExportVendorRuleList(New ExportAndImports.SafetyStockExportVendorRule() {rule})
        total.DailyAmountTotal = 7D
        rule.VendorId = 2
        rule.VendorName = "Zenith"
        group.SafetyStockExportVendorRules = rules
        safe.CashOverShort = 3D
        opening.Amount = 4D
        ' There is one entry per assignment, in the order the assignments were made, and the list
        ' entry is the same reference that was set.
        Assert.Equal(New Object() {7D, 2, "Zenith", rules, 3D, 4D}, seen)
    End Sub

End Class
