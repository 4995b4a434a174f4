' Typed list of WeeklyDashboardProductPerformance objects, filled row by row from a DataTable and
' offered either as a list typed as MxBusinessObject or through an MxBusinessObjectDataReader.
Imports RENVATEC.Utilities

Namespace Sales
    <Serializable()> Public Class WeeklyDashboardProductPerformanceList
        Inherits System.Collections.Generic.List(Of WeeklyDashboardProductPerformance)

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Add(New WeeklyDashboardProductPerformance(row))
            Next
        End Sub
        ''' <summary>
        ''' ToArray snapshots the current items, so the new list shares the element objects but not
        ''' later additions or removals.
        ''' </summary>
        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            Return New System.Collections.Generic.List(Of MxBusinessObject)(ToArray)
        End Function
        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyDashboardProductPerformance)
            Return New MxBusinessObjectDataReader(Of WeeklyDashboardProductPerformance)(Me, WeeklyDashboardProductPerformance.ReaderPropertyInformation)
        End Function
    End Class
End Namespace
