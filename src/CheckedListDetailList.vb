' Turns reader rows into CheckedListDetail objects and offers a base-typed list, a data reader
' over the list, and a list of per-item copies. Here closeAfterRead is optional and defaults to
' True, so a single-argument call closes the reader. The close happens in Finally, so even a
' failed row leads to it.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


#Region "CheckedListDetail"
<Serializable()> _
Public Class CheckedListDetailList
    Inherits List(Of BusinessObjects.CheckedListDetail)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        'Get the resultSet and convert it into a list
        Try
            While reader.Read
                ' Passing False keeps the per-row constructor from closing the reader in the
                ' middle of the loop.
                Me.Add(New BusinessObjects.CheckedListDetail(reader, False))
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

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BusinessObjects.CheckedListDetail)
        Return New MxBusinessObjectDataReader(Of BusinessObjects.CheckedListDetail)(Me, CheckedListDetail.ReaderPropertyInformation())
    End Function

    Public Function Copy() As CheckedListDetailList
        Dim result As New CheckedListDetailList
        For Each item As CheckedListDetail In Me
            ' Builds each copy with the CheckedListDetail copy constructor.
            result.Add(New CheckedListDetail(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region
