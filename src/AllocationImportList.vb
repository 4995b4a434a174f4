' Keeps AllocationImport items in a list that can be filled row by row from a data reader and
' turned back into a reader over the item properties, a list of EntityBase, or a copy with each
' item rebuilt.
Imports System
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Caching

Imports System.Data
Imports System.Data.SqlClient
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.BaseSystem.Rules

<Serializable()> _
Public Class AllocationImportList

    Inherits List(Of AllocationImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of AllocationImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                ' Each item reads only the current row and is told not to close the reader; if it
                ' closed it, the loop could not go on to the next row.
                Me.Add(New AllocationImport(reader, False))
            End While
        Finally
            ' Runs even if an item constructor throws, so a reader the caller asked to close is
            ' closed on both paths.
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of AllocationImport)
        Return New MxBusinessObjectDataReader(Of AllocationImport)(Me, AllocationImport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As AllocationImportList
        Dim list As New AllocationImportList()
        For Each item As AllocationImport In Me
            list.Add(New AllocationImport(item))
        Next
        Return list
    End Function

End Class
