' Wraps a list of AttendanceChecksum objects and exposes the same items either as a base
' business-object list or as a data reader.
Imports RENVATEC.Utilities
Namespace Labour
<Serializable()> Public Class AttendanceChecksumList
    Inherits List(Of AttendanceChecksum)

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)

        Return New List(Of MxBusinessObject)(Me.ToArray)

    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of AttendanceChecksum)

        Return New MxBusinessObjectDataReader(Of AttendanceChecksum)(Me, AttendanceChecksum.ReaderPropertyInformation)

    End Function
End Class
End Namespace
