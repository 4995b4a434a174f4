''' <summary>J10: a combo (parent row with item lines) is valid only when every line is.</summary>
Public Class J10_RecipeBomComboImports

    ''' <summary>
    ''' Every line has SalesItemID 10 and service type 1. ZoneID is 3 only when a zone name is
    ''' given, otherwise Nothing. Quantity is passed as given, usually as text.
    ''' </summary>
    Private Shared Function Line(code As String, quantity As Object, Optional zone As String = "") As ComboItemImport
        Return New ComboItemImport(New Hashtable From {{"ItemCode", code}, {"Quantity", quantity}, {"SalesItemID", 10L},
                                                       {"Zone", zone}, {"ZoneID", If(zone = "", Nothing, CObj(3))}, {"ServiceTypeID", 1}})
    End Function

    ''' <summary>
    ''' Gives the combo its ComboItems list. A combo built without this list is invalid, as the last
    ''' check below shows.
    ''' </summary>
    Private Shared Function Combo(name As String, ParamArray lines As ComboItemImport()) As ComboImport
        Dim result As New ComboImport(New Hashtable From {{"Combo", name}})
        result.ComboItems = New ComboItemImportList()
        result.ComboItems.AddRange(lines)
        Return result
    End Function

    <Fact>
    Public Sub J10_Combos_are_valid_when_every_line_is_and_carry_the_line_errors_under_their_own_number()
        Dim meal = Combo("Meal", Line("BURG", "1"), Line("FRIES", "1", "North"))
        Dim kids = Combo("Kids", Line("NUGG", "6"))
        ' Quantity "0" counts as missing. The combo is numbered 4, and the line's error is
        ' reported under #4 in the " : " form.
        Dim broken = Combo("Broken", Line("COLA", "1"), Line("SHAKE", "0"))
        broken.RecordNumber = 4
        Dim linked As New StandardLinkedItemImport(New Hashtable From {{"ItemCode", "BUN"}, {"ItemID", 3L}})

        Assert.True(meal.IsValid)
        Assert.True(kids.IsValid)
        Assert.True(linked.IsValid)
        Assert.False(broken.IsValid)
        Assert.Equal("Import Record #4 : Missing quantity for Sales Item 'SHAKE'", broken.ValidationErrors.Single().Text)
        ' A combo with no ComboItems list at all is invalid.
        Assert.False(New ComboImport(New Hashtable From {{"Combo", "Empty"}}).IsValid)
    End Sub

    ''' <summary>
    ''' Builds a Production BOM with one line, 0.5 KG of FLOUR at the given waste percentage, and
    ''' attaches it to a recipe row of type BOM for the given code.
    ''' </summary>
    Private Shared Function BomRecipe(code As String, waste As Decimal) As RecipeImport
        Dim bom As New BOMImport(New Hashtable From {{"BOM", code}, {"BOMType", "Production"}})
        bom.BOMItems = New BOMItemImportList()
        bom.BOMItems.Add(New BOMItemImport(New Hashtable From {{"ItemCode", "FLOUR"}, {"ItemID", 4L}, {"RecipeUOM", "KG"}, {"RecipeUOMID", 2},
                                                                {"Quantity", "0.5"}, {"ServiceTypeID", 1}, {"WastePercentage", waste}}))
        Return New RecipeImport(New Hashtable From {{"RecordType", RecipeImport.RecipeRecordType.BOM}, {"ItemCode", code}, {"ItemID", 8L}, {"ItemType", "BOM"}}) With {.BOM = bom}
    End Function

    <Fact>
    Public Sub J10_Recipe_rows_take_the_errors_of_their_BOM_or_linked_item_and_hash_their_content()
        Dim dough = BomRecipe("DOUGH", 2D)
        Dim linked As New RecipeImport(New Hashtable From {{"RecordType", RecipeImport.RecipeRecordType.StandardLinkedItem}, {"ItemCode", "BUN"}, {"ItemID", 3L}})
        linked.StandardLinkedItem = New StandardLinkedItemImport(New Hashtable From {{"ItemCode", "BUN"}, {"ItemID", 3L}})
        ' A waste of 100 is expected to be refused, while 2 passes. The recipe row reports the BOM
        ' line's error under its own number, 2.
        Dim allWaste = BomRecipe("SAUCE", 100D)
        allWaste.RecordNumber = 2
        Assert.Equal({True, True, False}, {dough, linked, allWaste}.Select(Function(r) r.IsValid))
        Assert.Equal("Import Record #2 : Invalid WastePercentage for BOM Item 'FLOUR'", allWaste.ValidationErrors.Single().Text)

        ' RecordHash is a 40-character text taken from the content. The same code and waste give
        ' the same hash; a different code and waste give a different one.
        Dim hash As String = dough.BOM.RecordHash
        Assert.Equal(40, hash.Length)
        Assert.Equal(hash, BomRecipe("DOUGH", 2D).BOM.RecordHash)
        Assert.NotEqual(hash, allWaste.BOM.RecordHash)
        ' A sales recipe with only a name still hashes, but it is invalid while it has no
        ' RecipeItems list.
        Dim sales As New SalesItemRecipeImport(New Hashtable From {{"SalesItemRecipe", "BURGER"}})
        Assert.Equal(40, sales.RecordHash.Length)
        Assert.False(sales.IsValid)
    End Sub

    <Fact>
    Public Sub J10_A_BOM_line_without_a_quantity_is_invalid()
        ' This line has no Quantity key at all.
        Dim line As New BOMItemImport(New Hashtable From {{"ItemCode", "FLOUR"}, {"ItemID", 4L}, {"RecipeUOM", "KG"}, {"RecipeUOMID", 2}, {"ServiceTypeID", 1}})
        Assert.False(line.IsValid)
        Assert.Equal("Import Record #0 : Missing quantity for BOM Item 'FLOUR'", line.ValidationErrors.Single().Text)
    End Sub

    <Fact>
    Public Sub J10_A_combo_validated_before_its_lines_are_given_is_validated_again_after()
        ' The first IsValid fails because there are no lines. Assigning ComboItems makes the next
        ' IsValid run again, with an empty error list.
        Dim meal As New ComboImport(New Hashtable From {{"Combo", "Meal"}})
        Assert.False(meal.IsValid)
        meal.ComboItems = New ComboItemImportList()
        meal.ComboItems.Add(Line("BURG", "1"))
        Assert.True(meal.IsValid)
        Assert.Empty(meal.ValidationErrors)
    End Sub

    <Fact>
    Public Sub J10_A_sales_item_recipe_given_its_lists_after_a_first_check_is_validated_again()
        ' Even an empty RecipeItemImportList is enough for the row to be valid once it is
        ' assigned.
        Dim sales As New SalesItemRecipeImport(New Hashtable From {{"SalesItemRecipe", "BURGER"}})
        Assert.False(sales.IsValid)
        sales.RecipeItems = New RecipeItemImportList()
        Assert.True(sales.IsValid)
        Assert.Empty(sales.ValidationErrors)
    End Sub

    <Fact>
    Public Sub J10_A_recipe_row_without_a_known_record_type_is_refused()
        ' Without a RecordType, the row is refused with exactly one error.
        Dim untyped As New RecipeImport(New Hashtable From {{"ItemCode", "BUN"}, {"ItemID", 3L}})
        Assert.False(untyped.IsValid)
        Assert.Single(untyped.ValidationErrors)
    End Sub

End Class
