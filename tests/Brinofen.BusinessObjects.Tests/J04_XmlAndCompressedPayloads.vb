Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.BaseSystem.Polling
Imports Brinofen.BusinessObjects.BaseSystem.Polling.iPOS

''' <summary>J04: dictionaries and chart settings written as XML, and payloads that travel as compressed XML.</summary>
Public Class J04_XmlAndCompressedPayloads

    ''' <summary>
    ''' Serializes by the runtime type of the value, so generic types such as the dictionary get a
    ''' serializer for their closed type.
    ''' </summary>
    Private Shared Function Write(ByVal value As Object) As String
        Dim text As New StringWriter()
        Call New XmlSerializer(value.GetType()).Serialize(text, value)
        Return text.ToString()
    End Function

    <Fact>
    Public Sub J04_Payloads_read_back_what_they_wrote_and_a_failed_command_reads_as_a_message()
        ' The failed command holds one Error with a Message and a ReturnCode. GetErrorMessage is
        ' expected to build the text "Restart failed", a blank line, the message with a period, a
        ' blank line, then "Return Code:(12)".
        Dim failed = "<Command><Type>Restart</Type><Parameters><Errors><Error><Message>Disk full</Message><ReturnCode>12</ReturnCode></Error></Errors></Parameters></Command>"
        ' The third argument, 101, is checked as EntityID after the round trip. The raw response
        ' XML goes in as the seventh argument.
        Dim response As New SessionCommandResponse(5, 7, 101, "TILL1", 3, #3/2/2024#, failed, 2, #3/2/2024#)
        ' Serialise followed by Deserialise must return the Response text exactly, markup
        ' included, even though that text is itself XML.
        Dim back = SessionCommandResponse.Deserialise(response.Serialise())
        Assert.Equal(failed, back.Response)
        Assert.Equal(101L, back.EntityID)
        Assert.Equal("Restart failed" & vbCrLf & vbCrLf & "Disk full." & vbCrLf & vbCrLf & "Return Code:(12)", back.GetErrorMessage())
        ' With the ReturnCode removed, the expected result is only the bare message "Disk full":
        ' no heading and no period.
        Assert.Equal("Disk full", New SessionCommandResponse With {.Response = failed.Replace("<ReturnCode>12</ReturnCode>", "")}.GetErrorMessage())
        ' An unclosed "<Command>" is expected to give an empty string rather than an exception.
        Assert.Equal(String.Empty, New SessionCommandResponse With {.Response = "<Command>"}.GetErrorMessage())

        ' The entities carry the ids 1 and 2. The round trip is checked through EntityIdList,
        ' which returns them as Long.
        Dim entities As New SimpleEntityList From {New SimpleEntity(1, "North", 4, 0), New SimpleEntity(2, "South", 4, 1)}
        Assert.Equal({1L, 2L}, SimpleEntityList.Deserialise(entities.Serialise()).EntityIdList)

        ' LiveData carries the response built above, so its round trip must keep the nested
        ' command response as well as its own SyncToken.
        Dim live As New LiveData(9, 101, "Sales", 4, "tok", #3/2/2024#, response)
        Dim liveBack = LiveData.Deserialise(live.Serialise())
        Assert.Equal("tok", liveBack.SyncToken)
        Assert.Equal(failed, liveBack.CommandResponse.Response)

        ' Product and staff lists are checked only by count after a round trip. Converting three
        ' staff to business objects must keep all three.
        Assert.Equal(2, ProductList.Deserialise(New ProductList From {New Product(), New Product()}.Serialise()).Count)
        Assert.Equal(2, StaffList.Deserialise(New StaffList From {New Staff(), New Staff()}.Serialise()).Count)
        Assert.Equal(3, New StaffList From {New Staff(), New Staff(), New Staff()}.ToBusinessObjectList().Count)
    End Sub

    <Fact>
    Public Sub J04_SerializableDictionary_and_the_chart_write_their_values_as_XML_and_read_them_back()
        ' String keys and Decimal values. The dictionary read back must equal the original entry
        ' for entry.
        Dim prices As New SerializableDictionary(Of String, Decimal) From {{"COLA", 1.2D}, {"CUPS", 0.05D}}
        Dim xml = Write(prices)
        Dim pricesBack = DirectCast(New XmlSerializer(GetType(SerializableDictionary(Of String, Decimal))).Deserialize(New StringReader(xml)), SerializableDictionary(Of String, Decimal))
        Assert.Equal(prices, pricesBack)
        ' An empty dictionary must also write and read back, giving an empty dictionary rather
        ' than failing.
        Assert.Empty(DirectCast(New XmlSerializer(GetType(SerializableDictionary(Of String, Decimal))).Deserialize(New StringReader(Write(New SerializableDictionary(Of String, Decimal)))), SerializableDictionary(Of String, Decimal)))

        ' Colors are expected as lower-case "#rrggbb" attributes. For example, FromArgb(255, 10,
        ' 200) becomes ff, 0a, c8, which gives "#ff0ac8". ShowBorder True is expected as "1".
        Dim gauge As New FusionGadget With {.ScaleMax = 100, .Value = 42, .BaseFontColor = Drawing.Color.Red, .ToolTipBgColor = Drawing.Color.FromArgb(255, 10, 200), .BgColor = Drawing.Color.White, .ShowBorder = True}
        gauge.Alerts.Add(New Alert With {.MinValue = 90, .MaxValue = 100, .Action = AlertAction.PlaySound, .Param = "beep"})
        gauge.Ranges.Add(New Range With {.RangeStart = 0, .RangeEnd = 50, .Color = Drawing.Color.Green})
        Dim chart = Write(gauge)
        Dim root = XDocument.Parse(chart).Root
        Assert.Equal("chart", root.Name.LocalName)
        Assert.Equal("#ff0000", CStr(root.Attribute("baseFontColor")))
        Assert.Equal("#ff0ac8", CStr(root.Attribute("toolTipBgColor")))
        Assert.Equal("1", CStr(root.Attribute("showBorder")))
        ' The PlaySound member of AlertAction is expected as "playSound" on the alert element
        ' inside alerts.
        Assert.Equal("playSound", CStr(root.Element("alerts").Element("alert").Attribute("action")))
        ' Color equality in System.Drawing also compares how a color was named. For that reason
        ' the color read back is compared by ToArgb, not with Color.Red directly.
        Dim gaugeBack = DirectCast(New XmlSerializer(GetType(FusionGadget)).Deserialize(New StringReader(chart)), FusionGadget)
        Assert.Equal(42.0F, gaugeBack.Value)
        Assert.Equal(AlertAction.PlaySound, gaugeBack.Alerts(0).Action)
        Assert.Equal(Drawing.Color.Red.ToArgb(), gaugeBack.BaseFontColor.ToArgb())
    End Sub

End Class
