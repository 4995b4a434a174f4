' A dictionary that XmlSerializer can write and read. Each entry becomes an item element holding a
' key element and a value element, and each part is serialized by an XmlSerializer for its own
' type. WriteXml and ReadXml must keep this same layout for a round trip to work.
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Xml.Schema

Public Class SerializableDictionary(Of TKey, TValue)
    Inherits Dictionary(Of TKey, TValue)
    Implements IXmlSerializable

#Region "IXmlSerializable Members"
    Public Function GetSchema() As XmlSchema Implements IXmlSerializable.GetSchema
        Return Nothing
    End Function

    Public Sub ReadXml(ByVal reader As XmlReader) Implements IXmlSerializable.ReadXml
        Dim keySerializer = New XmlSerializer(GetType(TKey))
        Dim valueSerializer = New XmlSerializer(GetType(TValue))
        ' An empty wrapper element has no end tag. After stepping past it, the method returns
        ' before the final ReadEndElement and leaves the dictionary empty.
        Dim wasEmpty As Boolean = reader.IsEmptyElement
        reader.Read()
        If wasEmpty Then
            Return
        End If

        While reader.NodeType <> XmlNodeType.EndElement
            reader.ReadStartElement("item")
            reader.ReadStartElement("key")
            Dim key As TKey = CType(keySerializer.Deserialize(reader), TKey)
            reader.ReadEndElement()
            reader.ReadStartElement("value")
            Dim value As TValue = CType(valueSerializer.Deserialize(reader), TValue)
            reader.ReadEndElement()
            ' Add throws on a duplicate key, so XML with repeated keys fails to load.
            Add(key, value)
            reader.ReadEndElement()
            ' Skips whitespace so that the loop test sees either the next item or the closing
            ' wrapper tag.
            reader.MoveToContent()
        End While
        reader.ReadEndElement()
    End Sub

    ''' <summary>
    ''' Writes only the entries, because XmlSerializer writes the wrapper element around this call.
    ''' </summary>
    Public Sub WriteXml(ByVal writer As XmlWriter) Implements IXmlSerializable.WriteXml
        Dim keySerializer = New XmlSerializer(GetType(TKey))
        Dim valueSerializer = New XmlSerializer(GetType(TValue))
        For Each key As TKey In Keys
            writer.WriteStartElement("item")
            writer.WriteStartElement("key")
            keySerializer.Serialize(writer, key)
            writer.WriteEndElement()
            writer.WriteStartElement("value")
            Dim value As TValue = Item(key)
            valueSerializer.Serialize(writer, value)
            writer.WriteEndElement()
            writer.WriteEndElement()
        Next
    End Sub

#End Region

End Class
