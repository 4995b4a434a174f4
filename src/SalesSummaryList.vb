' Typed list of SalesSummary objects that can be filled from a data reader or a DataTable,
' converted to a base-class list, exposed as a data reader, or duplicated item by item.
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> Public Class SalesSummaryList
    Inherits System.Collections.Generic.List(Of SalesSummary)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with False so it leaves the reader open; the Finally block closes it, even
    ''' if building a row throws, but only when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New SalesSummary(reader, False))
            End While
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows()
            MyBase.Add(New SalesSummary(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesSummary)
        Return New MxBusinessObjectDataReader(Of SalesSummary)(Me, SalesSummary.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Builds a new SalesSummary from each item instead of sharing references with this list.
    ''' </summary>
    Public Function Copy() As SalesSummaryList
        Dim List As New BusinessObjects.SalesSummaryList
        For Each Item As SalesSummary In Me
            List.Add(New BusinessObjects.SalesSummary(Item))
        Next
        Return List
    End Function

End Class
