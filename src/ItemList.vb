' Collects Item objects loaded row by row from an IDataReader or a DataTable, and can return them
' as an EntityBase list, as a MxBusinessObjectDataReader, or as a new ItemList. The reader
' constructor keeps the reader open across rows by passing False to each Item, and closes it in a
' Finally block only when closeAfterRead is True.
Imports Brinofen.Common
Imports Brinofen.Common.bo
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.DataUtility
Imports System.Data
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.reflection
Imports RENVATEC.Utilities.DataReaderUtility

<Serializable()> _
Public Class ItemList
    Inherits List(Of Item)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>default list constructor:</summary>      
    Public Sub New(ByVal collection As IEnumerable(Of Item))
        MyBase.new(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Add(New Item(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds one Item per row, in table order; an empty table yields an empty list.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Add(New Item(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of Item)
        ' Names the Item type through BusinessObjects to reach its shared
        ' ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of Item)(Me, BusinessObjects.Item.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Builds a separate ItemList whose elements come from Item's constructor that takes an Item,
    ''' one per source element and in the same order, so adding to or removing from the result
    ''' leaves this list unchanged.
    ''' </summary>
    Public Function Copy() As ItemList
        Dim copiedList As New ItemList
        For Each sourceItem As Item In Me
            copiedList.Add(New Item(sourceItem))
        Next
        Return copiedList
    End Function

End Class
