' Builds a list of SameStoreSalesReportLine from the rows of a DataTable or from an existing
' sequence. It can return the lines as a List(Of EntityBase) or as an MxBusinessObjectDataReader
' paired with SameStoreSalesReportLine.ReaderPropertyInformation.
Imports System.Data
Imports Brinofen.Common.Domain
Namespace Sales

    <Serializable()> _
    Public Class SameStoreSalesReportLineList
        Inherits List(Of SameStoreSalesReportLine)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of SameStoreSalesReportLine))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal table As DataTable)
            MyBase.New()

            ' One entity per row, in table order. An empty table gives an empty list, and a
            ' Nothing table throws on table.Rows.
            For Each row As DataRow In table.Rows
                MyBase.Add(New SameStoreSalesReportLine(row))
            Next
        End Sub

        ''' <summary>
        ''' New list of the same entity references; membership is independent, the entities are
        ''' shared.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SameStoreSalesReportLine)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SameStoreSalesReportLine)(Me, SameStoreSalesReportLine.ReaderPropertyInformation())
        End Function
    End Class

End Namespace
