Imports System.IO
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.Welmera

''' <summary>J04 (Welmera part): the order-sync and shipping-confirmation messages and the schemas they carry.</summary>
Public Class J04_WelmeraContracts

    ''' <summary>
    ''' Collects every schema message into a list instead of throwing: with a ValidationEventHandler
    ''' attached, XmlReader reports each error through the handler. The schema is added with a
    ''' Nothing namespace, so its own targetNamespace applies.
    ''' </summary>
    Private Shared Function Validate(ByVal xml As String, ByVal schema As String) As List(Of String)
        Dim errors As New List(Of String)
        Dim settings As New XmlReaderSettings With {.ValidationType = ValidationType.Schema}
        settings.Schemas.Add(Nothing, XmlReader.Create(New StringReader(schema)))
        AddHandler settings.ValidationEventHandler, Sub(sender, e) errors.Add(e.Message)
        Using reader = XmlReader.Create(New StringReader(xml), settings)
            ' The loop body is empty on purpose. Reading every node to the end is what drives
            ' validation, so stopping early would miss errors later in the document.
            While reader.Read() : End While
        End Using
        Return errors
    End Function

    ''' <summary>
    ''' Builds the XmlSerializer from the runtime type, so a value passed as Object is written by
    ''' its own contract.
    ''' </summary>
    Private Shared Function Write(ByVal value As Object) As String
        Dim text As New StringWriter()
        Call New XmlSerializer(value.GetType()).Serialize(text, value)
        Return text.ToString()
    End Function

    <Fact>
    Public Sub J04_Welmera_messages_written_by_their_contracts_match_their_schemas_and_a_bad_status_does_not()
        Dim sync As New OrderSyncResults With {.OrderSyncStatusList = New List(Of OrderSyncStatus) From {
            New OrderSyncStatus With {.OrderNumber = "A1", .SyncStatus = OrderSyncStatus.Status.Success},
            New OrderSyncStatus With {.OrderNumber = "A2", .SyncStatus = OrderSyncStatus.Status.Fail}}}
        Dim shipping As New ShippingConfirmation With {.OrderNumber = "A1", .DeliveryDate = New Date(2020, 3, 2), .ShipmentNumber = "S9",
            .Details = New ShippingDetails With {.Items = New List(Of ShippingLineNumber) From {
                New ShippingLineNumber With {.ItemCode = "COLA", .LineNumber = "1", .Quantity = 2.5, .Price = 1.2D},
                New ShippingLineNumber With {.ItemCode = "CUPS", .LineNumber = "2", .Quantity = 10, .Price = 0.05D}}}}

        Dim syncXml = Write(sync)
        Assert.Empty(Validate(syncXml, OrderSyncResults.Schema))
        Assert.Empty(Validate(Write(shipping), ShippingConfirmation.Schema))
        ' A default ShippingConfirmation, with nothing set, is also expected to give no schema
        ' errors.
        Assert.Empty(Validate(Write(New ShippingConfirmation()), ShippingConfirmation.Schema))

        ' Reads the written sync message back with a serializer for the declared type and checks
        ' that both order numbers survive in their order.
        Dim back = DirectCast(New XmlSerializer(GetType(OrderSyncResults)).Deserialize(New StringReader(syncXml)), OrderSyncResults)
        Assert.Equal({"A1", "A2"}, back.OrderSyncStatusList.Select(Function(o) o.OrderNumber))
        ' Only the quoted text "Fail" is replaced, so text without quotes around it is left alone.
        ' The unknown status "Maybe" must give exactly one schema error.
        Assert.Single(Validate(syncXml.Replace("""Fail""", """Maybe"""), OrderSyncResults.Schema))
        ' This hand-written document, with an empty item element, is expected to break the schema
        ' in exactly one place.
        Assert.Single(Validate("<shippingConfirmation deliverDate=""2020-03-02T00:00:00"" isMultipleShip=""false""><item/></shippingConfirmation>", ShippingConfirmation.Schema))
    End Sub

End Class
