Imports System.Data
Imports RENVATEC.Utilities

Namespace Sales

	''' <summary>
	''' This represents a collection (List(Of T)) of ProductPerformance (BusinessObject)
	''' </summary>
	<Serializable()> _
	Public Class ProductPerformanceList
		Inherits List(Of ProductPerformance)

		Public Sub New()
			MyBase.New()
		End Sub

        ''' <summary>
        ''' Copies the elements of collection. Later changes to collection are not reflected here.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of ProductPerformance))
            MyBase.New(collection)
        End Sub

        ''' <summary>
		''' Typed list from DataTable of ProductPerformance (BusinessObject)
		''' </summary>
		''' <param name="table">
		''' The DataTable containing information about one or more products.
		''' </param>
		Public Sub New(ByVal table As DataTable)
			' Adds one ProductPerformance per row, in table row order. An empty table gives an
			' empty list.
			For Each row As DataRow In table.Rows
				Me.Add(New ProductPerformance(row))
			Next
		End Sub

		''' <summary>
		''' Typed list to untyped list of ProductPerformance
		''' </summary>
		Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
			' This is a snapshot of the current items. Later additions to this list do not appear
			' in it.
			Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
		End Function

		Public Function CreateReader() As MxBusinessObjectDataReader(Of ProductPerformance)
			Return New MxBusinessObjectDataReader(Of ProductPerformance)(Me, ProductPerformance.ReaderPropertyInformation)
		End Function
	End Class
End Namespace
