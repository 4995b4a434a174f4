' Holds WeeklySalesTrend records, one per DataTable row in table order; ToBaseList copies the same
' objects into a new List(Of EntityBase), and CreateReader wraps the list with the seven-property
' information that WeeklySalesTrend supplies.
Imports Brinofen.Common.Domain

Namespace Sales
<Serializable()> Public Class WeeklySalesTrendList
	Inherits List(Of WeeklySalesTrend)

	Public Sub New()
	End Sub

	Public Sub New(ByVal table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New WeeklySalesTrend(row))
		Next
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray)
	End Function
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySalesTrend)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySalesTrend)(Me, WeeklySalesTrend.ReaderPropertyInformation)
	End Function

End Class
End Namespace
