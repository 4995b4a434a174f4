' Holds PrepSegment objects in a serializable list. The list can be filled from a data reader's
' records, converted to a base-type list, exposed as a data reader, or duplicated with a new
' PrepSegment built from each member.
Imports System.Xml.Serialization

'''<summary>
''' PrepSegmentList Class
'''</summary>
<Serializable()>
Public Class PrepSegmentList
    Inherits List(Of PrepSegment)

    '''<summary>
    ''' Creates a new <see cref="PrepSegmentList">PrepSegmentList</see> instance.
    '''</summary>
    Public Sub New()
    End Sub

    '''<summary>
    ''' Creates a new <see cref="PrepSegmentList">PrepSegmentList</see> instance.
    '''</summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each record is read with closeAfterRead False so the reader survives between Read calls.
        ' The Finally block closes it once, if asked, even when a constructor throws.
        Try
            While reader.Read
                Me.Add(New PrepSegment(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PrepSegment)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PrepSegment)(Me, PrepSegment.ReaderPropertyInformation)
    End Function


    ''' <summary>
    ''' Builds a new list whose entries are new PrepSegment instances made from each member, in the
    ''' same order. Adding or removing entries in the copy does not affect this list.
    ''' </summary>
    Public Function Copy() As PrepSegmentList
        Dim copyList As New PrepSegmentList

        For Each member As PrepSegment In Me
            copyList.Add(New PrepSegment(member))
        Next

        Return copyList
    End Function

End Class
