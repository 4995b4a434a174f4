Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Data.SqlTypes
Imports RENVATEC.Utilities

Namespace Global.Brinofen.Common.Serialization

    ''' <summary>
    ''' Turns objects into bytes and text and back. XmlSerialise writes GZip-compressed XML (what the Deserialise
    ''' methods of the callers read); XmlSerialiseToSqlXml and SerializeToXmlDocument write plain XML; Serialise
    ''' writes the binary form of a Serializable object as Base64 text, and TryDeserialise reads the bytes of that text.
    ''' </summary>
    Public Class SerializationHelper

        Private Shared Function CreateSerializer(ByVal type As Type, ByVal extraTypes As Type()) As XmlSerializer
            If extraTypes Is Nothing OrElse extraTypes.Length = 0 Then Return New XmlSerializer(type)
            Return New XmlSerializer(type, extraTypes)
        End Function

        Private Shared Function ToPlainXml(Of T)(ByVal obj As T, ByVal extraTypes As Type()) As MemoryStream
            Dim result As New MemoryStream()
            CreateSerializer(GetType(T), extraTypes).Serialize(result, obj)
            result.Position = 0
            Return result
        End Function

        Public Shared Function XmlSerialise(Of T)(ByVal obj As T, Optional ByVal extraTypes As Type() = Nothing) As MemoryStream
            Using xml As MemoryStream = ToPlainXml(obj, extraTypes)
                Return CompressByteArray(xml.ToArray(), CompressionFormat.GZip)
            End Using
        End Function

        ''' <summary>
        ''' Reads what XmlSerialise wrote.
        ''' </summary>
        Public Shared Function XmlDeserialise(Of T)(ByVal compressedData As Stream, Optional ByVal extraTypes As Type() = Nothing) As T
            Dim data As New MemoryStream()
            If compressedData.CanSeek Then compressedData.Position = 0
            compressedData.CopyTo(data)
            Using xml As MemoryStream = DecompressByteArray(data.ToArray(), CompressionFormat.GZip)
                Return CType(CreateSerializer(GetType(T), extraTypes).Deserialize(xml), T)
            End Using
        End Function

        ''' <summary>
        ''' Reads plain XML.
        ''' </summary>
        Public Shared Function XmlDeserialise(Of T)(ByVal reader As XmlReader, Optional ByVal extraTypes As Type() = Nothing) As T
            Return CType(CreateSerializer(GetType(T), extraTypes).Deserialize(reader), T)
        End Function

        Public Shared Function XmlSerialiseToSqlXml(Of T)(ByVal obj As T, Optional ByVal extraTypes As Type() = Nothing) As SqlXml
            Return New SqlXml(ToPlainXml(obj, extraTypes))
        End Function

        Public Function SerializeToXmlDocument(Of T)(ByVal obj As T) As XmlDocument
            Dim document As New XmlDocument()
            Using xml As MemoryStream = ToPlainXml(obj, Nothing)
                document.Load(xml)
            End Using
            Return document
        End Function

        Public Shared Function Serialise(ByVal obj As Object) As String
            Using data As New MemoryStream()
                Dim formatter As New BinaryFormatter()
                formatter.Serialize(data, obj)
                Return Convert.ToBase64String(data.ToArray())
            End Using
        End Function

        Public Shared Function Deserialise(ByVal serialised As String) As Object
            Using data As New MemoryStream(Convert.FromBase64String(serialised))
                Dim formatter As New BinaryFormatter()
                Return formatter.Deserialize(data)
            End Using
        End Function

        ''' <summary>
        ''' Reads the bytes of the text that Serialise wrote; no data, or data that does not read back as a T, gives the
        ''' default.
        ''' </summary>
        Public Shared Function TryDeserialise(Of T)(ByVal data As Byte(), ByVal defaultValue As T) As T
            If data Is Nothing OrElse data.Length = 0 Then Return defaultValue
            Try
                Dim result As Object = Deserialise(Encoding.UTF8.GetString(data))
                If TypeOf result Is T Then Return DirectCast(result, T)
            Catch ex As Exception
            End Try
            Return defaultValue
        End Function

    End Class

End Namespace
