''' <summary>A validator that a caller hands in: it rejects the records that Rejects picks, and counts its calls.</summary>
Public Class RejectingValidator
    Inherits ValidatorBase

    ''' <summary>
    ''' By default this accepts every target. Tests replace it with the rule they need.
    ''' </summary>
    Public Rejects As Func(Of IValidatable, Boolean) = Function(t) False
    ''' <summary>
    ''' Counts calls to Validate, so a test can show that a record consults the validator only when
    ''' it actually validates.
    ''' </summary>
    Public Calls As Integer

    ''' <summary>
    ''' A rejected target gets one Error-type MxEvent added to its own ValidationErrors before False
    ''' is returned.
    ''' </summary>
    Public Overrides Function Validate(ByVal target As IValidatable) As Boolean
        Calls += 1
        If Rejects(target) Then
            target.ValidationErrors.Add(New MxEvent(MxEvent.EventType.Error, "rejected by the validator"))
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Arguments come in field, directive pairs, so their count must be even. Each pair becomes a
    ''' directive with Nothing as its third argument.
    ''' </summary>
    Public Sub New(ParamArray directives As String())
        For i As Integer = 0 To directives.Length - 1 Step 2
            ValidationDirective.Add(New ValidationDirective(directives(i), directives(i + 1), Nothing))
        Next
    End Sub
End Class

''' <summary>J08: the record contract (IsValid, ValidationErrors, ExternalValidator), directives, ValidationException.</summary>
Public Class J08_ValidationFramework

    ''' <summary>
    ''' The rate is passed as an Object, so the record converts the text itself.
    ''' </summary>
    Private Shared Function Unit(fromName As String, toName As String, rate As Object) As UnitsofMeasureImport
        Return New UnitsofMeasureImport(New Hashtable From {{"FromUnitName", fromName}, {"ToUnitName", toName}, {"ConversionRate", rate}})
    End Function

    <Fact>
    Public Sub J08_Records_validate_once_through_the_external_validator_and_again_after_an_edit()
        ' Rejects only rates above 1000: 1000 passes and 5000 fails.
        Dim validator As New RejectingValidator() With {.Rejects = Function(t) CType(t, UnitsofMeasureImport).ConversionRate > 1000D}
        Dim rows = {Unit("CASE", "EA", "12"), Unit("KG", "G", "1000"), Unit("BOX", "", "6"), Unit("L", "ML", "5000")}
        For Each row In rows
            row.ExternalValidator = validator
        Next

        ' The BOX row fails its own check for a missing To unit, and the validator is never called
        ' for it; that is why Calls is 3 for four rows. The L row passes its own checks and is
        ' rejected by the validator, whose error carries the "** Error" prefix.
        Assert.Equal({True, True, False, False}, rows.Select(Function(r) r.IsValid))
        Assert.Equal(3, validator.Calls)
        Assert.Equal("Import Record #0: Missing To Unit Name", rows(2).ValidationErrors.Single().Text)
        Assert.Equal("** Error", rows(3).ValidationErrors.Single().EventTypePrefix)

        ' A second read does not validate again; an edit does, against a fresh error list.
        Assert.False(rows(2).IsValid)
        ' A second IsValid reuses the earlier result. Setting ToUnitName resets it, and the next
        ' IsValid starts from an empty list. Setting the rate to 0 on row 0 fails in the same way.
        Assert.Single(rows(2).ValidationErrors)
        rows(2).ToUnitName = "EA"
        Assert.True(rows(2).IsValid)
        Assert.Empty(rows(2).ValidationErrors)
        rows(0).ConversionRate = 0D
        Assert.False(rows(0).IsValid)
        Assert.Equal("Import Record #0: Invalid Conversion Rate", rows(0).ValidationErrors.Single().Text)

        ' A ValidationException lists the errors of the record it is thrown for.
        Dim record = Unit("", "", "-1")
        Assert.False(record.IsValid)
        Dim failure As New ValidationException("bad row", record)
        ' ToString joins the record's error texts, each followed by "<BR>", including the last.
        Assert.Equal("Import Record #0: Missing From Unit Name<BR>Import Record #0: Missing To Unit Name<BR>Import Record #0: Invalid Conversion Rate<BR>", failure.ToString())
    End Sub

    <Fact>
    Public Sub J08_Directives_are_split_at_the_first_colon_and_checked_per_field()
        ' Taxable gets "NoCheck:all" and ItemCode gets "InsertVendorEntityItem". Splitting at the
        ' first colon gives NoCheck with the extended value "all". ItemCode has no NoCheck
        ' directive, so its extended value is Nothing.
        Dim validator As New RejectingValidator("Taxable", "NoCheck:all", "ItemCode", "InsertVendorEntityItem")
        Assert.True(validator.CheckFieldDirective("Taxable", "NoCheck"))
        Assert.False(validator.CheckFieldDirective("Unknown", "NoCheck"))
        Assert.Equal("all", validator.CheckFieldDirectiveExtendedValue("Taxable", "NoCheck"))
        Assert.Null(validator.CheckFieldDirectiveExtendedValue("ItemCode", "NoCheck"))
        ' With the directive "{3}", "ABCDEF" is expected to match "ABC" but not "ABD".
        Assert.True(validator.MatchStringWithDirective("ABCDEF", "ABC", "{3}"))
        Assert.False(validator.MatchStringWithDirective("ABCDEF", "ABD", "{3}"))

        ' AddRange keeps one directive per field: the first "A" stays, and the second is dropped.
        Dim more As New ValidationDirectiveCollection()
        more.AddRange({New ValidationDirective("A", "x", Nothing), New ValidationDirective("A", "y", Nothing), New ValidationDirective("B", "z", Nothing)})
        Assert.Equal({"x", "z"}, more.Select(Function(d) d.Directive))
    End Sub

End Class
