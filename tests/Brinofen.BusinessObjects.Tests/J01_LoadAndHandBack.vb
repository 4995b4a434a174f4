Imports Brinofen.Common.Data

''' <summary>J01: business objects load from a reader, a dictionary and a row, and hand their rows back.</summary>
Public Class J01_LoadAndHandBack

    Private Shared Function ZoneTable() As DataTable
        ' No ZoneExtRef column, and a DBNull among the rows.
        Dim table As New DataTable()
        table.Columns.Add("ZoneId", GetType(Integer))
        table.Columns.Add("Zone", GetType(String))
        table.Columns.Add("ZoneType", GetType(String))
        table.Columns.Add("ZoneTypeId", GetType(Integer))
        ' Row 1 fills every column; row 2 has DBNull for ZoneType and ZoneTypeId, which the
        ' loaders must turn into defaults.
        table.Rows.Add(1, "North", "Retail", 7)
        table.Rows.Add(2, "South", DBNull.Value, DBNull.Value)
        Return table
    End Function

    <Fact>
    Public Sub J01_ZoneList_loads_rows_and_hands_them_back_through_CreateReader()
        Dim zones As New ZoneList(ZoneTable().CreateDataReader())

        Assert.Equal(2, zones.Count)
        ' ZoneFullName joins type and zone as "Retail - North"; row 2 has no type, so it gives
        ' just "South".
        Assert.Equal("Retail - North", zones(0).ZoneFullName)
        Assert.Equal("South", zones(1).ZoneFullName)
        ' DBNull in an Integer column loads as the Integer.MinValue marker, and the absent
        ' ZoneExtRef column loads as Nothing.
        Assert.Equal(Integer.MinValue, zones(1).ZoneTypeId)
        Assert.Null(zones(0).ZoneExtRef)

        ' Round trip: the list's own reader must carry the column names the loader reads, or the
        ' values would come back as defaults.
        Dim again As New ZoneList(zones.CreateReader())
        Assert.Equal(zones.Select(Function(z) z.ZoneFullName), again.Select(Function(z) z.ZoneFullName))
        Assert.Equal(zones.Select(Function(z) z.ZoneTypeId), again.Select(Function(z) z.ZoneTypeId))
        Assert.Equal(7, again(0).Items("ZoneTypeId"))
        Assert.Equal(2, zones.ToBaseList().Count)
    End Sub

    <Fact>
    Public Sub J01_Zone_loads_from_a_dictionary_and_Empty_uses_the_same_sentinels()
        ' Every value is text. "12" converts to 12, the unconvertible text falls back to MinValue,
        ' and the absent ZoneType becomes String.Empty.
        Dim zone As New Zone(New Hashtable From {{"ZoneId", "12"}, {"Zone", "East"}, {"ZoneTypeId", "not a number"}})
        Assert.Equal(12, zone.ZoneId)
        Assert.Equal(Integer.MinValue, zone.ZoneTypeId)
        Assert.Equal(String.Empty, zone.ZoneType)
        ' Zone.Empty carries the same MinValue marker that a failed conversion leaves.
        Assert.Equal(Zone.Empty.ZoneTypeId, zone.ZoneTypeId)
    End Sub

    <Fact>
    Public Sub J01_DataHelper_falls_back_to_the_default_for_a_missing_column_DBNull_or_a_bad_value()
        Dim row As DataRow = ZoneTable().Rows(1)
        ' Row 2's ZoneTypeId is DBNull, so the default -1 comes back. A missing column and
        ' unconvertible text give the same result.
        Assert.Equal(-1, DataHelper.TryGetValueFromRow(Of Integer)(row, "ZoneTypeId", -1))
        Assert.Equal(-1, DataHelper.TryGetValueFromRow(Of Integer)(row, "NoSuchColumn", -1))
        ' With a nullable type a present value still converts: ZoneId 2 reads as 2, not as the
        ' Nothing default.
        Assert.Equal(2, DataHelper.TryGetValueFromRow(Of Integer?)(row, "ZoneId", Nothing))
        Assert.Equal(-1, DataHelper.TryGetValueFromDictionary(Of Integer)(New Hashtable From {{"A", "x"}}, "A", -1))
    End Sub

    <Fact>
    Public Sub J01_A_keyed_collection_adds_a_range_without_duplicates_and_hands_back_by_key()
        Dim actions As New CheckedListCorrectiveActionCollection()
        ' The third item repeats ID 1, so AddRange skips it. The count is 2, and ID 1 keeps the
        ' title "First".
        actions.AddRange({New CheckedListCorrectiveAction() With {.CheckedListCorrectiveActionID = 1, .Title = "First"},
                          New CheckedListCorrectiveAction() With {.CheckedListCorrectiveActionID = 2},
                          New CheckedListCorrectiveAction() With {.CheckedListCorrectiveActionID = 1, .Title = "Repeat"}})
        Assert.Equal(2, actions.Count)
        Dim found As CheckedListCorrectiveAction = Nothing
        actions.TryGetValue(1, found)
        Assert.Equal("First", found.Title)
        ' A missed TryGetValue sets found back to Nothing, so the earlier match does not carry
        ' over.
        actions.TryGetValue(3, found)
        Assert.Null(found)
        Assert.Equal(2, New CheckedListCorrectiveActionCollection(actions.CreateReader()).Count)
    End Sub

    <Fact>
    Public Sub J01_A_report_row_list_loads_from_a_reader_and_a_table_and_reads_back()
        Dim table As New DataTable()
        table.Columns.Add("EntityID", GetType(Long))
        table.Columns.Add("Entity", GetType(String))
        table.Columns.Add("NetSales", GetType(Decimal))
        table.Columns.Add("Customers", GetType(Integer))
        table.Rows.Add(10L, "Store 10", 1250.5D, 80)
        ' Store 11 has DBNull for Entity and NetSales. NetSales loads as 0, not MinValue, and
        ' Entity loads as Nothing.
        table.Rows.Add(11L, DBNull.Value, DBNull.Value, 95)

        Dim rows As New AMKPISummaryReportList(table.CreateDataReader())
        Assert.Equal({1250.5D, 0D}, rows.Select(Function(r) r.NetSales))
        Assert.Null(rows(1).Entity)
        Assert.Equal(1, rows(0).StoreCount)   ' no StoreCount column: the row's default

        Dim again As New AMKPISummaryReportList(rows.CreateReader())
        Assert.Equal({10L, 11L}, again.Select(Function(r) r.EntityID))
        Assert.Equal({80, 95}, again.Select(Function(r) r.Customers))
        ' Loading from the DataTable itself gives the same NetSales as loading from its reader.
        Assert.Equal(rows.Select(Function(r) r.NetSales), New AMKPISummaryReportList(table).Select(Function(r) r.NetSales))
    End Sub

    <Fact>
    Public Sub J01_A_uniqueidentifier_column_loads_into_a_text_field_as_its_text()
        Dim token As Guid = Guid.NewGuid()
        Dim table As New DataTable()
        table.Columns.Add("SyncToken", GetType(Guid))
        table.Columns.Add("PLUCode", GetType(Integer))
        table.Rows.Add(token, 42)
        ' The single-object reader constructor reads the current row, so Read must come first.
        Dim reader As IDataReader = table.CreateDataReader()
        reader.Read()
        Dim row As New LiveLinkData(reader)
        ' The Guid comes in as its ToString text, and the integer PLUCode comes in as "42".
        Assert.Equal(token.ToString(), row.SyncToken)
        Assert.Equal("42", row.PLUCode)
    End Sub

End Class
