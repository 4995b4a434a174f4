' Builds a list of PromotionPerformance from each DataTable row in row order, and exposes it as a
' base-typed list or as an MxBusinessObjectDataReader described by PromotionPerformance's property
' information.
Imports System.Data
Imports RENVATEC.Utilities

Namespace Sales

	<Serializable()> _
	Public Class PromotionPerformanceList
		Inherits List(Of PromotionPerformance)

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal table As DataTable)
			For Each row As DataRow In table.Rows
				Me.Add(New PromotionPerformance(row))
			Next
		End Sub

		Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
			Return New List(Of MxBusinessObject)(Me.ToArray)
		End Function

		Public Function CreateReader() As MxBusinessObjectDataReader(Of PromotionPerformance)
			Return New MxBusinessObjectDataReader(Of PromotionPerformance)(Me, PromotionPerformance.ReaderPropertyInformation)
		End Function
	End Class
End Namespace
