''' <summary>J41: settings read from their rows, export parameters and scripts, and the version label.</summary>
Public Class J41_SettingsAndExports

    ''' <summary>
    ''' Builds a reader with SettingKey and SettingValue columns, one row per key/value pair given;
    ''' calling it with no rows yields a reader with the columns but nothing to read.
    ''' </summary>
    Private Shared Function Settings(ByVal ParamArray rows As Object()()) As IDataReader
        Return StoredRows.Table("SettingKey,SettingValue", rows).CreateDataReader()
    End Function

    <Fact>
    Public Sub J41_Settings_take_the_global_row_the_first_row_per_key_and_export_values_their_parameter_type()
        ' The EntityId 0 row is the global setting; EntityId 12 appears twice with different
        ' values.
        Dim reader = StoredRows.Table("EntityId,Value,Type", {0L, "A", 2}, {12L, "B", 0}, {12L, "C", 0}, {14L, "D", 0}).CreateDataReader()
        Dim cache = ConfigurationSettingCacheFactory.Create(ConfigurationEnum.CashDeposit_Cards, reader)
        ' Value and Type come from the EntityId 0 row.
        Assert.Equal("A", cache.Value)
        Assert.Equal(2, cache.Type)
        ' For the repeated key 12 the first row, "B", is kept and the later "C" is ignored.
        Assert.Equal({"B", "D"}, {cache.Exceptions(12), cache.Exceptions(14)})
        ' The factory is expected to close the reader it was given once it has read it.
        Assert.True(reader.IsClosed)
        ' With no rows at all the factory returns Nothing, not an empty cache.
        Assert.Null(ConfigurationSettingCacheFactory.Create(ConfigurationEnum.CashDeposit_Cards, StoredRows.Table("EntityId,Value").CreateDataReader()))

        ' WalkMeUrl is given twice and only the first value must be kept; the text "1" counts as
        ' enabled.
        Dim walkMe As New WalkMeSettings(Settings({"RENVATECEnabled", "1"}, {"WalkMeUrl", "https://guide.example"}, {"WalkMeUrl", "later"}), True)
        Assert.True(walkMe.IsEnabled)
        Assert.Equal("https://guide.example", walkMe.WalkMeUrl)
        Dim chat As New WebChatSettings(Settings({"Title", "Help"}, {"RENVATECShowChat", "True"}, {"RENVATECThemeURL", "theme.css"}), True)
        ' A setting with no row reads as an empty string, not Nothing.
        Assert.Equal({"Help", "theme.css", ""}, {chat.Title, chat.ThemeURL, chat.WindowWidth})
        Assert.True(chat.ShowChat)
        ' With no rows the feature reads as disabled.
        Assert.False(New WalkMeSettings(Settings(), True).IsEnabled)

        Dim parameters As New XSLTExportTaskParameterCollection()
        ' One name is given without "@" and one with it, to show how the names are normalised.
        For Each parameter In {New XSLTExportTaskParameter("StartDate", ParameterType.StartDate), New XSLTExportTaskParameter("@EntityID", ParameterType.EntityID)}
            parameters.Add(parameter.Type, parameter)
        Next
        parameters(ParameterType.StartDate).Value = "2024-03-02"
        parameters(ParameterType.EntityID).Value = "101"
        ' "@" is added to a name that lacks it and is not doubled on one that has it.
        Assert.Equal({"@StartDate", "@EntityID"}, parameters.Values.Select(Function(p) p.Name))
        ' The SQL type follows the parameter type: StartDate gives DateTime and EntityID gives
        ' BigInt.
        Assert.Equal(New SqlDbType() {SqlDbType.DateTime, SqlDbType.BigInt}, parameters.Values.Select(Function(p) p.DataType).ToArray())
        ' The text "2024-03-02" converts to 2 March 2024.
        Assert.Equal(#3/2/2024#, parameters(ParameterType.StartDate).ConvertedValue)
        Assert.Equal(101, parameters(ParameterType.EntityID).ConvertedValue)
        parameters(ParameterType.StartDate).Value = "not a date"
        ' Text that does not convert is returned unchanged instead of throwing.
        Assert.Equal("not a date", parameters(ParameterType.StartDate).ConvertedValue)
        ' Each key is the class name followed by the script Id.
        Assert.Equal({"ExportXsltScript12", "ImportXsltScript12"}, {New ExportXsltScript With {.Id = 12}.GetKey(), New ImportXsltScript With {.Id = 12}.GetKey()})

        ' The build is read from the file at the assembly's path and written in the same dotted
        ' form as the BuildNumber values below.
        Assert.Equal("1.00.0.0", VersionUtil.GetBuild(GetType(VersionUtil).Assembly.Location))
        ' When the release and build differ, both are shown, separated by two spaces.
        Assert.Equal("Version: 1.2  Build: 1.02.3.4", VersionUtil.GetVersionLabel(New VersionUtil.VersionInfo With {.ReleaseNumber = "1.2", .BuildNumber = "1.02.3.4"}))
        ' When the release equals the build, it is shown once.
        Assert.Equal("Version: 1.02.3.4", VersionUtil.GetVersionLabel(New VersionUtil.VersionInfo With {.ReleaseNumber = "1.02.3.4", .BuildNumber = "1.02.3.4"}))
    End Sub

    <Fact>
    Public Sub J41_Items_for_export_parse_their_script_however_they_are_loaded()
        ' CRLF-separated KEY=VALUE lines. SIZE repeats, and the NOTE line holds a second "=".
        Dim script = "COMBO=1" & vbCrLf & "SIZE=M" & vbCrLf & "SIZE=L" & vbCrLf & "NOTE=a=b"
        Dim rows = StoredRows.Table("SalesItemID,ItemCode,Script", {1L, "MEAL", script}, {2L, "COLA", "SIZE=S"})
        Dim loaded As New SalesItemForExportCollection(rows.CreateDataReader())
        Dim fromRow As New SalesItemForExport(New Hashtable From {{"SalesItemID", 1L}, {"Script", script}})
        ' The same script is checked on an item read from a reader, one built from a row, and one
        ' taken from a copy of the collection.
        For Each item In {loaded(1L), fromRow, loaded.Copy()(1L)}
            Assert.True(item.IsCombo)
            ' Repeated keys are joined, each value followed by a comma.
            Assert.Equal("M,L,", item.GetScriptValue("SIZE"))
            ' A line with a second "=" adds an empty value, so only the comma is left.
            Assert.Equal(",", item.GetScriptValue("NOTE"))
            ' Keys match case-sensitively, and a missing key gives String.Empty.
            Assert.Equal(String.Empty, item.GetScriptValue("size"))
        Next
        ' The item without a COMBO line is not a combo, and copying keeps that.
        Assert.False(loaded.Copy()(2L).IsCombo)
    End Sub

End Class
