''' <summary>J09: master-data import rows (groups, custom-ID mapped rows, characteristics) validate themselves.</summary>
Public Class J09_MasterDataImports

    <Fact>
    Public Sub J09_Group_and_mapped_rows_load_from_a_file_and_report_the_row_that_lacks_a_field()
        ' The columns are untyped text. The third row has an empty group code.
        Dim table As New DataTable()
        table.Columns.Add("SalesItemGroupCode") : table.Columns.Add("Description")
        table.Rows.Add("BURG", "Burgers") : table.Rows.Add("DRNK", "Drinks") : table.Rows.Add("", "No code")
        Dim groups As New SalesItemGroupImportList(table.CreateDataReader())
        ' Record numbers are set after loading and start at 1, so the third row's error names #3.
        ' Records that are never numbered report #0, as the mapped rows below do.
        For i As Integer = 0 To groups.Count - 1
            groups(i).RecordNumber = i + 1
        Next
        Assert.Equal({True, True, False}, groups.Select(Function(g) g.IsValid))
        Assert.Equal("Import Record #3: Missing Sales Item Group Code.", groups(2).ValidationErrors.Single().Text)

        ' 'A' with a Name is valid. The 'D' row has no Name and is still expected to be valid. 'X'
        ' gives the operation error.
        Dim mapped = {New CustomIDMappedItemGroupImport(New Hashtable From {{"ExternalLinkID", 7}, {"Operation", "A"}, {"Name", "Dairy"}}),
                      New CustomIDMappedItemGroupImport(New Hashtable From {{"ExternalLinkID", 8}, {"Operation", "D"}}),
                      New CustomIDMappedItemGroupImport(New Hashtable From {{"ExternalLinkID", 9}, {"Operation", "X"}, {"Name", "Meat"}})}
        Assert.Equal({True, True, False}, mapped.Select(Function(m) m.IsValid))
        Assert.Equal("Import Record #0: Operation must be 'A', 'U', or 'D'", mapped(2).ValidationErrors.Single().Text)
    End Sub

    <Fact>
    Public Sub J09_Characteristic_rows_with_a_gap_in_the_hierarchy_or_an_attribute_without_a_value_are_invalid()
        ' This row sets level 2 of the hierarchy without level 1, and all three characteristic
        ' types reject it. The "attribute" table adds level 1 and an attribute name with no value;
        ' "good" adds the value. Each New Hashtable copies the entries before the From initializer
        ' adds more.
        Dim gap As New Hashtable From {{"StoreNumber", "101"}, {"EntityID", 5L}, {"InventoryItemCode", "MILK"}, {"ItemID", 5L},
                                       {"SalesItemCode", "BURG"}, {"SalesItemID", 5L}, {"HierarchicalLevel2Value", "North"}}
        Dim attribute As New Hashtable(gap) From {{"HierarchicalLevel1Value", "Region"}, {"Attribute1Name", "Colour"}}
        Dim good As New Hashtable(attribute) From {{"Attribute1Value", "Red"}}

        Dim rows As IValidatable() = {New EntityCharacteristicImport(gap), New InventoryItemCharacteristicImport(gap), New SalesItemCharacteristicImport(gap),
                                      New EntityCharacteristicImport(attribute), New SalesItemCharacteristicImport(attribute), New InventoryItemCharacteristicImport(good)}
        ' The "attribute" row fails for both entity and sales items, on the empty attribute value.
        ' The "good" row passes as an inventory item.
        Assert.Equal({False, False, False, False, False, True}, rows.Select(Function(r) r.IsValid))
        Assert.Equal("Import Record #0: Hierarchy Level 1 not defined but has subsequent level(s) defined.", rows(0).ValidationErrors.Single().Text)
        Assert.Equal("Import Record #0: Atttribute Colour has no value.", rows(4).ValidationErrors.Single().Text)

        ' A row without EntityID / ItemID reads them as Long.MinValue, which is unresolved.
        Dim noID As New Hashtable(good)
        noID.Remove("EntityID") : noID.Remove("ItemID")
        Dim unresolved As IValidatable() = {New EntityCharacteristicImport(noID), New InventoryItemCharacteristicImport(noID)}
        Assert.Equal({False, False}, unresolved.Select(Function(r) r.IsValid))
        Assert.Equal({"Store Number: 101 is invalid.", "Inventory Item Code: MILK is invalid."}, unresolved.Select(Function(r) r.ValidationErrors.Single().Text))
    End Sub

    <Fact>
    Public Sub J09_An_item_master_row_edited_after_IsValid_is_validated_again()
        ' Without ItemCode, the first error names only the record. After ItemCode is set, the edit
        ' forces validation again: one error fewer, and the code now appears in the prefix of the
        ' first remaining error.
        Dim row As New InventoryItemMasterImport() With {.Description = "Milk", .ItemType = "Regular"}
        Assert.False(row.IsValid)
        Assert.Equal("Import Record #0': Missing ItemCode", row.ValidationErrors(0).Text)
        Dim errorCount = row.ValidationErrors.Count
        row.ItemCode = "MILK"
        Assert.False(row.IsValid)
        Assert.Equal(errorCount - 1, row.ValidationErrors.Count)
        Assert.Equal("Import Record #0, Item Code 'MILK': Missing Group", row.ValidationErrors(0).Text)
    End Sub

    <Fact>
    Public Sub J09_A_sales_item_row_read_without_a_Type_column_is_invalid_rather_than_throwing()
        ' The reader has only ExternalLinkID and ItemCode, and is moved onto its row before the
        ' constructor reads it.
        Dim reader = StoredRows.Table("ExternalLinkID,ItemCode", {5, "BURG"}).CreateDataReader()
        reader.Read()
        Dim row As New CustomIDMappedSalesItemImport(reader, False)
        Assert.False(row.IsValid)
    End Sub

End Class
