' A list of OrderConfirmationSimpleImport objects that can be filled from every row of a data
' reader or every row of a DataTable, turned into a list of EntityBase, wrapped in an
' MxBusinessObjectDataReader, or copied item by item.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

#End Region

<Serializable()> _
Public Class OrderConfirmationSimpleImportList
    Inherits List(Of OrderConfirmationSimpleImport)

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of OrderConfirmationSimpleImport))
        MyBase.New(collection)
    End Sub

    '---added this overload to simplify usage
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            While reader.Read()
                Add(New OrderConfirmationSimpleImport(reader, False))
            End While
        Finally
            '### Only close the reader if it has not already been closed.                
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds one item for each DataRow in table order; an empty table gives an empty list.
    ''' </summary>
    Public Sub New(table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New OrderConfirmationSimpleImport(row))
        Next
    End Sub

#End Region

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    '### Utility function to help with the GENERIC BUSINESS OBJECT READER

    Public Function CreateReader() As MxBusinessObjectDataReader(Of OrderConfirmationSimpleImport)
        Return New MxBusinessObjectDataReader(Of OrderConfirmationSimpleImport)(Me, OrderConfirmationSimpleImport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Makes a new list in which each element comes from the constructor that takes an existing
    ''' item, so the copy holds newly created objects rather than the original references, and
    ''' adding to or removing from one list leaves the other alone.
    ''' </summary>
    Public Function Copy() As OrderConfirmationSimpleImportList
        Dim result As New OrderConfirmationSimpleImportList
        For Each importItem As OrderConfirmationSimpleImport In Me
            result.Add(New OrderConfirmationSimpleImport(importItem))
        Next
        Return result
    End Function

End Class
