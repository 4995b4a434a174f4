' Holds InventoryVarianceReport items in a serializable list. The list is filled from a DataTable
' or from another sequence. Its items can be handed on as EntityBase items, or through an
' MxBusinessObjectDataReader built from the item type's reader property information.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace Welmera

<Serializable>
Public Class InventoryVarianceReportList
    Inherits List(Of InventoryVarianceReport)

    Public Sub New()
		MyBase.New
	End Sub
	
	Public Sub New(collection As IEnumerable(Of InventoryVarianceReport))
        MyBase.New(collection)
	End Sub

	''' <summary>
	''' Adds one report per row, in the table's row order, so an empty table gives an empty list.
	''' </summary>
	Public Sub New(table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New InventoryVarianceReport(row))
		Next
	End Sub
    
    ''' <summary>
    ''' Copies the items into a new list, so adding or removing items there leaves this list
    ''' unchanged.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    
    Public Overloads Function CreateReader() As MxBusinessObjectDataReader (Of InventoryVarianceReport)
		Return New MxBusinessObjectDataReader(Of InventoryVarianceReport)(Me, InventoryVarianceReport.ReaderPropertyInformation())
	End Function
	
	End Class

End Namespace
