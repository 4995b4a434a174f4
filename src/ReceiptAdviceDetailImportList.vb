' Defines two list types, one for ReceiptAdviceDetailImport items and one for ReceiptAdviceImport
' items, built alike from a data reader row by row, from every row of a DataTable, or from another
' sequence. Both convert back to a list of EntityBase, a reader over the item properties, or an
' item-by-item copy.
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
Public Class ReceiptAdviceDetailImportList

    Inherits List(Of ReceiptAdviceDetailImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ReceiptAdviceDetailImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                ' False keeps the reader open for the next Read; the Finally block closes it, if
                ' asked, even when an item constructor throws.
                Me.Add(New ReceiptAdviceDetailImport(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        ' Adds one item per DataRow, in the table's row order; a table with no rows gives an empty
        ' list.
        For Each row As DataRow In table.Rows
            Me.Add(New ReceiptAdviceDetailImport(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ReceiptAdviceDetailImport)
        Return New MxBusinessObjectDataReader(Of ReceiptAdviceDetailImport)(Me, ReceiptAdviceDetailImport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As ReceiptAdviceDetailImportList
        Dim list As New ReceiptAdviceDetailImportList()
        For Each item As ReceiptAdviceDetailImport In Me
            ' Each element is rebuilt with its copy constructor, so the new list holds new item
            ' objects rather than the originals.
            list.Add(New ReceiptAdviceDetailImport(item))
        Next
        Return list
    End Function

End Class


<Serializable()> _
Public Class ReceiptAdviceImportList

    Inherits List(Of ReceiptAdviceImport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ReceiptAdviceImport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                ' Follows the same row-by-row pattern as the detail list: each item reads only the
                ' current row and leaves the reader open for the loop.
                Me.Add(New ReceiptAdviceImport(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New ReceiptAdviceImport(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ReceiptAdviceImport)
        Return New MxBusinessObjectDataReader(Of ReceiptAdviceImport)(Me, ReceiptAdviceImport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As ReceiptAdviceImportList
        Dim list As New ReceiptAdviceImportList()
        For Each item As ReceiptAdviceImport In Me
            ' As with the detail list, the copy holds new items made by the ReceiptAdviceImport
            ' copy constructor.
            list.Add(New ReceiptAdviceImport(item))
        Next
        Return list
    End Function

End Class
