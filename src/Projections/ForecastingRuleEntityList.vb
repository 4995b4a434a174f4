' Loads ForecastingRuleEntity rows into a serializable list, one element per Read. Each element is
' built with closeAfterRead False, leaving the Finally block to close the reader once, if asked.
' The list can also be exposed as an EntityBase list, wrapped in a data reader with
' ForecastingRuleEntity.ReaderPropertyInformation, or copied.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Imports System.Collections.Generic
Imports System

Namespace Projections
<Global.System.Serializable()> Public Class ForecastingRuleEntityList
	Inherits List(Of ForecastingRuleEntity)

	Public Sub New()
		MyBase.New
	End Sub
	Public Sub New(ByVal collection As IEnumerable(Of ForecastingRuleEntity))
		MyBase.New(collection)
	End Sub
	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		MyBase.New()
		Try
			Do While reader.Read
				Me.Add(New ForecastingRuleEntity(reader, False))
			Loop
		Finally
			If Not reader.IsClosed AndAlso closeAfterRead Then
				reader.Close()
			End If
		End Try
	End Sub
	Public Function ToBaseList() As List(Of EntityBase)
		' The resulting list shares the element references with this one.
		Return New List(Of EntityBase)(Me.ToArray)
	End Function

	'Generates a new DataReader for this List
	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastingRuleEntity)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastingRuleEntity)(Me,ForecastingRuleEntity.ReaderPropertyInformation)
	End Function
	''' <summary>
	''' Every element is rebuilt through the ForecastingRuleEntity copy constructor.
	''' </summary>
	Public Function Copy() As ForecastingRuleEntityList
		Dim clone As New ForecastingRuleEntityList
		For Each a As ForecastingRuleEntity In Me
			clone.Add(New ForecastingRuleEntity(a))
		Next
		Return clone
	End Function
End Class
End Namespace
