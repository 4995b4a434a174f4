' Holds a list of validation results that can be written to XML and read back. Deserialise
' decompresses its input before parsing. The list can also be exposed as business objects or as a
' data reader, and Copy produces an independent copy of every item.
#Region " Imports "
Imports Brinofen.Common.Serialization
Imports System.Xml.Serialization
Imports RENVATEC
Imports RENVATEC.Utilities
#End Region

Namespace Labour

<Serializable()> _
Public Class TimePunchValidationResultList
    Inherits Collections.Generic.List(Of TimePunchValidationResult)

    Public Function Serialise() As Byte()
        Return SerializationHelper.XmlSerialise(Of TimePunchValidationResultList)(Me).ToArray
    End Function

    Public Shared Function Deserialise(ByVal compressedData As Byte()) As TimePunchValidationResultList
        Dim value As TimePunchValidationResultList = Nothing
        ' Decompresses using the format passed as zero. The XML is then read from the resulting
        ' stream.
        Using stream As IO.MemoryStream = Utilities.DecompressByteArray(compressedData, CType(0, Utilities.CompressionFormat))
            Dim serializer As New Xml.Serialization.XmlSerializer(GetType(TimePunchValidationResultList))
            ' Rewinds the stream so parsing starts at the first byte, whatever position
            ' decompression left.
            stream.Position = 0
            value = CType(serializer.Deserialize(stream), TimePunchValidationResultList)
        End Using
        Return value
    End Function

    Public Sub New()
        ' Do nothing.
    End Sub

    Public Overloads Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Shallow: the new list holds the same result instances, not copies.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As Utilities.MxBusinessObjectDataReader(Of TimePunchValidationResult)
        ' Reader columns come from ReaderPropertyInformation, which is ErrorType, ErrorMessage and
        ' ManagerCanOverride.
        Return New Utilities.MxBusinessObjectDataReader(Of TimePunchValidationResult)(Me, TimePunchValidationResult.ReaderPropertyInformation)
    End Function

    Public Function Copy() As TimePunchValidationResultList
        Dim newList As New TimePunchValidationResultList
        ' Each item goes through the copy constructor, so later edits to the copy leave the
        ' originals unchanged. A Nothing entry throws here.
        For Each result As TimePunchValidationResult In Me
            newList.Add(New TimePunchValidationResult(result))
        Next
        Return newList
    End Function

End Class

End Namespace
