Imports System.IO
Imports System.IO.Compression

Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' The compressed formats that mod_RENVATEC_Compression reads and writes.
    ''' </summary>
    Public Enum CompressionFormat
        GZip = 0
    End Enum

    ''' <summary>
    ''' Compresses and decompresses byte arrays.
    ''' </summary>
    Public Module mod_RENVATEC_Compression

        Public Function CompressByteArray(ByVal data As Byte(), ByVal format As CompressionFormat) As MemoryStream
            Dim result As New MemoryStream()
            Using zip As New GZipStream(result, CompressionMode.Compress, True)
                zip.Write(data, 0, data.Length)
            End Using
            result.Position = 0
            Return result
        End Function

        ''' <summary>
        ''' The decompressed bytes, in a stream positioned at its start.
        ''' </summary>
        Public Function DecompressByteArray(ByVal data As Byte(), ByVal format As CompressionFormat) As MemoryStream
            Dim result As New MemoryStream()
            Using zip As New GZipStream(New MemoryStream(data), CompressionMode.Decompress)
                zip.CopyTo(result)
            End Using
            result.Position = 0
            Return result
        End Function

    End Module

End Namespace
