' Keeps ForecastAdjustmentImport records in a serializable list and offers them in three other
' forms: a list typed as MxBusinessObject, a data reader over the items, or a copy.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System

Namespace Projections
<Global.System.Serializable()> Public Class ForecastAdjustmentImportList
    Inherits List(Of ForecastAdjustmentImport)

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' The new list holds the same element references; it does not clone them.
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    'Generates a new DataReader for this List
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastAdjustmentImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastAdjustmentImport)(Me, ForecastAdjustmentImport.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Each element goes through the ForecastAdjustmentImport copy constructor, so the result holds
    ''' new element objects.
    ''' </summary>
    Public Function Copy() As ForecastAdjustmentImportList
        Dim clone As New ForecastAdjustmentImportList
        For Each a As ForecastAdjustmentImport In Me
            clone.Add(New ForecastAdjustmentImport(a))
        Next
        Return clone
    End Function
End Class
End Namespace
