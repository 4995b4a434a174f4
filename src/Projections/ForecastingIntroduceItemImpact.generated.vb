Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Projections
''' <summary>Represents a list of <see cref="ForecastingIntroduceItemImpact" /> objects.</summary>
<Serializable()> _
Public Class ForecastingIntroduceItemImpactList
	Inherits List(Of ForecastingIntroduceItemImpact)

	Sub New()
		MyBase.New()
	End Sub

	''' <summary>Initializes a new instance of <see cref="ForecastingIntroduceItemImpactList" /></summary>
	''' <param name="reader">The <see cref="IDataReader" /> representing the data.</param>
	''' <param name="closeAfterRead">True if the reader should be closed after reading.</param>
	''' <remarks>This method optionally closes the reader.</remarks>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

		' Rows are read with closeAfterRead False so one reader serves every row; with no rows the
		' list stays empty.
		Try
			While reader.Read
				Me.Add(New ForecastingIntroduceItemImpact(reader, False))
			End While
		Finally
			' Passing False leaves the still-open reader with the caller, who must close it.
			If Not reader.IsClosed Then
				If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

	''' <summary>Converts the list to its base generic type.</summary>
	''' <returns>A list of <see cref="MxBusinessObject" /> objects.</returns>
	Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
		' A new list over the same element objects; changing membership there leaves this list
		' untouched.
		Return New List(Of MxBusinessObject)(Me.ToArray)
	End Function

	''' <summary>Returns an <see cref="MxBusinessObjectDataReader" /> better suited for use in data binding.</summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastingIntroduceItemImpact)
		Return New MxBusinessObjectDataReader(Of ForecastingIntroduceItemImpact)(Me, ForecastingIntroduceItemImpact.ReaderPropertyInformation)
	End Function
	
	''' <summary>
	'''   Creates a copy (deep-copy) of the list.
	''' </summary>
	''' <returns>
	'''   A list equal to the source list, but not the same reference.
	''' </returns>
	Public Function Copy() As ForecastingIntroduceItemImpactList
		Dim _copy As New ForecastingIntroduceItemImpactList
		For Each _info As ForecastingIntroduceItemImpact In Me
			' Every element is a new instance from the copy constructor, so edits to the copy do
			' not reach the source list.
			_copy.Add(New ForecastingIntroduceItemImpact(_info))
		Next
		Return _copy
	End Function

End Class
End Namespace
