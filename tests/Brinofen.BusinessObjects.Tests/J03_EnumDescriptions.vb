''' <summary>J03: the texts of coded values come from their EnumDescription attributes.</summary>
Public Class J03_EnumDescriptions

    <Fact>
    Public Sub J03_Coded_values_read_as_their_descriptions_and_an_unknown_code_as_its_number()
        ' Both columns are typed Short to match the coded values. The third row holds codes 99 and
        ' 9999, which have no expected description, so the list is expected to fall back to the
        ' plain number as text.
        Dim table As New DataTable()
        table.Columns.Add("AuditCategoryID", GetType(Short))
        table.Columns.Add("AuditEventID", GetType(Short))
        table.Rows.Add(3, 26)
        table.Rows.Add(28, 503)
        table.Rows.Add(99, 9999)
        Dim audit As New AuditItemList(table.CreateDataReader())
        Assert.Equal({"Data Import", "Entity Sales Item", "99"}, audit.Select(Function(a) a.AuditCategoryType))
        Assert.Equal({"Data Import Event", "Order Allocation Stopped", "9999"}, audit.Select(Function(a) a.AuditEventType))

        ' GetDescription takes the ExecutionCode of a DatabaseIssue status, not the status object.
        ' The generic EnumUtils helper is checked on two close types, and their descriptions come
        ' back in the order given.
        Assert.Equal("Database Issue", ExecutionStatus.GetDescription(ExecutionStatus.DatabaseIssue().ExecutionCode))
        Assert.Equal({"Yearly By Business Calendar", "Period"}, {EntityMxModule.MxModuleCloseType.YearBC, EntityMxModule.MxModuleCloseType.Period}.Select(Function(c) RENVATEC.Utilities.EnumUtils(Of EntityMxModule.MxModuleCloseType).GetDescription(c)))
    End Sub

End Class
