' Holds a list of WeeklyActivityReportSales loaded from an IDataReader or a DataTable, and returns
' it as business objects, as a data reader over its items, or as a copy built item by item through
' the item's copy constructor.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Imports System.Security
Imports System.Security.Permissions
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class WeeklyActivityReportSalesList
    Inherits List(Of WeeklyActivityReportSales)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each item is built with closeAfterRead False so the loop can keep calling Read; the Finally
    ''' closes the reader once, even on error, unless the caller passed False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            While reader.Read()
                Me.Add(New WeeklyActivityReportSales(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        For Each row As DataRow In table.Rows
            Me.Add(New WeeklyActivityReportSales(row))
        Next
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray takes a snapshot, so later changes to this list do not affect the returned list.
        Return New List(Of MxBusinessObject)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyActivityReportSales)
        Return New MxBusinessObjectDataReader(Of WeeklyActivityReportSales)(Me, WeeklyActivityReportSales.ReaderPropertyInformation)
    End Function

    Public Function Copy() As WeeklyActivityReportSalesList
        Dim coll As WeeklyActivityReportSalesList = New WeeklyActivityReportSalesList()

        For Each item As WeeklyActivityReportSales In Me
            ' Each element of the copy is a new WeeklyActivityReportSales built from the original,
            ' not the same reference.
            coll.Add(New WeeklyActivityReportSales(item))
        Next

        Return coll
    End Function


End Class
