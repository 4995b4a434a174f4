' Wraps a List of FourWeekSalesReportBase that can be filled from a DataTable or another sequence,
' copied item by item, widened to EntityBase, or exposed through a MxBusinessObjectDataReader
' built from ReaderPropertyInformation.
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities

<Serializable()> Public Class FourWeekSalesReportBaseList
    Inherits System.Collections.Generic.List(Of FourWeekSalesReportBase)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of FourWeekSalesReportBase))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            ' Each row goes through the DataRow constructor and receives the defaults that
            ' constructor passes.
            Add(New FourWeekSalesReportBase(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of FourWeekSalesReportBase)
        Return New MxBusinessObjectDataReader(Of FourWeekSalesReportBase)(Me, FourWeekSalesReportBase.ReaderPropertyInformation)
    End Function

    Public Function Copy() As FourWeekSalesReportBaseList
        Dim result As New FourWeekSalesReportBaseList
        For Each item As FourWeekSalesReportBase In Me
            ' Each item is rebuilt with the copy constructor, so changing an item in the copy
            ' leaves the original untouched.
            result.Add(New FourWeekSalesReportBase(item))
        Next
        Return result
    End Function

End Class
