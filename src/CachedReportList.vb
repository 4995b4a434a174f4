' Builds a list of CachedReport objects from a reader or a sequence, and converts it to a
' base-typed list, a data reader over its items, or a list of copies. Rows are read until Read
' returns False. Each row goes through the item constructor with closeAfterRead False, so the
' reader stays usable for the next row.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


#Region "CachedReportList"
<Serializable()> _
Public Class CachedReportList
    Inherits List(Of CachedReport)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of CachedReport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        'Get the resultSet and convert it into a list
        Try
            While reader.Read
                Me.Add(New CachedReport(reader, False))
            End While
        Finally
            'close the reader if necessary
            If Not reader.IsClosed Then
                ' Runs from Finally, so a failure part-way through still closes the reader when
                ' closeAfterRead is True; passing False leaves closing to the caller.
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Methods"

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of CachedReport)
        Return New MxBusinessObjectDataReader(Of CachedReport)(Me, CachedReport.ReaderPropertyInformation())
    End Function

    Public Function Copy() As CachedReportList
        Dim result As New CachedReportList
        For Each item As CachedReport In Me
            ' Creates a new CachedReport per element, so adding or removing items in the copy
            ' leaves the original list untouched.
            result.Add(New CachedReport(item))
        Next
        Return result
    End Function

#End Region

End Class
#End Region
