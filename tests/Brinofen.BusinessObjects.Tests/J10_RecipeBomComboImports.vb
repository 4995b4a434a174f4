''' <summary>J10: a combo (parent row with item lines) is valid only when every line is.</summary>
Public Class J10_RecipeBomComboImports

    Private Shared Function Line(code As String, quantity As Object, Optional zone As String = "") As ComboItemImport
        Return New ComboItemImport(New Hashtable From {{"ItemCode", code}, {"Quantity", quantity}, {"SalesItemID", 10L},
                                                       {"Zone", zone}, {"ZoneID", If(zone = "", Nothing, CObj(3))}, {"ServiceTypeID", 1}})
    End Function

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
        Dim broken = Combo("Broken", Line("COLA", "1"), Line("SHAKE", "0"))
        broken.RecordNumber = 4
        Dim linked As New StandardLinkedItemImport(New Hashtable From {{"ItemCode", "BUN"}, {"ItemID", 3L}})

        Assert.True(meal.IsValid)
        Assert.True(kids.IsValid)
        Assert.True(linked.IsValid)
        Assert.False(broken.IsValid)
        Assert.Equal("Import Record #4 : Missing quantity for Sales Item 'SHAKE'", broken.ValidationErrors.Single().Text)
        Assert.False(New ComboImport(New Hashtable From {{"Combo", "Empty"}}).IsValid)
    End Sub

End Class
