Imports System.IO
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.Reporting

''' <summary>J36: dashboards, their widgets and messages, and cached reports.</summary>
Public Class J36_Dashboards

    <Fact>
    Public Sub J36_Cached_reports_tell_their_status_and_expire_only_before_their_stable_date()
        Dim now = DateTime.UtcNow
        Dim reports As New CachedReportList(SalesRows.Table("CachedReportID,ReportStatus,GeneratedOn,StableDate",
            {1, 9S, now.AddMinutes(-30), now.AddHours(1)}, {2, 5S, now.AddMinutes(-30), now.AddMinutes(-1)},
            {3, 6S, now.AddMinutes(-5), now.AddHours(1)}, {4, 4S, Nothing, Nothing}).CreateDataReader())

        Assert.Equal({True, False, False, False}, reports.Select(Function(r) r.IsPending))
        Assert.Equal({False, True, False, True}, reports.Select(Function(r) r.IsReady))
        Assert.Equal({False, False, True, False}, reports.Select(Function(r) r.IsProcessing))
        Assert.Equal({False, True, True, False}, reports.Select(Function(r) r.IsHidden))
        Assert.True(reports(3).IsDownloaded)
        Assert.Equal({True, False, False, False}, reports.Select(Function(r) r.HasExpired(20)))

        Assert.Equal(CachedReport.CachedReportStatus.QueuedHidden, CachedReport.CombineStatus(CachedReport.CachedReportStatus.Queued, True))
        Assert.Equal(CachedReport.CachedReportStatus.Hidden, CachedReport.CombineStatus(CachedReport.CachedReportStatus.Ready, True))
        Assert.Equal(CachedReport.CachedReportStatus.Ready, CachedReport.CombineStatus(CachedReport.CachedReportStatus.Ready, False))
        Assert.Equal(CachedReport.CachedReportStatus.Downloaded, CachedReport.CombineStatus(CachedReport.CachedReportStatus.Downloaded, True))
    End Sub

    <Fact>
    Public Sub J36_Widget_settings_convert_on_read_and_default_when_missing()
        Dim config As New WidgetConfig()
        config("Rows") = "5"
        config("Rows") = 7
        config("Scale") = 1.5
        config("Since") = New Date(2020, 3, 2)
        config("Show") = "True"
        Assert.Equal(7, config.GetSettingAsInt32("Rows"))
        Assert.Equal(7L, config.GetSettingAsInt64("Rows"))
        Assert.Equal(1.5D, config.GetSettingAsDecimal("Scale"))
        Assert.Equal(New Date(2020, 3, 2), config.GetSettingAsDateTime("Since"))
        Assert.True(config.GetSettingAsBoolean("Show"))
        Assert.Equal("7", config.GetSettingAsString("Rows"))
        Assert.Null(config.GetSettingAsString("Missing"))
        Assert.Equal(0, config.GetSettingAsInt32("Missing"))
        Assert.False(config.GetSettingAsBoolean("Missing"))
        Assert.Throws(Of InvalidCastException)(Function() config.GetSettingAsInt16("Since"))
    End Sub

    <Fact>
    Public Sub J36_Report_provider_lists_read_back_what_they_wrote_empty_or_not()
        Dim serialiser As New XmlSerializer(GetType(SerialisedReportProviderList))
        For Each list In {New SerialisedReportProviderList(), New SerialisedReportProviderList From {New SerialisedReportProvider("Sales", "<a/>"), New SerialisedReportProvider("Labour", "x")}}
            Dim text As New StringWriter()
            serialiser.Serialize(text, list)
            Dim back = DirectCast(serialiser.Deserialize(New StringReader(text.ToString())), SerialisedReportProviderList)
            Assert.Equal(list.Select(Function(p) p.Class & p.SerialisedData), back.Select(Function(p) p.Class & p.SerialisedData))
        Next
    End Sub

End Class
