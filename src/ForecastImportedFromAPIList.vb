#Region "Namespace imports"

#End Region


''' <summary>
''' Represents a collection of <see cref="ForecastImportedFromAPI" /> instances.
''' </summary>
''' <remarks>
''' You may define additional functionality in this class.
''' </remarks>
Partial Public Class ForecastImportedFromAPIList
    Inherits List(Of ForecastImportedFromAPI)

End Class
