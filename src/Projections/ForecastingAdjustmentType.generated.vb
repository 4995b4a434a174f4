Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Projections
''' <summary>Represents a list of <see cref="ForecastingAdjustmentType" /> objects.</summary>
<Serializable()> _
Public Class ForecastingAdjustmentTypeList
	Inherits List(Of ForecastingAdjustmentType)

	''' <summary>Initializes a new instance of <see cref="ForecastingAdjustmentTypeList" /></summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>Initializes a new instance of <see cref="ForecastingAdjustmentTypeList" /></summary>
	''' <param name="reader">The <see cref="IDataReader" /> representing the data.</param>
	''' <remarks>This method automatically closes the reader.</remarks>
	Public Sub New(ByVal reader As IDataReader)

		' Rows are read with closeAfterRead False so one reader serves every row until Read
		' returns False.
		While reader.Read
			Me.Add(New ForecastingAdjustmentType(reader, False))
		End While

		' There is no flag here: the reader is always closed once the rows run out, so callers
		' cannot read further result sets from it.
		If Not reader.IsClosed Then reader.Close()

	End Sub

	''' <summary>Converts the list to its base generic type.</summary>
	''' <returns>A list of <see cref="MxBusinessObject" /> objects.</returns>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

	''' <summary>Returns an <see cref="MxBusinessObjectDataReader" /> better suited for use in data binding.</summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastingAdjustmentType)
		' Column metadata comes from PropertyInformation.
		Return New MxBusinessObjectDataReader(Of ForecastingAdjustmentType)(Me, ForecastingAdjustmentType.PropertyInformation)
	End Function
End Class
End Namespace
