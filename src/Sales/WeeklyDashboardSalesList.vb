' Typed list of WeeklyDashboardSales objects that can start empty, from another sequence or from a
' DataTable, and can be copied into an EntityBase list or exposed through an
' MxBusinessObjectDataReader.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Sales
    <Serializable()> Public Class WeeklyDashboardSalesList
        Inherits System.Collections.Generic.List(Of WeeklyDashboardSales)

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of WeeklyDashboardSales))
            MyBase.New(collection)
        End Sub
        ''' <summary>
        ''' Adds one WeeklyDashboardSales per row through that type's DataRow constructor, keeping
        ''' the table's row order.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Add(New WeeklyDashboardSales(row))
            Next
        End Sub
        Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
            Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyDashboardSales)
            Return New MxBusinessObjectDataReader(Of WeeklyDashboardSales)(Me, WeeklyDashboardSales.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
