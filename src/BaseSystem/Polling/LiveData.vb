' Converts a LiveData object to compressed XML bytes and back. Deserialise undoes Serialise: it
' GZip-decompresses the bytes into a memory stream and rewinds it. It then gives an XmlSerializer
' for LiveData an XmlReader that prohibits DTDs and has no XmlResolver.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace BaseSystem.Polling
<Serializable()> _
Partial Public Class LiveData
    Inherits MxBusinessObject

    Public Enum LiveDataType
        SessionCommandResponse = 0
    End Enum

    ''' <summary>
    ''' GZip-compressed XML of this object (as SerializationHelper.XmlSerialise writes it), the form Deserialise reads.
    ''' </summary>
    Public Function Serialise() As Byte()
        Return Brinofen.Common.Serialization.SerializationHelper.XmlSerialise(Of LiveData)(Me).ToArray
    End Function

    Public Shared Function Deserialise(ByVal compressedData As Byte()) As LiveData
        Dim msg As LiveData = Nothing
        Using ms As MemoryStream = RENVATEC.Utilities.mod_RENVATEC_Compression.DecompressByteArray(compressedData, RENVATEC.Utilities.CompressionFormat.GZip)
            Dim serialiser As New XmlSerializer(GetType(LiveData))
            ' Reading starts at offset zero no matter where the decompression call left the stream
            ' position.
            ms.Position = 0
            Using reader As XmlReader = XmlReader.Create(ms, New XmlReaderSettings() With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})
                msg = CType(serialiser.Deserialize(reader), LiveData)
            End Using
        End Using

        Return msg
    End Function

End Class
End Namespace
