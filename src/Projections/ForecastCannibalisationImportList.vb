' A list of ForecastCannibalisationImport objects with the same helpers as the other projection
' lists. It offers an untyped list of the same references, a data reader over the elements built
' with ForecastCannibalisationImport.ReaderPropertyInformation, and a copy made element by
' element.
Imports RENVATEC.Utilities

Namespace Projections
    <Serializable()> _
    Public Class ForecastCannibalisationImportList
        Inherits List(Of ForecastCannibalisationImport)

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region "ToBaseList"

        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray())
        End Function

#End Region

#Region "Reader"

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastCannibalisationImport)
            Return New MxBusinessObjectDataReader(Of ForecastCannibalisationImport)(Me, ForecastCannibalisationImport.ReaderPropertyInformation())
        End Function

#End Region

#Region "Copy"

        ''' <summary>
        ''' Each element goes through ForecastCannibalisationImport's constructor that takes an
        ''' instance, so the new list holds new objects.
        ''' </summary>
        Public Function Copy() As ForecastCannibalisationImportList
            Dim newList As New ForecastCannibalisationImportList
            For Each forecastImport In Me
                newList.Add(New ForecastCannibalisationImport(forecastImport))
            Next
            Return newList
        End Function

#End Region

    End Class

End Namespace
