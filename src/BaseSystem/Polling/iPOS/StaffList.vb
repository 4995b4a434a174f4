' Keeps a list of Staff objects that can be filled from a data reader or turned into a byte array
' by the shared XML serialization helper. It can also be rebuilt from a GZip-compressed byte array
' by decompressing it and reading the XML back into a StaffList.
Imports System.IO
Imports System.Xml.Serialization

Imports Brinofen.Common.Data
Imports Brinofen.Common.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace BaseSystem.Polling.iPOS

    <Serializable()>
    Public Class StaffList
        Inherits List(Of Staff)

        ''' <summary>
        ''' Serializes this object into a byte array
        ''' </summary>
        Public Function Serialise() As Byte()
            ' XmlSerialise writes GZip-compressed XML, the form Deserialise reads.
            Return SerializationHelper.XmlSerialise(Of StaffList)(Me).ToArray
        End Function

        ''' <summary>
        ''' Deserialises the passed array of bytes into a StaffList
        ''' </summary>
        Public Shared Function Deserialise(ByVal compressedData() As Byte) As StaffList
            Dim deserialisedList As StaffList = Nothing

            ' The decompressed bytes come back as a MemoryStream, which the Using block disposes
            ' once deserialization ends or throws.
            Using compressedDataStream As MemoryStream = mod_RENVATEC_Compression.DecompressByteArray(compressedData, CompressionFormat.GZip)
                ' deseraialise the result into a staffList
                Dim xmlSerialiser As New XmlSerializer(GetType(StaffList))
                ' Rewinds to the first byte so the serializer reads the whole document, whatever
                ' position the decompression left.
                compressedDataStream.Position = 0
                ' XmlSerializer throws InvalidOperationException on XML it cannot read, so bad
                ' input surfaces as an exception rather than a Nothing result.
                deserialisedList = DirectCast(xmlSerialiser.Deserialize(compressedDataStream), StaffList)
            End Using

            Return deserialisedList
        End Function

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                While reader.Read()
                    ' Closing is decided once in the Finally block below, after all rows are read
                    ' or a row fails.
                    Me.Add(New Staff(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of Staff)
            Return New MxBusinessObjectDataReader(Of Staff)(Me, Staff.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
