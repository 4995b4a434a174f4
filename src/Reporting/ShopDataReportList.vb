' Builds and wraps a list of ShopDataReport objects: one per DataTable row in row order, a copy
' typed as the base class, or a data reader over this list.
Imports RENVATEC.Utilities

Namespace Reporting
    <Serializable()> _
    Public Class ShopDataReportList
        Inherits List(Of ShopDataReport)

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New ShopDataReport(row))
            Next
        End Sub

#End Region

#Region " Methods "

        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            ' New list built over a snapshot array; the report objects are shared, but list
            ' membership is not.
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ShopDataReport)
            Return New MxBusinessObjectDataReader(Of ShopDataReport)(Me, ShopDataReport.ReaderPropertyInformation())
        End Function

#End Region

    End Class
End Namespace
