' A list of CostingExport that can be filled from a DataTable and exposed as base entities or as a
' data reader.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities

Namespace Welmera
<Serializable()> _
Public Class CostingExportList
    Inherits List(Of CostingExport)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of CostingExport))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Builds one CostingExport per row, in the table's row order.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New CostingExport(row))
        Next row
    End Sub

    ''' <summary>
    ''' Returns a separate copy; later changes to this list do not reach it.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function


    Public Function CreateReader() As MxBusinessObjectDataReader(Of CostingExport)
        Return New MxBusinessObjectDataReader(Of CostingExport)(Me, CostingExport.ReaderPropertyInformation())
    End Function

End Class
End Namespace
