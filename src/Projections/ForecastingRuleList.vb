' Holds ForecastingRule entities in a serializable list. The reader constructor loops on Read,
' passes False so no single rule closes the shared reader, and closes it in Finally when
' closeAfterRead is set and it is still open, even after a failed row. The list can be turned into
' an EntityBase list, a data reader or a copy.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System

Namespace Projections
<Global.System.Serializable()> Public Class ForecastingRuleList
    Inherits List(Of ForecastingRule)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of ForecastingRule))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read
                Me.Add(New ForecastingRule(reader, False))
            Loop
        Finally
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only the references are copied; changing an element through either list changes it for both.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    'Generates a new DataReader for this List
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastingRule)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ForecastingRule)(Me, ForecastingRule.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Each rule passes through the ForecastingRule copy constructor, so the clone holds new
    ''' element objects.
    ''' </summary>
    Public Function Copy() As ForecastingRuleList
        Dim clone As New ForecastingRuleList
        For Each a As ForecastingRule In Me
            clone.Add(New ForecastingRule(a))
        Next
        Return clone
    End Function
End Class
End Namespace
