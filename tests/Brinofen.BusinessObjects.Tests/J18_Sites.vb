Imports RENVATEC.Utilities

''' <summary>J18: sites load into one Entity and come back; merge, store address helpers; opening times; zone names.</summary>
Public Class J18_Sites

    ''' <summary>
    ''' SiteTable holds two typed rows: a store of type 4 with every column filled, and a region of
    ''' type 2 with DBNull in every column except the ID, name, type and city.
    ''' </summary>
    Private Shared Function SiteTable() As DataTable
        ' Columns declared in several parts of the partial class Entity (Entity.vb, Entity.PrimitivePropertiesAndConstructors.vb and Entity.RowProperties.vb).
        Dim table As New DataTable()
        table.Columns.Add("EntityID", GetType(Long))
        table.Columns.Add("Entity", GetType(String))
        table.Columns.Add("EntityTypeID", GetType(Long))
        table.Columns.Add("Address1", GetType(String))
        table.Columns.Add("City", GetType(String))
        table.Columns.Add("PostCode", GetType(String))
        table.Columns.Add("ABN", GetType(String))
        table.Columns.Add("FirstName", GetType(String))
        table.Columns.Add("OpenDate", GetType(Date))
        table.Columns.Add("OverTimeRate", GetType(Double))
        table.Columns.Add("StoreIPAddress", GetType(String))
        table.Columns.Add("CalendarID", GetType(Integer))
        table.Rows.Add(10L, "Harbour St", 4L, "1 Harbour St", "Port", "3000", "12 345", "Ann", #3/1/2020#, 2.0, "010.001.002.003", 5)
        table.Rows.Add(2L, "North Region", 2L, DBNull.Value, "Port", DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value)
        Return table
    End Function

    <Fact>
    Public Sub J18_Sites_load_into_one_Entity_and_come_back_through_CreateReader()
        ' The list reads both rows from a plain data reader, so the column names must match the
        ' entity's fields.
        Dim sites As New EntityList(SiteTable().CreateDataReader())
        Assert.Equal(2, sites.Count)
        Dim store = sites(0)
        Assert.Equal("12 345", store.ABN)
        Assert.Equal(#3/1/2020#, store.OpenDate)
        Assert.Equal(5, store.CalendarID)
        ' Entity type 4 counts as a store; type 2 is not a store and counts as above store.
        Assert.True(store.IsStore)
        Assert.False(sites(1).IsStore)
        Assert.True(sites(1).IsAboveStore)
        ' FullAddress joins Address1, City and PostCode with a space after each part, which leaves
        ' a trailing space.
        Assert.Equal("1 Harbour St Port 3000 ", store.FullAddress)
        ' Missing values keep their markers and the working defaults.
        Assert.Equal(MxConstants.DATETIME_NULL, sites(1).OpenDate)
        ' A DBNull ABN reads as Nothing, a DBNull overtime rate falls back to 1.5, and a DBNull
        ' CalendarID reads as Nothing.
        Assert.Null(sites(1).ABN)
        Assert.Equal(1.5, sites(1).OverTimeRate)
        Assert.Null(sites(1).CalendarID)

        ' Writing the list out through CreateReader and reading it back must give the same names,
        ' ABNs, dates and rates. The raw Items value and a Copy must keep their fields too.
        Dim again As New EntityList(sites.CreateReader())
        Assert.Equal(sites.Select(Function(s) s.Entity), again.Select(Function(s) s.Entity))
        Assert.Equal(sites.Select(Function(s) s.ABN), again.Select(Function(s) s.ABN))
        Assert.Equal(sites.Select(Function(s) s.OpenDate), again.Select(Function(s) s.OpenDate))
        Assert.Equal(sites.Select(Function(s) s.OverTimeRate), again.Select(Function(s) s.OverTimeRate))
        Assert.Equal("12 345", again(0).Items("ABN"))
        Assert.Equal("Ann", sites.Copy()(0).FirstName)
    End Sub

    <Fact>
    Public Sub J18_Merge_copies_the_set_fields_and_keeps_the_others()
        Dim sites As New EntityList(SiteTable().CreateDataReader())
        Dim target = sites(0)
        ' Long.MinValue, an empty string, DATETIME_NULL and Double.MinValue count as unset, so
        ' Merge must skip them. Only City, FirstName and CalendarID are set and copied, and the
        ' ABN is left unset on the incoming entity, so the target keeps 12 345.
        Dim incoming As New Entity() With {.EntityID = Long.MinValue, .Entity = "", .EntityTypeID = Long.MinValue, .City = "Bay", .FirstName = "Bo",
                                           .OpenDate = MxConstants.DATETIME_NULL, .CalendarID = 8, .OverTimeRate = Double.MinValue}
        target.Merge(incoming)
        Assert.Equal(10L, target.EntityID)
        Assert.Equal("Harbour St", target.Entity)
        Assert.Equal("Bay", target.City)
        Assert.Equal("Bo", target.FirstName)
        Assert.Equal("12 345", target.ABN)
        Assert.Equal(#3/1/2020#, target.OpenDate)
        Assert.Equal(8, target.CalendarID)
        Assert.Equal(2.0, target.OverTimeRate)
    End Sub

    <Fact>
    Public Sub J18_StoreIPAddressValue_drops_the_padding_and_maps_the_empty_address_to_Nothing()
        Dim site As New Entity() With {.StoreIPAddress = "010.001.002.003"}
        Assert.Equal("10.1.2.3", site.StoreIPAddressValue)
        site.StoreIPAddress = Entity.EmptyIPAddress
        Assert.Null(site.StoreIPAddressValue)
        site.StoreIPAddress = Nothing
        Assert.Null(site.StoreIPAddressValue)
    End Sub

    <Fact>
    Public Sub J18_Opening_times_fall_on_the_given_day_and_zone_names_read_back()
        ' The two ":" values stand for sales peak 2 times that are unset; they give Nothing both
        ' as a component and as parsed text.
        Dim time As New EntityTime(1, 10, 2, "1", "4", "08:30", "22:00", "11:45", "13:15", ":", ":", 0)
        Dim day As Date = #6/9/2026 3:00:00 PM#
        ' A component takes the given day's date with the stored time of day, whatever the time of
        ' the day passed in (3 PM here).
        Assert.Equal(#6/9/2026 8:30:00 AM#, time.GetEntityTimeComponent(EntityTime.EntityTimeComponent.OpenTime, day).Value)
        Assert.Equal(#6/9/2026 1:15:00 PM#, time.GetEntityTimeComponent(EntityTime.EntityTimeComponent.SalesPeak1EndTime, day).Value)
        Assert.Null(time.GetEntityTimeComponent(EntityTime.EntityTimeComponent.SalesPeak2StartTime, day))
        Assert.Null(time.SalesPeak2EndTimeParsed)
        Assert.Equal("22:00", time.CloseTimeParsed)
        Assert.Equal(DayOfWeek.Monday, time.DayOfWeekVB)
        time.AdjustedSalesPeak1StartTime = time.GetEntityTimeComponent(EntityTime.EntityTimeComponent.SalesPeak1StartTime, day)
        ' With only the start of peak 1 set, its length is 0. Once the end is set it becomes 13:15
        ' - 11:45 = 90 minutes.
        Assert.Equal(0, time.AdjustedSalesPeak1Length)
        time.AdjustedSalesPeak1EndTime = time.GetEntityTimeComponent(EntityTime.EntityTimeComponent.SalesPeak1EndTime, day)
        Assert.Equal(90, time.AdjustedSalesPeak1Length)

        ' The zone type table has one DisplayName as DBNull, and it must read back as Nothing
        ' after a round trip through CreateReader.
        Dim table As New DataTable()
        table.Columns.Add("ZoneTypeId", GetType(Integer))
        table.Columns.Add("ZoneType", GetType(String))
        table.Columns.Add("DisplayName", GetType(String))
        table.Rows.Add(ZoneType.ZoneTypes.City, "City", "Cities")
        table.Rows.Add(ZoneType.ZoneTypes.Ownership, "Ownership", DBNull.Value)
        Dim types As New ZoneTypeList(New ZoneTypeList(table.CreateDataReader()).CreateReader())
        Assert.Equal({"Cities", Nothing}, types.Select(Function(t) t.DisplayName))
        ' The two ZoneTypeId values read back must add up to 3.
        Assert.Equal(3, types.Sum(Function(t) t.ZoneTypeId))
        ' ZoneFullName puts the zone type name before the zone name, separated by " - ".
        Assert.Equal("Ownership - East", New Zone(1, "East", types(1).ZoneType, types(1).ZoneTypeId, Nothing).ZoneFullName)
    End Sub

    <Fact>
    Public Sub J18_Merge_keeps_the_location_when_the_incoming_one_is_unset()
        ' A fresh Entity has no location set, so merging it must keep the target's latitude and
        ' longitude.
        Dim target As New Entity() With {.Latitude = -33.86D, .Longitude = 151.2D}
        target.Merge(New Entity())
        Assert.Equal(-33.86D, target.Latitude)
        Assert.Equal(151.2D, target.Longitude)
    End Sub

End Class
