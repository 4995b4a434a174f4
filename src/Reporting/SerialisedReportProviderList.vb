' Keeps a list of SerialisedReportProvider items that writes itself to XML and reads itself back
' in the same shape. Each item is wrapped in its own SerialisedReportProvider element, and an
' XmlSerializer's output for that item goes inside the wrapper. ReadXml and WriteXml must agree on
' that wrapper, so a change to one needs the same change to the other. The list can also be handed
' on as a plain MxBusinessObject list or as a data reader built with the item type's reader
' property information.
Imports RENVATEC.Utilities
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Schema

Namespace Reporting
<Serializable()> Public Class SerialisedReportProviderList
    Inherits List(Of SerialisedReportProvider)
    Implements IXmlSerializable


    Public Function GetSchema() As System.Xml.Schema.XmlSchema Implements System.Xml.Serialization.IXmlSerializable.GetSchema
        Return Nothing
    End Function

    Public Sub ReadXml(ByVal reader As System.Xml.XmlReader) Implements System.Xml.Serialization.IXmlSerializable.ReadXml
        Dim serialiser As XmlSerializer = New XmlSerializer(GetType(SerialisedReportProvider))
        ' An empty list element has no children and no end tag to read.
        Dim isEmpty As Boolean = reader.IsEmptyElement
        ' Moves past the list's own start tag, or past the whole element when it is empty, so the
        ' loop starts on the first item wrapper.
        reader.Read()
        If Not isEmpty Then
            ' Any node other than the list's closing tag is read as one wrapped item, so text
            ' content between items would break ReadStartElement.
            While (reader.NodeType <> XmlNodeType.EndElement)
                reader.ReadStartElement("SerialisedReportProvider")
                Dim SerialisedReportProvider As SerialisedReportProvider = CType(serialiser.Deserialize(reader), SerialisedReportProvider)
                Me.Add(SerialisedReportProvider)
                reader.ReadEndElement()
                ' Skips whitespace between items so the NodeType test sees the next wrapper or the
                ' list's closing tag.
                reader.MoveToContent()
            End While
            ' Consumes the list's closing tag so the caller's reader is left on the node after
            ' this list.
            reader.ReadEndElement()
        End If
    End Sub

    Public Sub WriteXml(ByVal writer As System.Xml.XmlWriter) Implements System.Xml.Serialization.IXmlSerializable.WriteXml
        Dim serialiser As XmlSerializer = New XmlSerializer(GetType(SerialisedReportProvider))
        For Each SerialisedReportProvider As SerialisedReportProvider In Me
            ' Wraps each item so ReadXml can find it by this element name.
            writer.WriteStartElement("SerialisedReportProvider")
            serialiser.Serialize(writer, SerialisedReportProvider)
            writer.WriteEndElement()
        Next
    End Sub


    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Builds a new list from an array snapshot, so adding or removing entries in the result
        ' does not change this list.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of SerialisedReportProvider)
        Return New MxBusinessObjectDataReader(Of SerialisedReportProvider)(Me, SerialisedReportProvider.ReaderPropertyInformation)
    End Function



End Class
End Namespace
