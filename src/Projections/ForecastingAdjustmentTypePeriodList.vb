Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Projections
''' <summary>Represents a list of <see cref="ForecastingAdjustmentTypePeriod" /> objects.</summary>
<Serializable()> _
Public Class ForecastingAdjustmentTypePeriodList
	Inherits List(Of ForecastingAdjustmentTypePeriod)

	''' <summary>Initializes a new instance of <see cref="ForecastingAdjustmentTypePeriodList" /></summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>Initializes a new instance of <see cref="ForecastingAdjustmentTypePeriodList" /></summary>
	''' <param name="reader">The <see cref="IDataReader" /> representing the data.</param>
	''' <remarks>This method automatically closes the reader.</remarks>
	Public Sub New(ByVal reader As IDataReader)

		' Rows are built with closeAfterRead False; otherwise the first row would close the reader
		' before the next Read.
		While reader.Read
			Me.Add(New ForecastingAdjustmentTypePeriod(reader, False))
		End While

		' The reader is always closed here once the rows run out; this list has no option to keep
		' it open.
		If Not reader.IsClosed Then reader.Close()

	End Sub

	''' <summary>Converts the list to its base generic type.</summary>
	''' <returns>A list of <see cref="MxBusinessObject" /> objects.</returns>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		' A new list over the same element objects, so adding or removing there does not affect
		' this list.
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

	''' <summary>Returns an <see cref="MxBusinessObjectDataReader" /> better suited for use in data binding.</summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastingAdjustmentTypePeriod)
		Return New MxBusinessObjectDataReader(Of ForecastingAdjustmentTypePeriod)(Me, ForecastingAdjustmentTypePeriod.PropertyInformation)
	End Function
End Class
End Namespace
