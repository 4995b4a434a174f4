Imports System.IO
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.Reporting

''' <summary>J36: dashboards, their widgets and messages, and cached reports.</summary>
Public Class J36_Dashboards

    <Fact>
    Public Sub J36_Cached_reports_tell_their_status_and_expire_only_before_their_stable_date()
        ' The generation and stable dates are set relative to UTC now, so expiry is tested against
        ' the current clock.
        Dim now = DateTime.UtcNow
        ' The rows give statuses 9, 5, 6 and 4. Report 4 has neither a generation date nor a
        ' stable date.
        Dim reports As New CachedReportList(StoredRows.Table("CachedReportID,ReportStatus,GeneratedOn,StableDate",
            {1, 9S, now.AddMinutes(-30), now.AddHours(1)}, {2, 5S, now.AddMinutes(-30), now.AddMinutes(-1)},
            {3, 6S, now.AddMinutes(-5), now.AddHours(1)}, {4, 4S, Nothing, Nothing}).CreateDataReader())

        ' Only status 9 reads as pending.
        Assert.Equal({True, False, False, False}, reports.Select(Function(r) r.IsPending))
        ' Status 5 and status 4 both read as ready. Status 4 also reads as downloaded, as asserted
        ' two lines below.
        Assert.Equal({False, True, False, True}, reports.Select(Function(r) r.IsReady))
        Assert.Equal({False, False, True, False}, reports.Select(Function(r) r.IsProcessing))
        ' Status 5 and status 6 read as hidden, so a report can be hidden and also ready or
        ' processing.
        Assert.Equal({False, True, True, False}, reports.Select(Function(r) r.IsHidden))
        Assert.True(reports(3).IsDownloaded)
        ' With a 20-minute limit, report 1 has expired: it is 30 minutes old and its stable date
        ' is still an hour away. Report 2 is also 30 minutes old but is not expired, because its
        ' stable date passed a minute ago. Report 3 is only 5 minutes old, and report 4 has no
        ' dates.
        Assert.Equal({True, False, False, False}, reports.Select(Function(r) r.HasExpired(20)))

        ' Hiding Queued gives QueuedHidden and hiding Ready gives Hidden, while Downloaded stays
        ' as it is.
        Assert.Equal(CachedReport.CachedReportStatus.QueuedHidden, CachedReport.CombineStatus(CachedReport.CachedReportStatus.Queued, True))
        Assert.Equal(CachedReport.CachedReportStatus.Hidden, CachedReport.CombineStatus(CachedReport.CachedReportStatus.Ready, True))
        Assert.Equal(CachedReport.CachedReportStatus.Downloaded, CachedReport.CombineStatus(CachedReport.CachedReportStatus.Downloaded, True))
    End Sub

    <Fact>
    Public Sub J36_Widget_settings_convert_on_read_and_default_when_missing()
        Dim config As New WidgetConfig()
        config("Rows") = "5"
        ' The second assignment replaces the string "5", and the getters convert whatever value is
        ' stored when they read it.
        config("Rows") = 7
        config("Since") = New Date(2020, 3, 2)
        config("Show") = "True"
        ' The stored integer 7 reads back as a 64-bit value.
        Assert.Equal(7L, config.GetSettingAsInt64("Rows"))
        ' The string "True" converts to a Boolean.
        Assert.True(config.GetSettingAsBoolean("Show"))
        ' A missing setting gives Nothing as a string and 0 as a number, not an exception.
        Assert.Null(config.GetSettingAsString("Missing"))
        Assert.Equal(0, config.GetSettingAsInt32("Missing"))
        ' A stored date cannot convert to Int16, so the cast exception surfaces to the caller.
        Assert.Throws(Of InvalidCastException)(Function() config.GetSettingAsInt16("Since"))
    End Sub

    <Fact>
    Public Sub J36_Report_provider_lists_read_back_what_they_wrote_empty_or_not()
        ' An empty list and a two-item list both have to survive a round trip through XML.
        Dim serialiser As New XmlSerializer(GetType(SerialisedReportProviderList))
        For Each list In {New SerialisedReportProviderList(), New SerialisedReportProviderList From {New SerialisedReportProvider("Sales", "<a/>"), New SerialisedReportProvider("Labour", "x")}}
            Dim text As New StringWriter()
            serialiser.Serialize(text, list)
            Dim back = DirectCast(serialiser.Deserialize(New StringReader(text.ToString())), SerialisedReportProviderList)
            ' Each provider is compared by its Class followed by its SerialisedData, in list
            ' order.
            Assert.Equal(list.Select(Function(p) p.Class & p.SerialisedData), back.Select(Function(p) p.Class & p.SerialisedData))
        Next
    End Sub

    ''' <summary>
    ''' The state columns hold SerializationHelper text encoded as UTF-8 bytes, so this helper
    ''' builds stored state in the same form.
    ''' </summary>
    Private Shared Function Stored(ByVal value As Object) As Byte()
        Return Text.Encoding.UTF8.GetBytes(Brinofen.Common.Serialization.SerializationHelper.Serialise(value))
    End Function

    <Fact>
    Public Sub J36_Dashboards_and_widgets_load_their_stored_state_and_a_bad_state_falls_back_to_a_new_layout()
        ' Row 1 stores a real serialised layout. Row 2 stores three raw bytes that do not
        ' deserialise as a layout.
        Dim table = StoredRows.Table("Id,Description,IsDefault,State",
            {1, "Area", True, Stored(New DashboardLayout With {.ZoneTemplate = "A6,B6;C12", .Display = DashboardDisplay.NewWindow})},
            {2, "Store", False, New Byte() {1, 2, 3}})
        Dim reader = table.CreateDataReader()
        Dim dashboards As New List(Of Dashboard)
        While reader.Read()
            ' Each constructor call reads the row the reader currently points at, so Read has to
            ' come first.
            dashboards.Add(New Dashboard(reader, False))
        End While
        Assert.Equal("A6,B6;C12", dashboards(0).Layout.ZoneTemplate)
        ' The state that cannot be read becomes a new layout with no zone template, instead of
        ' throwing.
        Assert.Null(dashboards(1).Layout.ZoneTemplate)

        Dim config As New WidgetConfig()
        config("Rows") = 5
        ' Widget 7 stores both a configuration and a layout, while widget 8 has no configuration
        ' data.
        Dim widgets = StoredRows.Table("Id,DashboardId,WidgetTemplateId,Name,ConfigurationData,LayoutData",
            {7, 1, 3, "Sales", Stored(config), Stored(New WidgetLayout With {.UIControlPath = "~/Dashboard/Widgets/Sales.ascx"})},
            {8, 1, 4, "Labour", Nothing, Stored(New WidgetLayout())}).CreateDataReader()
        widgets.Read()
        Dim dashboard = dashboards(0)
        ' Only widget 7 is constructed and added to the dashboard.
        dashboard.Widgets.Add(New Widget(widgets, False))
        Assert.Equal(5, dashboard.FindWidgetByName("Sales").Config.GetSettingAsInt32("Rows"))
        ' The control path stored as "~/Dashboard/Widgets/Sales.ascx" reads back rewritten under
        ' "~/Areas/Reporting/Controls/".
        Assert.Equal("~/Areas/Reporting/Controls/Sales.ascx", dashboard.Widgets.FindById(7).Layout.UIControlPath)
        ' Labour is never added, so looking it up by name gives Nothing.
        Assert.Null(dashboard.FindWidgetByName("Labour"))
        widgets.Read()
        ' Loading widget 8, which has no configuration data, through the one-argument constructor
        ' throws a plain Exception.
        Assert.Throws(Of Exception)(Function() New Widget(widgets))

        ' Setting the ID list builds the Entities, each one stamped with this dashboard's Id of 1.
        dashboard.EntitiesList = New List(Of Long) From {11, 12}
        Assert.Equal({11L, 12L}, dashboard.EntitiesList)
        Assert.All(dashboard.Entities, Sub(e) Assert.Equal(1, e.DashboardId))
    End Sub

    <Fact>
    Public Sub J36_Dashboard_messages_reach_their_target_stores_until_they_expire()
        Dim now = DateTime.Now
        Dim messages As New DashboardMessageCollection()
        ' m1 lasts one day, was created two hours ago and targets stores 1 and 2.
        messages.Add(New DashboardMessage("m1", 1, TimeUnit.Day, now.AddHours(-2), New List(Of Long) From {1, 2}, "Price change", MessageCategory.Alert, MessageVisibility.InStore, Nothing))
        ' m2 lasts one hour and was created two hours ago, so it has already run out.
        messages.Add(New DashboardMessage("m2", 1, TimeUnit.Hour, now.AddHours(-2), New List(Of Long) From {1}, "Old", MessageCategory.News, MessageVisibility.InStore, Nothing))
        messages.Add(New DashboardMessage("m3", 3, TimeUnit.Hour, now, New List(Of Long) From {2, 3}, "Area", MessageCategory.Action, MessageVisibility.AboveStore, Nothing))
        ' m3 and m4 are created now with lasts of three hours and two hours.
        messages.Add(New DashboardMessage("m4", 2, TimeUnit.Hour, now, New List(Of Long) From {2}, "New", MessageCategory.News, MessageVisibility.InStore, Nothing))

        ' The expiry length converts to minutes: a day is 1440, and 1, 3 and 2 hours are 60, 180
        ' and 120.
        Assert.Equal({1440, 60, 180, 120}, messages.Select(Function(m) m.GetExpiryIntervalByMinute()))
        ' Only m2 has passed created time plus its interval: 120 minutes have elapsed against a
        ' 60-minute interval.
        Assert.Equal({False, True, False, False}, messages.Select(Function(m) m.IsExpired))
        ' The CSS class is a fixed prefix followed by the category name.
        Assert.Equal("dashBoardMessageCategoryAlert", messages("m1").CssClass)
        ' Store 1 is targeted by both m1 and m2, but m2 has expired and so is left out.
        Assert.Equal({"m1"}, messages.FindByEntityAndVisibility(1, MessageVisibility.InStore).Select(Function(m) m.Id))
        ' With stores 1, 2 and 3, m1 appears once even though it targets two of them. m3 is left
        ' out because its visibility does not match.
        Assert.Equal({"m1", "m4"}, messages.FindByEntityAndVisibility(New List(Of Long) From {1, 2, 3}, MessageVisibility.InStore).Select(Function(m) m.Id))
        ' Only m3 is AboveStore and targets store 3.
        Assert.Equal({"m3"}, messages.FindByEntityAndVisibility(3, MessageVisibility.AboveStore).Select(Function(m) m.Id))
        Dim found As DashboardMessage = Nothing
        ' When the key is missing, the third argument is returned as the found value.
        messages.TryGetValue("m9", found, messages("m4"))
        Assert.Equal("New", found.Text)
    End Sub

    <Fact>
    Public Sub J36_A_message_loaded_without_an_expiry_unit_counts_as_expired()
        ' This message is loaded with only an Id and a creation time, so it has no expiry unit.
        Dim message As New DashboardMessage(New Hashtable From {{"Id", "m5"}, {"Created", DateTime.Now.AddHours(-1)}})
        ' With no unit the interval is 0 minutes, and a message created an hour ago has therefore
        ' already expired.
        Assert.Equal(0, message.GetExpiryIntervalByMinute())
        Assert.True(message.IsExpired)
    End Sub

End Class
