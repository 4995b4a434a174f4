' Holds WeeklySalesDrillDown records, one per DataTable row in table order, and can copy them into
' a List(Of EntityBase) or expose them as a data reader described by
' WeeklySalesDrillDown.ReaderPropertyInformation.
Imports Brinofen.Common.Domain

Namespace Sales
<Serializable()> Public Class WeeklySalesDrillDownList
	Inherits List(Of WeeklySalesDrillDown)

	Public Sub New()
	End Sub

	Public Sub New(ByVal table As DataTable)
		For Each row As DataRow In table.Rows
			Me.Add(New WeeklySalesDrillDown(row))
		Next
	End Sub

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray)
	End Function
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySalesDrillDown)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklySalesDrillDown)(Me, WeeklySalesDrillDown.ReaderPropertyInformation)
	End Function

End Class

End Namespace
