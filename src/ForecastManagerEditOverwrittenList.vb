#Region "Namespace imports"

#End Region


''' <summary>
''' Represents a collection of <see cref="ForecastManagerEditOverwritten" /> instances.
''' </summary>
''' <remarks>
''' You may define additional functionality in this class.
''' </remarks>
Partial Public Class ForecastManagerEditOverwrittenList
    Inherits List(Of ForecastManagerEditOverwritten)

End Class
