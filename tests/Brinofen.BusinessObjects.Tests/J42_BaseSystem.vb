Imports Brinofen.BusinessObjects.BaseSystem.AutoNotification
Imports Brinofen.BusinessObjects.BaseSystem.Characteristics
Imports Brinofen.BusinessObjects.BaseSystem.Forms

''' <summary>J42: form values kept by type and summed, structured form contents, characteristics and alerts.</summary>
Public Class J42_BaseSystem

    <Fact>
    Public Sub J42_Form_values_keep_their_type_sum_by_day_and_reject_a_type_they_cannot_hold()
        Dim day = #3/2/2024#
        ' A Decimal given to the constructor is held as the money value.
        Dim sales As New EntityDateFormScalarData(101, day, "Sales", 250.5D)
        Dim more As New EntityDateFormScalarData(101, day, "Sales", 100D)
        ' Integer and Single values go to their own slots and leave the 100 money value in place.
        more.SetValue(3)
        more.SetValue(1.5F)
        ' Sum adds slot by slot: money 250.5 + 100 = 350.5, and the integer 3 and float 1.5 come
        ' over from the second value.
        sales.Sum(more)
        Assert.Equal(350.5D, sales.GetValue(Of Decimal)())
        Assert.Equal(3L, sales.GetValue(Of Integer)())
        Assert.Equal(1.5, sales.GetValue(Of Double)())
        ' Adding a value whose float is Nothing makes the float total Nothing, while the money
        ' total stays at 350.5.
        sales.Sum(New EntityDateFormScalarData(101, day, "Sales", CType(Nothing, Double?)))
        Assert.Null(sales.FloatValue)
        Assert.Equal(350.5D, sales.MoneyValue)
        ' A Short has no slot, so setting one throws.
        Assert.Throws(Of NotImplementedException)(Sub() sales.SetValue(CShort(1)))

        Dim notes As New EntityDateFormStructuredData(101, day, "Notes")
        ' The list is stored as the form's contents and read back with its items in the same
        ' order.
        notes.SaveContents(New List(Of String) From {"Till 1 short", "Fridge warm"})
        Assert.Equal({"Till 1 short", "Fridge warm"}, notes.ExtractContents(Of List(Of String))())

        Dim size As New Characteristic(7, "Size", Characteristic.CharacteristicUsage.Primary)
        ' The second argument is the characteristic ID. "Red" belongs to 8, so only the two values
        ' for 7 are added.
        size.AddValues(New CharacteristicValueList From {New CharacteristicValue(1, 7, "Small", 0), New CharacteristicValue(2, 8, "Red", 0), New CharacteristicValue(3, 7, "Large", 0)})
        Assert.Equal({"Small", "Large"}, size.Values.Select(Function(v) v.Value))
        ' The True flag marks "Large" as the one TopLevel returns.
        Dim ofItem As New SalesItemCharacteristicList From {New SalesItemCharacteristic(5, 2, 8, False, 0, "Red"), New SalesItemCharacteristic(5, 3, 7, True, 0, "Large")}
        Assert.Equal("Large", ofItem.TopLevel.Value)
        Assert.Equal("Red", ofItem.FindByCharacteristicID(8).Value)
        ' An ID with no match gives Nothing.
        Assert.Null(ofItem.FindByCharacteristicID(9))

        Dim alerts As New AlertList(StoredRows.Table("AlertID,CreatedByUser,Subject,Type,UserID,FirstName,LastName",
            {1, 300L, "Fridge", 1, 300L, "Ann", "Lee"}, {2, 12L, "Rota", 3, 12L, "Bob", "Ray"}).CreateDataReader())
        ' The creating user's display name is the first name, a space and the last name.
        Assert.Equal({"Ann Lee", "Bob Ray"}, alerts.Select(Function(a) a.CreatingUser.DisplayName))
    End Sub

    <Fact>
    Public Sub J42_A_copied_form_instance_keeps_its_form_fields()
        Dim source As New ItemFormInstance(1, 7L, 3, 2, "<form/>", "Count", 1.5)
        ' The copy constructor carries over the form ID, version and contents.
        Dim copy As New ItemFormInstance(source)
        Assert.Equal({3, 2}, {copy.FormID, copy.Version})
        Assert.Equal("<form/>", copy.Contents)
        Dim dated As New EntityDateFormInstance(1, 9L, #3/1/2026#, 3, 2, "<form/>", "Count", 1.5)
        ' The dated form instance's copy constructor keeps the form name as well.
        Assert.Equal("Count", New EntityDateFormInstance(dated).FormName)
    End Sub

End Class
