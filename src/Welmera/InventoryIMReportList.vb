' Keeps a typed list of InventoryIMReport, fills it from a DataTable with one item per row in
' table order, and exposes it as an EntityBase list or through a MxBusinessObjectDataReader.
Option Strict On
Option Explicit On
Imports RENVATEC.Utilities

Namespace Welmera
<Serializable()> _
    Public Class InventoryIMReportList
    Inherits List(Of InventoryIMReport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of InventoryIMReport))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New InventoryIMReport(row))
        Next row
    End Sub

    ''' <summary>
    ''' The new list holds the same objects, so adding to or removing from the result leaves this
    ''' list unchanged.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryIMReport)
		Return New MxBusinessObjectDataReader(Of InventoryIMReport)(Me, InventoryIMReport.ReaderPropertyInformation())
	End Function

End Class

End Namespace
