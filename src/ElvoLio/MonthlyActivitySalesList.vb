Option Strict On
Option Explicit On 

Imports Brinofen.BusinessObjects.Utilities
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

Namespace ElvoLio

''' <summary>
''' Holds MonthlyActivitySales rows. Each constructor adds rows in source order, and an empty source
''' gives an empty list.
''' </summary>
<Serializable()> _
Public Class MonthlyActivitySalesList
    Inherits List(Of MonthlyActivitySales)

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Constructor creates a collection from the data in any open IDataReader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While (reader.Read())
                ' False is passed so that this constructor alone decides when the shared reader is
                ' closed, after the last row.
                Me.Add(New MonthlyActivitySales(reader, False))
            End While
        Finally
            ' When closeAfterRead is False, the caller still owns the reader and must close it.
            If (Not (reader.IsClosed)) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Constructor creates a collection from the data in a DataTable.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New MonthlyActivitySales(row))
        Next
    End Sub

    ''' <summary>
    ''' Convert the list to a list of MxBusinessObject objects.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of MonthlyActivitySales)
        Return New MxBusinessObjectDataReader(Of MonthlyActivitySales)(Me, MonthlyActivitySales.ReaderPropertyInformation)
    End Function

End Class

End Namespace
