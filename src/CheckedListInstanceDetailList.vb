' Loads CheckedListInstanceDetail objects from reader rows into a list. It provides a base-typed
' list, a data reader over the items, and a list of copies. The optional closeAfterRead defaults
' to True, and closing happens in Finally, so a failing row still releases the reader unless the
' caller kept it.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


#Region "CheckedListInstanceDetail"
<Serializable()> _
Public Class CheckedListInstanceDetailList

    Inherits List(Of BusinessObjects.CheckedListInstanceDetail)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        'Get the resultSet and convert it into a list
        Try
            While reader.Read
                ' Each item is built with closeAfterRead False so the shared reader survives until
                ' the loop ends.
                Me.Add(New BusinessObjects.CheckedListInstanceDetail(reader, False))
            End While
        Finally
            'close the reader if necessary
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Methods"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BusinessObjects.CheckedListInstanceDetail)
        ' Wraps this list with the metadata from
        ' CheckedListInstanceDetail.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of BusinessObjects.CheckedListInstanceDetail)(Me, CheckedListInstanceDetail.ReaderPropertyInformation())
    End Function

    Public Function Copy() As CheckedListInstanceDetailList
        Dim result As New CheckedListInstanceDetailList
        For Each item As CheckedListInstanceDetail In Me
            result.Add(New CheckedListInstanceDetail(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region
