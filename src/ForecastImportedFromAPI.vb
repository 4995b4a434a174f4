#Region "Namespace imports"

Imports Brinofen.Common.Domain

#End Region


''' <summary>
''' Represents a <i>ForecastImportedFromAPI</i> entity
''' </summary>
''' <remarks>
''' You may define additional functionality in this class.
''' </remarks>
Partial Public Class ForecastImportedFromAPI
    Inherits EntityBase

End Class
